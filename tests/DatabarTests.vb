Imports MidaDex.Windows.Forms.Databar_Barcode
Imports S = MidaDex.Windows.Forms.Databar_Barcode.Databar.Symbologies

''' <summary>
''' GS1 DataBar and composite symbols of the Databar control, read back with ZXingReader or checked
''' against published examples.
''' </summary>
Public Class DatabarTests

    Private Shared Function Make(ByVal kind As S, ByVal data As String, Optional ByVal composite As String = "", Optional ByVal segments As Integer = 0) As Databar
        Return WithDemoReminderClosed(Function() New Databar With {.SymbologyID = kind, .DataToEncode = data, .CompositeData = composite,
                                                                    .IsComposite = composite <> "", .ExpandedStackedSegments = segments,
                                                                    .DataBarSuggestedHeight = True, .XDimensionCM = 0.08F})
    End Function

    ''' <summary>Draws the control as the elements do, through PaintOnGraphics, at 96 dpi.</summary>
    Private Shared Function Draw(ByVal bc As Databar) As Bitmap
        Dim bmp As New Bitmap(1400, 700)
        bmp.SetResolution(96, 96)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            bc.PaintOnGraphics(g, 10, 10)
        End Using
        Return bmp
    End Function

    ''' <summary>ZXingReader reads the stacked forms only as pure symbols.</summary>
    Private Shared Function Read(ByVal bc As Databar) As String
        Dim texts As List(Of String) = ReadBack(Draw(bc), "DataBar,DataBarExpanded -ispure")
        Return If(texts.Count = 1, texts(0), String.Join("|", texts))
    End Function

    <Theory>
    <InlineData(S.Databar, "0952123454321", "09521234543213")>
    <InlineData(S.DatabarTruncated, "(01)09521234543213", "09521234543213")>
    <InlineData(S.DatabarStacked, "2401234567890", "24012345678905")>
    <InlineData(S.DatabarStackedOmnidirectional, "(01)00012345678905", "00012345678905")>
    <InlineData(S.DatabarExpanded, "(01)09521234543213(15)991231", "(01)09521234543213(15)991231")>
    <InlineData(S.DatabarExpanded, "(01)09521234543213(3103)000123(10)ABC-12/x", "(01)09521234543213(3103)000123(10)ABC-12/x")>
    <InlineData(S.DatabarExpanded, "(10)12345678(21)abc%(17)231231", "(10)12345678(21)abc%(17)231231")>
    Public Sub DataBarIsReadBack(ByVal kind As S, ByVal data As String, ByVal expected As String)
        Assert.Equal(expected, Read(Make(kind, data)))
    End Sub

    <Theory>
    <InlineData(2, "(01)09521234543213(10)ABC123(17)231231")>
    <InlineData(4, "(01)09521234543213(10)ABC123(17)231231(21)XYZ")>
    <InlineData(6, "(01)09521234543213(10)ABC123(17)231231(21)XYZ98765")>
    Public Sub ExpandedStackedIsReadBack(ByVal segments As Integer, ByVal data As String)
        Assert.Equal(data, Read(Make(S.DatabarExpanded, data, segments:=segments)))
    End Sub

End Class
