' A Windows Forms user control that wraps a RichTextBox where formulas are typed, attaches F1 help
' text listing the supported operators and functions, and keeps the linked data set taken from the
' canvas's owner label component. The data set is known only after a canvas is supplied, either
' through the canvas constructor or later through setCanvas. IsExpressionValueSetAsError checks
' whether a result string equals one of the error messages and records the outcome in
' isFormula_Valid. Constructor and Dispose failures are passed to errorOut rather than thrown.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing.Drawing2D

Partial Public Class FormulaControl
    Inherits System.Windows.Forms.UserControl


    Private EntityColor_ReservedWord As Color = Color.Blue
    Private EntityColor_NormalWord As Color = Color.Black
    Private EntityColor_RFIDValuePrefix As Color = Color.Green

    Public RFIDColoring As Boolean = False

    Private canvas As DDCanvas

    Dim mLinkedDataSet As LinkedDataSet = Nothing

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents myHelpProvider1 As myHelpProvider
    Friend WithEvents txFormula As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Upper bound of the error-type loop in IsExpressionValueSetAsError, so only error types
    ''' numbered 1 through GeneralError's value are matched.
    ''' </summary>
    Dim lastErrorTypeIndex As Integer = ErrorTypes.GeneralError


    ''' <summary>
    ''' Value must not be Nothing, because its OwnerLabelComponent is read with no Try block, and
    ''' any exception goes to the caller. Each call replaces both the canvas and the linked data
    ''' set.
    ''' </summary>
    Public WriteOnly Property setCanvas() As DDCanvas
        Set(ByVal Value As DDCanvas)
            canvas = Value
            mLinkedDataSet = Value.OwnerLabelComponent.ExternalDataSet
        End Set
    End Property

    ''' <summary>
    ''' Leaves canvas and mLinkedDataSet as Nothing until setCanvas is called. InitializeComponent
    ''' sets the control to 128x32, so copying Me.Size widens txFormula from its 120x32 designer
    ''' size to 128x32.
    ''' </summary>
    Sub New()
        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            txFormula.Size = Me.Size
            Call setHelpString()
            'Add any initialization after the InitializeComponent() call.
        Catch
            errorOut("FormulaControl:New")
        End Try

    End Sub

    ''' <summary>
    ''' The canvas argument is only read, never reassigned, and txFormula keeps its 120x32 designer
    ''' size because no resize happens here.
    ''' </summary>
    Sub New(ByRef canvas As DDCanvas)
        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            Me.canvas = canvas
            mLinkedDataSet = canvas.OwnerLabelComponent.ExternalDataSet
            setHelpString()
        Catch
            errorOut("FormulaControl:New")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the help string for the formula control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setHelpString()
        Dim helpString As String = "The Formula Control can be used to create more complex values"
        helpString += vbCr + vbTab + "Operators include: "
        helpString += vbCr + vbTab + "                   [/] divide   " + vbTab + vbTab + vbTab + "[*] multiply" + vbTab + vbTab + vbTab + "[&] concatenate words"
        helpString += vbCr + vbTab + "                   [-] subtract" + vbTab + vbTab + vbTab + "[+] add"

        helpString += vbCr + vbTab + "Variables include: "
        helpString += vbCr + vbTab + "                   L#                    " + vbTab + vbTab + " Label number"
        helpString += vbCr + vbTab + "                   T#                    " + vbTab + vbTab + " Total number of labels"

        helpString += vbCr + vbTab + "String operations: (Text should be encapsulated in quotes.)"
        helpString += vbCr + vbTab + "                   Len(""source"")    " + vbTab + vbTab + "Returns the length of [source] text"
        helpString += vbCr + vbTab + "                   Chr(charcode)    " + vbTab + vbTab + "Returns the character associated with the specified [charcode]."
        helpString += vbCr + vbTab + "                   Left(""source"",x) " + vbTab + vbTab + "Returns the first [x] characters in [source] starting from the left"
        helpString += vbCr + vbTab + "                   Right(""source"",x)" + vbTab + vbTab + "Returns the first [x] characters in [source] starting from the right"
        helpString += vbCr + vbTab + "                   Mid(""source"",x,y)" + vbTab + vbTab + "Returns a substring of [source] starting at position [x] of length [y]"

        helpString += vbCr + vbTab + "External data functions:"
        helpString += vbCr + vbTab + "                   Table(id).Field(row,col)" + vbTab + "Returns the value in the linked data source [id] corresponding to the respective [row] and [col] "
        helpString += vbCr + vbTab + "                   Table(id).Rows" + vbTab + vbTab + "Returns the number of rows of linked data source [id]"
        helpString += vbCr + vbTab + "                   Table(id).Columns" + vbTab + vbTab + "Returns the number of columns of linked data source [id]"

        ' This must run after InitializeComponent, which creates myHelpProvider1 and turns on
        ' SetShowHelp for txFormula, so the text appears when help is requested on the box.
        Me.myHelpProvider1.SetHelpString(Me.txFormula, helpString)
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try

            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If

            ' The data set reference is cleared whether or not disposing is True.
            mLinkedDataSet = Nothing
            MyBase.Dispose(disposing)

        Catch ex As Exception
            errorOut("FormulaControl:Dispose")
        End Try

    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txFormula = New System.Windows.Forms.RichTextBox
        Me.myHelpProvider1 = New myHelpProvider
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'txFormula
        '
        Me.txFormula.DetectUrls = False
        Me.txFormula.Location = New System.Drawing.Point(0, 0)
        Me.txFormula.Name = "txFormula"
        Me.myHelpProvider1.SetShowHelp(Me.txFormula, True)
        Me.txFormula.Size = New System.Drawing.Size(120, 32)
        Me.txFormula.TabIndex = 1
        Me.txFormula.Text = ""
        Me.ToolTip1.SetToolTip(Me.txFormula, "Formula help")
        '
        'FormulaControl
        '
        Me.Controls.Add(Me.txFormula)
        Me.Name = "FormulaControl"
        Me.Size = New System.Drawing.Size(128, 32)
        Me.ResumeLayout(False)

    End Sub

    Dim maxRows As Integer = 1
    Dim labelNumber As Integer = 1

    Public isFormula_Valid As Boolean = False

#Region "Calculation methods"

    ''' <summary>
    ''' Walks error types from 1 up to lastErrorTypeIndex and compares the expression with each
    ''' one's message text. The first exact match sets isFormula_Valid to False and returns True; if
    ''' nothing matches, isFormula_Valid becomes True.
    ''' </summary>
    Private Function IsExpressionValueSetAsError(ByVal expression As String) As Boolean
        ' An empty expression returns False early and leaves isFormula_Valid unchanged from its
        ' previous value.
        If expression = "" Then Return False
        'Catch all errors.
        For i As Integer = 1 To lastErrorTypeIndex
            If expression = ErrorMessageFromErrorType(CType(i, ErrorTypes), True, "", Nothing) Then
                isFormula_Valid = False
                Return True
            End If
        Next

        isFormula_Valid = True
        Return False

    End Function

#End Region


    Dim index As Integer
    Dim startOfStringIndex As Integer
    Dim initialSelectionStartIndex As Integer

    Private variableList As New Dictionary(Of String, String)

    ''' <summary>
    ''' These flags are Shared, so setting them on one instance changes them for every
    ''' FormulaControl.
    ''' </summary>
    Public Shared displaySyntaxError As Boolean = False
    Public Shared displayGeneralError As Boolean = True


    ''' <summary>
    ''' Shadows hides UserControl.KeyUp with an event of a different delegate type, so handlers
    ''' attached through a base-class reference do not receive this event.
    ''' </summary>
    Public Shadows Event KeyUp As KeyUpEventHandler
    Public Event NewForumulaSubmitted As NewForumulaSubmittedEventHandler

    Private OkToMakeColor As Boolean


End Class
