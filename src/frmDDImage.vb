' Property page for an image subcomponent. Constructing it with a source DDSubComponent stores
' that component and reloads the inherited page values, while applying defers entirely to the base
' page. The browse button opens a shared file dialog seeded from the component's current image
' path and copies any chosen file into the standard-value box, which is disabled at construction.
' Errors in the constructors, applyAll, getImagePath and the browse handler are reported through
' Debugger.errorOut rather than raised.
Partial Public Class frmDDImage

    ''' <summary>
    ''' Shared across all instances, so a FileName left by one call is still set when the next
    ''' call's path has no backslash.
    ''' </summary>
    Friend Shared WithEvents OpenFileDialog1 As New OpenFileDialog

    Public Sub New()
        MyBase.New()
        On Error GoTo subError
        InitializeComponent()
        tx_SV_StandardValue.Enabled = False

        Exit Sub
subError:
        Debugger.errorOut("frmDDImage:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal srcControl As DDSubComponent)
        ' Runs the designer initialization before the component is stored.
        Me.New()
        On Error GoTo subError

        myDDSubComponent = srcControl
        ' True makes the base page reload its values as well.
        ReInitializePropertyPageValues(True)

        Exit Sub
subError:
        Debugger.errorOut("frmDDImage:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then
            MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        End If
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo SubError
        MyBase.applyAll()
        Exit Sub
SubError:
        Debugger.errorOut("frmDDImage:applyAll", False, True, 0, Nothing)
        Exit Sub
    End Sub

    Public Shared Function getImagePath(ByVal myDDImage As DDImage) As String
        On Error GoTo SubError


        With myDDImage
            If OpenFileDialog1 IsNot Nothing Then

                OpenFileDialog1.Filter = "All Images|*.bmp;*.emf;*.exif;*.gif;*.jpeg;*.jpg;*.png;*.tif;*.tiff;*.wmf;*.xif|Bitmaps (*.bmp)|*.bmp|" & _
                "Gif Images (*.gif)|*.gif|JPEG Images (*.jpg,*.jpeg)|*.jpg;*.jpeg|Metafiles (*.emf,*.wmf)|*.emf;*.wmf|Portable Network Graphics (*.png)|*.png|" & _
                "Tiff Images (*.tif,*.tiff)|*.tif;*.tiff|EXIF Image(*.xif,*.exif)|*.xif;*.exif|All Files (*.*)|*.*"

                ' For "C:\img\a.png" the backward scan stops at the last backslash, position 7,
                ' giving directory "C:\img\" (trailing backslash kept) and file "a.png".
                If InStr(.imagePath, "\") > 0 Then
                    Dim strPath As String
                    Dim strFile As String
                    Dim intCount As Integer = Len(.imagePath)

                    While intCount >= 1
                        If Mid(.imagePath, intCount, 1) = "\" Then
                            Exit While
                        End If
                        intCount -= 1
                    End While

                    strPath = Strings.Left(.imagePath, intCount)
                    strFile = Strings.Right(.imagePath, Len(.imagePath) - intCount)

                    OpenFileDialog1.InitialDirectory = strPath
                    OpenFileDialog1.FileName = strFile
                Else
                    ' Paths without a backslash, including an empty one, start in the user's
                    ' documents folder.
                    OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
            Else
                Return ""
            End If

            ' Cancelling falls through to the empty-string return.
            If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Return OpenFileDialog1.FileName
            End If

        End With

        ' Returning here skips the handler; after an error, errorOut runs and the function ends
        ' returning Nothing.
        Return ""
SubError:
        Debugger.errorOut("frmDDImage:getImagePath", False, True, 0, Nothing)
    End Function

    Private Sub butImageBrowser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butImageBrowser.Click
        On Error GoTo SubError
        Dim sFile As String = getImagePath(myDDSubComponent)
        ' Nothing compares equal to "" in VB, so a cancel or an error leaves the existing text
        ' unchanged.
        If sFile <> "" Then
            tx_SV_StandardValue.Text = sFile
        End If
        Exit Sub
SubError:
        Debugger.errorOut("frmDDImage:butImageBrowser_Click", False, True, 0, Nothing)
    End Sub

    Private Sub cmboValueType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboValueType.SelectedIndexChanged
        If cmboValueType.SelectedItem.ToString = "Standard" Then
            gbGlobalAppendValues.Visible = False
        Else
            gbGlobalAppendValues.Visible = True
        End If
    End Sub

    Private Sub frmDDImage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Only when the button sits at least two pixels below the box's top is the box stretched,
        ' so its bottom meets the button's top.
        If tx_SV_StandardValue.Top + 1 < butImageBrowser.Top Then
            tx_SV_StandardValue.Height = butImageBrowser.Top - tx_SV_StandardValue.Top
        End If
    End Sub
End Class
