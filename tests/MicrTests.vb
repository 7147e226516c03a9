Imports MidaDex.Windows.Forms.MICRControl

''' <summary>
''' The MICR control draws E-13B: each character is read back square by square on the 0.013 in grid
''' (right edges on the 0.114 in cell plus the spacing) and compared with its shape.
''' </summary>
Public Class MicrTests

    ' E-13B shapes on the 0.013 in grid, rows top to bottom; "#" is ink.
    Private Shared ReadOnly E13B As New Dictionary(Of Char, String) From {
        {"0"c, ".####./##..##/##..##/##..##/##..##/##..##/##..##/##..##/.####."},
        {"1"c, "###./..#./..#./..#./..#./.###/.###/.###/.###"},
        {"2"c, "#####/....#/....#/....#/#####/##.../##.../##.../#####"},
        {"3"c, "#####./....#./....#./..####/....##/....##/....##/....##/######"},
        {"4"c, "##...../##...../##...../##..##./##..##./#######/....##./....##./....##."},
        {"6"c, "##..../##..../##..../##..../######/##..##/##..##/##..##/######"},
        {"7"c, "######/....##/....##/....##/...##./...##./..###./..###./..###."},
        {"8"c, ".####./.#..#./.#..#./.#..#./######/##..##/##..##/##..##/######"},
        {"9"c, "######/#...##/#...##/#...##/######/....##/....##/....##/....##"},
        {"A"c, "...###/##.###/##.###/##..../##..../##..../##.###/##.###/...###"},
        {"B"c, ".....##/.....##/......./...#.../...#.../...#.../...#.../##...../##....."},
        {"C"c, "....###/#.#.###/#.#.###/#.#..../#.#..../#.#..../#.#..../#.#..../#.#...."},
        {"D"c, "......./......./......./##.##.#/##.##.#/##.##.#/......./......./......."}}

    ''' <summary>Characters of drawn whose pixels differ from their shape; spaces must stay blank.</summary>
    Private Shared Function Mismatches(ByVal bmp As Bitmap, ByVal drawn As String, ByVal spacingInches As Single) As List(Of String)
        Dim dpiX As Single = bmp.HorizontalResolution, dpiY As Single = bmp.VerticalResolution
        Dim u As Single = 0.013F * dpiX, v As Single = 0.013F * dpiY
        Dim spacing As Integer = CInt(Fix(spacingInches * dpiX))
        Dim bad As New List(Of String)
        For i As Integer = 0 To drawn.Length - 1
            Dim right As Integer = CInt(Fix(0.1F * dpiX)) + CInt(Math.Round((i + 1) * 0.114F * dpiX)) + i * spacing
            Dim rows() As String = If(drawn(i) = " "c, "......./......./......./......./......./......./......./......./.......", E13B(drawn(i))).Split("/"c)
            Dim w As Integer = rows(0).Length
            For r As Integer = 0 To 8
                For k As Integer = -1 To w - 1
                    Dim x As Integer = CInt(Fix(right - (w - k - 0.5F) * u)), y As Integer = CInt(Fix(0.1F * dpiY)) + CInt(Fix((r + 0.5F) * v))
                    Dim ink As Boolean = bmp.GetPixel(x, y).GetBrightness() < 0.5F
                    If ink <> (k >= 0 AndAlso rows(r)(k) = "#"c) Then bad.Add(i & ":" & drawn(i))
                Next
            Next
        Next
        Return bad.Distinct().ToList()
    End Function

    Private Shared Function NewControl() As MICRControl
        Return New MICRControl()
    End Function

    ' The demo mark drops every 5; "-", "t", "a", "o" and "d" become the symbols, the rest goes:
    ' an Arabic-Indic 3 passes the control's number check but has no E-13B shape.
    <Theory>
    <InlineData(Nothing, "C101C  A12346789A 12346C")>
    <InlineData("t0210-0089t o98o a1234a x?" & ChrW(&H663) & "7", "A0210D0089A C98C B1234B 7")>
    Public Sub DrawsTheDataAsE13BGlyphs(ByVal data As String, ByVal drawn As String)
        Dim micr As MICRControl = NewControl()
        If data IsNot Nothing Then micr.DataToEncode = data
        Dim bmp As Bitmap = micr.MICRImage
        Assert.Equal(480.0F, bmp.HorizontalResolution)
        Assert.Empty(Mismatches(bmp, drawn, 0.011F))
    End Sub

    ' The element paints through the control (PaintOnGraphics) at the canvas' or printer's resolution.
    <Theory>
    <InlineData(96)>
    <InlineData(600)>
    Public Sub TheElementDrawsE13BGlyphs(ByVal dpi As Integer)
        Dim element As DDMicr = New DDMicr()
        element.Value = "C101C  A123456789A 123456C"
        Dim bmp As New Bitmap(4 * dpi, dpi \ 2)
        bmp.SetResolution(dpi, dpi)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.PageUnit = GraphicsUnit.Pixel
            element.drawSelf(g, 0, 0, dpi > 96)
        End Using
        Assert.Empty(Mismatches(bmp, "C101C  A12346789A 12346C", 0.009F))
    End Sub

    ' At 90 degrees the line runs along the Y resolution, so a 300 x 600 dpi surface lays it out at 600.
    <Theory>
    <InlineData(RotateFlipType.Rotate90FlipNone, RotateFlipType.Rotate270FlipNone)>
    <InlineData(RotateFlipType.Rotate180FlipNone, RotateFlipType.Rotate180FlipNone)>
    Public Sub TurnsTheLineAtTheSurfaceResolution(ByVal turn As RotateFlipType, ByVal back As RotateFlipType)
        Dim turned As Boolean = turn = RotateFlipType.Rotate90FlipNone
        Dim runDpi As Integer = If(turned, 600, 300), crossDpi As Integer = If(turned, 300, 600)
        Dim spacing As Integer = CInt(Fix(0.011F * runDpi))
        Dim bmp As New Bitmap(1000, 1000)
        bmp.SetResolution(300, 600)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            Dim font As New MicrFont(Color.Black, Color.White, spacing, turn, PrintCharacterIntensities.Nominal)
            font.renderFontTogether("A0123D4", g, 0.1F, 0.1F)
        End Using
        ' The drawing is the line framed by its margins on both sides: cut it out and turn it back.
        Dim w As Integer = 2 * CInt(Fix(0.1F * runDpi)) + CInt(Math.Round(7 * 0.114F * runDpi)) + 6 * spacing
        Dim h As Integer = 2 * CInt(Fix(0.1F * crossDpi)) + CInt(Math.Round(9 * 0.013F * crossDpi))
        Dim framed As Bitmap = bmp.Clone(New Rectangle(0, 0, If(turned, h, w), If(turned, w, h)), bmp.PixelFormat)
        framed.RotateFlip(back)
        framed.SetResolution(runDpi, crossDpi)
        Assert.Empty(Mismatches(framed, "A0123D4", 0.011F))
    End Sub

    <Fact>
    Public Sub SpacingMovesTheCharacters()
        Dim micr As MICRControl = NewControl()
        micr.DataToEncode = "0123"
        micr.CharacterSpacing = 0.04F
        Dim bmp As Bitmap = micr.MICRImage
        Assert.Empty(Mismatches(bmp, "0123", 0.04F))
        Assert.NotEmpty(Mismatches(bmp, "0123", 0.011F))
    End Sub

    ' E-13B signal levels of 50% to 200%: a gray ink on white goes halfway to white, or twice as dark.
    <Theory>
    <InlineData(PrintCharacterIntensities.Nominal, 128)>
    <InlineData(PrintCharacterIntensities.Minimum, 192)>
    <InlineData(PrintCharacterIntensities.Maximum, 1)>
    Public Sub IntensitySetsTheInk(ByVal intensity As PrintCharacterIntensities, ByVal gray As Integer)
        Dim micr As MICRControl = NewControl()
        micr.DataToEncode = "8"
        micr.ForeColor = Color.FromArgb(128, 128, 128)
        micr.PrintIntensity = intensity
        Dim bmp As Bitmap = micr.MICRImage
        ' The middle bar of the 8 (row 4), in the middle of its cell.
        Dim ink As Color = bmp.GetPixel(48 + 55 - 3 * 6, 48 + 4 * 6 + 3)
        Assert.Equal(Color.FromArgb(gray, gray, gray).ToArgb(), ink.ToArgb())
    End Sub
End Class
