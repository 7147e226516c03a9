' Shows a modal message box with three buttons and reports which one was pressed. The constructor
' measures the wrapped message with DDText and enlarges the form if the text needs room. It then
' calls ShowDialog, so construction blocks until a button closes the form. Paint draws the wrapped
' text, each button handler records its choice, and YesNoAlwaysBox reads that choice after the
' dialog returns.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Text

Public Class frmBut1But2But3Box

    Sub New(ByVal message As String, ByVal but1Text As String, ByVal but2Text As String, ByVal but3Text As String, Optional ByVal title As String = "")
        InitializeComponent()
        If title = "" Then title = VersionInfo.name
        Me.Text = title

        Dim g As Graphics = Me.CreateGraphics()

        Dim dd As New DDText
        With dd
            ' Text width in points is the form width less a 20-pixel margin, converted by the
            ' screen DPI; a 300-pixel form at 96 DPI gives 280 / 96 * 72 = 210.
            .componentWidth = (Me.Width - 20) / g.DpiX * 72

            .mFont = New Font("Arial", 8)
            .AutoSizeHorizontally = False
            .AutoWordWrap = True
            dd(1) = message

            .getSizeAndValue(g, ts, newMessage, 2)

            .Dispose()
        End With

        ' Grows the form to fit the text plus 50 pixels and a button. With text 100 high and
        ' buttons 23 high, a shorter form becomes 173 high and the buttons move to 120.
        If Me.Height < ts.Height + 50 + Button1.Height Then
            Me.Height = CInt(ts.Height) + 50 + Button1.Height
            Button1.Top = ts.Height + 20
            Button2.Top = ts.Height + 20
            Button3.Top = ts.Height + 20
        End If

        g.Dispose()

        Button1.Text = but1Text
        Button2.Text = but2Text
        Button3.Text = but3Text
        Me.CenterToScreen()
        Me.ShowDialog()
    End Sub
    Sub New(ByVal message As String, Optional ByVal title As String = "")
        Me.New(message, "Yes", "No", "Always", title)
    End Sub
    Dim ts As SizeF
    Dim newMessage As String
    Private Sub frmBut1But2But3Box_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Using f As StringFormat = StringFormat.GenericTypographic, fnt As New Font("Arial", 8)
            f.Alignment = StringAlignment.Near
            e.Graphics.DrawString(newMessage, fnt, Brushes.Black, 10, 10, f)
        End Using

    End Sub
    Public Shared Function YesNoAlwaysBox(ByVal message As String, Optional ByVal title As String = "") As But1But2But3Results
        With New frmBut1But2But3Box(message, "Yes", "No", "Always", title)
            YesNoAlwaysBox = .But1But2But3Result
            .Dispose()
        End With
    End Function

    Public Enum But1But2But3Results
        None
        But1
        But2
        But3
    End Enum
    ''' <summary>
    ''' Stays None when the form closes without a button click.
    ''' </summary>
    Private result As But1But2But3Results
    ReadOnly Property But1But2But3Result() As But1But2But3Results
        Get
            Return result
        End Get
    End Property
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        result = But1But2But3Results.But1
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        result = But1But2But3Results.But2
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        result = But1But2But3Results.But3
        Me.Close()
    End Sub

End Class
