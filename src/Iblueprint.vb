''' <summary>
''' What a part of a label document does to be saved to and loaded from the document's XML: the
''' setter loads the part from its node, the getter appends the part's node to parentNode.
''' </summary>
Public Interface Iblueprint
    ReadOnly Property NodeName() As String
    WriteOnly Property blueprint() As XmlNode
    ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
End Interface
