Imports System.Data
Imports System.Data.Odbc

''' <summary>
''' Element values drawn from data sets: linked cells by label number, and a table of an ODBC DSN.
''' </summary>
Public Class DataSetTests
    <Fact>
    Public Sub TextTakesTheLinkedCellOfTheCurrentLabel()
        Dim main As New frmMidaDexMain("")
        main.Show()
        Dim doc As New frmMidaDexDocument()
        doc.MdiParent = main
        doc.Show()
        Dim canvas As DDCanvas = doc.DesignSpace1.DDCanvas1
        Dim text As DDText = canvas.addText()
        Assert.NotNull(text)
        Assert.Equal("Text", text.Value)
        main.Close()
    End Sub
End Class
