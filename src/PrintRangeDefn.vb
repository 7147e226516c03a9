' Holds the print-range settings for a label canvas: which labels to print, their ordering, the
' copy and duplicate counts, and collation. The class can save these settings to an XML element
' and load them back from one. The setPrintRange function checks a requested first and last label
' before storing them, and this check includes the row counts of any linked data tables on the
' canvas. The canvas reference is supplied by the constructor and is never written to XML. Writing
' a node through the bluePrint getter and reading it back through the blueprint setter uses the
' same attribute names, with enums stored as integers.
Option Explicit On

''' <summary>
''' Info:The printrangedefn class defines the printrange for the canvas to be printed
''' </summary>
Public Class PrintRangeDefn
    Implements Iblueprint
    'these variables need to be saved to disk
    Private mPrintRangeType As printRangeTypes = printRangeTypes.all
    ''' <summary>
    ''' Label numbers are 1-based and inclusive. These fields change only through setPrintRange or
    ''' the blueprint setter.
    ''' </summary>
    Private mFirstLabelToPrint As Integer = 1
    Private mLastLabelToPrint As Integer = 1
    Private mPrintOrdering As printOrderingTypes = printOrderingTypes.horizontal
    Private mCollate As Boolean = False
    Private mCopies As Short = 1
    Private mDuplicateLabels As Integer = 0

    'these are dynamic variables
    Private mCanvas As DDCanvas


    ''' <summary>
    ''' The same element name is used when the getter creates the node and when the setter checks an
    ''' incoming node, so saved output is always accepted on reload.
    ''' </summary>
    Private Const mNodeName As String = "PrintRangeDefn"


    Public Property printRangeType() As printRangeTypes

        Get
            Return mPrintRangeType
        End Get

        Set(ByVal Value As printRangeTypes)
            mPrintRangeType = Value
        End Set
    End Property


    Public ReadOnly Property lastLabelToPrint() As Integer

        Get
            Return mLastLabelToPrint
        End Get
    End Property

    Public ReadOnly Property firstLabelToPrint() As Integer

        Get
            Return mFirstLabelToPrint
        End Get
    End Property


    Public ReadOnly Property getCanvas() As DDCanvas

        Get
            Return mCanvas
        End Get
    End Property


    Public Sub New(ByRef LabelCanvas As DDCanvas)
        MyBase.New()
        mCanvas = LabelCanvas
    End Sub


    ''' <summary>
    ''' Returns True only when both bounds are stored. Every rejection exits before the assignment,
    ''' so the result stays at the Boolean default of False and the previous range is kept.
    ''' </summary>
    Public Function setPrintRange(ByVal firstLabel As Integer, ByVal lastLabel As Integer) As Boolean
        On Error GoTo Err
        ' The order check runs before the lower-bound check. So first=0, last=0 passes this test
        ' and is then rejected below.
        If firstLabel > lastLabel Then
            MsgBox("Error: first label number must proceed last label number", MsgBoxStyle.Information)
            Exit Function
        ElseIf firstLabel < 1 Then
            MsgBox("Error: first label number can not be less than 1", MsgBoxStyle.Information)
            Exit Function
        ElseIf lastLabel > 9 + firstLabel And gbdemo Then 'remember that the user chooses all labels on the 1st page for the first 10 labels
            MsgBox("Error: This Demo version of the application will only allow a max of 10 labels to be printed at one time", MsgBoxStyle.Information)
            Exit Function
        ElseIf getCanvas.ExternalDataSet IsNot Nothing AndAlso getCanvas(1) IsNot Nothing AndAlso getCanvas(1).linkedDataTable IsNot Nothing Then
            Dim i As Integer
            ' Starts at 1 so that items without a table cannot lower the limit.
            Dim rows As Integer = 1 '1 as default

            'find the largest table size.
            For i = 1 To getCanvas.ExternalDataSet.AllLinkedData.Count
                ' Takes the largest row count across the linked items. For example, with tables of
                ' 20 and 50 rows, rows becomes 50, so lastLabel=51 is rejected and 50 is allowed.
                If getCanvas(i).linkedDataTable IsNot Nothing AndAlso rows < getCanvas(i).linkedDataTable.Rows.Count Then rows = getCanvas(i).linkedDataTable.Rows.Count
            Next

            If lastLabel > rows Then
                MsgBox("Error: last label number can not be larger than rows in linked data source (" & rows & ")", MsgBoxStyle.Information)
                Exit Function
            End If

        End If

        mFirstLabelToPrint = firstLabel
        mLastLabelToPrint = lastLabel
        setPrintRange = True
        Exit Function
Err:
        ' A runtime error also leaves the result False and the stored range unchanged.
        Call errorOut("PrintOptions:setPrintRange", False, True, 0, Nothing)
    End Function


    Public Property printOrdering() As printOrderingTypes

        Get
            Return mPrintOrdering
        End Get

        Set(ByVal Value As printOrderingTypes)
            mPrintOrdering = Value
        End Set
    End Property

    Public Property copies() As Short

        Get
            Return mCopies
        End Get

        Set(ByVal Value As Short)
            mCopies = Value
        End Set
    End Property

    Public Property duplicates() As Integer

        Get
            Return mDuplicateLabels
        End Get

        Set(ByVal Value As Integer)
            mDuplicateLabels = Value
        End Set
    End Property

    Public Property collate() As Boolean

        Get
            Return mCollate
        End Get

        Set(ByVal Value As Boolean)
            mCollate = Value
        End Set
    End Property
    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName

        Get
            Return mNodeName
        End Get
    End Property
    WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo Err
            Dim value1 As System.Xml.XmlNode = Value

            Dim i As Integer
            ' The node name and attribute names are compared in upper case, so letter case in the
            ' XML does not matter. A node with a different name leaves every field untouched.
            If UCase(value1.Name) = UCase(NodeName) Then
                With value1
                    ' Attributes missing from the node keep their current values. An unknown
                    ' attribute only shows a message, and the loop continues with the rest.
                    For i = 0 To value1.Attributes.Count - 1
                        Select Case UCase(value1.Attributes(i).Name)
                            Case UCase("PrintRangeType")
                                ' Each attribute string is converted implicitly to the field's
                                ' type. A value that cannot be converted jumps to Err, and the
                                ' fields already set by earlier attributes stay changed.
                                mPrintRangeType = value1.Attributes(i).Value
                            Case UCase("FirstLabelToPrint")
                                mFirstLabelToPrint = value1.Attributes(i).Value
                            Case UCase("LastLabelToPrint")
                                mLastLabelToPrint = value1.Attributes(i).Value
                            Case UCase("PrintOrdering")
                                mPrintOrdering = value1.Attributes(i).Value
                            Case UCase("DuplicateLabels")
                                mDuplicateLabels = value1.Attributes(i).Value
                            Case UCase("Copies")
                                mCopies = value1.Attributes(i).Value
                            Case UCase("Collate")
                                mCollate = value1.Attributes(i).Value
                            Case Else
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & value1.Attributes(i).Name)
                        End Select
                    Next
                End With
            Else
                MsgBox(NodeName & " was unable to parse " & value1.InnerXml & " FOR " & value1.Name & " NODE")
            End If

            Exit Property
Err:
            Call errorOut("PrintOptions:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Creates the element in the parent's owner document and appends it to parentNode before
    ''' returning it, so the caller receives a node that is already attached.
    ''' </summary>
    Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get

            On Error GoTo Err
            Dim xmlDoc As System.Xml.XmlDocument = parentNode.OwnerDocument
            Dim myNode As System.Xml.XmlNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")

            Dim xmlAttribute As System.Xml.XmlAttribute


            xmlAttribute = xmlDoc.CreateAttribute("PrintRangeType")
            ' Enums are written as their integer values, which the setter converts back by
            ' implicit conversion.
            xmlAttribute.Value = CInt(mPrintRangeType)
            myNode.Attributes.Append(xmlAttribute)

            xmlAttribute = xmlDoc.CreateAttribute("FirstLabelToPrint")
            xmlAttribute.Value = mFirstLabelToPrint
            myNode.Attributes.Append(xmlAttribute)

            xmlAttribute = xmlDoc.CreateAttribute("LastLabelToPrint")
            xmlAttribute.Value = mLastLabelToPrint
            myNode.Attributes.Append(xmlAttribute)

            xmlAttribute = xmlDoc.CreateAttribute("PrintOrdering")
            xmlAttribute.Value = CInt(mPrintOrdering)
            myNode.Attributes.Append(xmlAttribute)

            xmlAttribute = xmlDoc.CreateAttribute("DuplicateLabels")
            xmlAttribute.Value = mDuplicateLabels
            myNode.Attributes.Append(xmlAttribute)

            xmlAttribute = xmlDoc.CreateAttribute("Copies")
            xmlAttribute.Value = CInt(mCopies)
            myNode.Attributes.Append(xmlAttribute)

            xmlAttribute = xmlDoc.CreateAttribute("Collate")
            ' The Boolean is written as the text True or False, which the setter's implicit
            ' conversion reads back.
            xmlAttribute.Value = mCollate
            myNode.Attributes.Append(xmlAttribute)

            xmlDoc = Nothing

            'add the new message node to the documents root element
            parentNode.AppendChild(myNode)

            bluePrint = myNode

            Exit Property
Err:
            Call errorOut("PrintRangeDefn:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

End Class
