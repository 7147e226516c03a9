Namespace Windows.Forms.Databar_Barcode
Partial Public Class DatabarEncoder

    Friend Sub EncodeStandalone2D(ByVal data As String, ByVal micro As Boolean, ByVal columns As Integer, ByVal rows As Integer, ByVal ecLevel As Integer, ByVal binary As Boolean, ByVal truncate As Boolean, ByVal rowHeight As Integer)
        SetError(9, "Not available yet.")
    End Sub

    Friend Sub EncodeLinearComponent(ByVal data As String, ByVal kind As Databar.Symbologies, ByVal linked As Boolean, ByVal setChoice As Databar.Code128CharacterSets, ByVal upceSystem As String)
        SetError(9, "Not available yet.")
    End Sub

    Friend Sub AddCompositeComponent(ByVal compositeData As String, ByVal kind As Databar.Symbologies, ByVal columns As Integer)
        SetError(9, "Not available yet.")
    End Sub

End Class
End Namespace
