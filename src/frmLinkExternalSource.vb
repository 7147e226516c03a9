''' <summary>
''' Dialog that lets the user choose an external data source type, locate a file, server or DSN,
''' pick a table or sheet, and then link or embed that data. All of this goes through the LinkedData
''' object handed to the constructor. The constructor fills the type list and copies any existing
''' link into the controls, and changing the type decides which controls are shown. The search
''' button opens a file dialog or, for SQL Server, lists the server's databases. fillTables reads
''' the source's schema into the table list, and the link button passes the chosen values to a
''' LinkedData link method. Most handlers map the selected type entry back to a type with
''' DataTypeFromName, so they need an entry to be selected.
''' </summary>
Public Class frmLinkExternalSource
    Inherits MidaDex.frmRoundedDialog

    ''' <summary>
    ''' The LinkedData given to the constructor. Every connection, link and unlink in this form goes
    ''' through it, and the grid shows its linkedDataTable.
    ''' </summary>
    Private externalData As LinkedData

    ''' <summary>
    ''' Fills the type list, then copies the incoming link into the controls so the user can see and
    ''' edit the current setup.
    ''' </summary>
    Public Sub New(ByRef externallinkedData As LinkedData)
        On Error GoTo ErrorHandler
        externalData = externallinkedData
        InitializeComponent()
        Dim i As Integer

        'Add the types of data sources we are supporting 
        Dim maxi As Integer = 12
        cmboDataSourceType.Items.Clear()
        ' Walks type values 2 through 12 and lists each one by its display name, except Embedded
        ' and SQLOLEDB, so the list follows the numeric order of the types.
        For i = 2 To maxi
            If Not (i = LinkedData.ExternalDataTypes.Embedded) And Not (i = LinkedData.ExternalDataTypes.SQLOLEDB) Then
                cmboDataSourceType.Items.Add(LinkedData.DataTypeNameFromType(CType(i, LinkedData.ExternalDataTypes)))
            End If
        Next

        If externalData.ExternalDataType = LinkedData.ExternalDataTypes.Embedded Then
            'If incoming data is embedded we can't fill in the form directly, so just presume no link
            ckEmbedData.Checked = True
            ' Leaving here skips every field below, so an embedded link fills in no type, path or
            ' table. When checking the box changes it, ckEmbedData_CheckedChanged also relabels
            ' the link button to Embed Data.
            Exit Sub
        End If
        ckEmbedData.Checked = False

        'Otherwise set it up for the incoming link...
        cmboDataSourceType.Text = externalData.ExternalDataTypeName
        ' Matching the type by text selects that list item, and
        ' cmboDataSourceType_SelectedIndexChanged then clears the path and table list on a type
        ' change. So the path and table must be filled after the type, as done here.
        txSourcePath.Text = externalData.ExternalDataFileSpec

        Dim sheetName As String
        ' Excel sheet names are stored with a trailing $, so a plain name such as Sheet1$ is shown
        ' as Sheet1.
        If (externalData.ExternalDataType = LinkedData.ExternalDataTypes.Excel Or externalData.ExternalDataType = LinkedData.ExternalDataTypes.Excel2007) And Strings.Right(externalData.ExternalDataTableName, 1) = "$" Then
            sheetName = Strings.Left(externalData.ExternalDataTableName, Len(externalData.ExternalDataTableName) - 1)
        ElseIf (externalData.ExternalDataType = LinkedData.ExternalDataTypes.Excel Or externalData.ExternalDataType = LinkedData.ExternalDataTypes.Excel2007) And Strings.Right(externalData.ExternalDataTableName, 1) = "'" And Strings.Left(externalData.ExternalDataTableName, 1) = "'" Then
            ' A quoted name keeps only its inner text without the $. 'My Sheet$' is 11 characters,
            ' so Mid from 2 for 8 gives My Sheet. This undoes the quoting butLinkData_Click adds
            ' to names with spaces.
            sheetName = Mid(externalData.ExternalDataTableName, 2, Len(externalData.ExternalDataTableName) - 3)
        ElseIf externalData.ExternalDataType = LinkedData.ExternalDataTypes.SQLServer Then
            'txSourcePath contains SERVERNAME/NETWORKLOC
            'cmbDataBaseName contains DATABASE NAME
            'cmboSourceTable contains TABLE NAME

            txSourcePath.Text = externalData.ExternalServerName
            ' For SQL Server the link keeps the server name apart and holds the database in the
            ' file spec, so the values are split between the server box and the database combo.
            cmboDataBaseName.Text = externalData.ExternalDataFileSpec
            sheetName = externalData.ExternalDataTableName
        Else
            sheetName = externalData.ExternalDataTableName
        End If

        ' An empty name is not added, so the table list gets no blank item.
        If Not sheetName = "" Then
            cmboSourceTable.Items.Add(sheetName) 'make sure the current table is in the list of items in case we aren't re-searching for values.
        End If

        cmboSourceTable.Text = sheetName
        ckHeaderRow.Checked = externalData.ExternalDataHasHeader

        Exit Sub
ErrorHandler:
        ' Any error while loading the link is reported, and the form is still created with
        ' whatever fields were set before the error.
        Call Debugger.errorOut("frmLinkExternalSource:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Search or Connect button. For SQL Server it lists the server's databases. For the other
    ''' types it opens a file dialog, checks the file's extension against the selected type and, for
    ''' types that have tables, fills the table list before showing the path.
    ''' </summary>
    Private Sub butFindData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butFindData.Click
        On Error GoTo ErrorHandler
        Dim tempConn As LinkedData.genericConnection = Nothing
        ' With no type selected, SelectedIndex is -1 and reading Items(-1) throws, which sends
        ' control to the error handler.
        If LinkedData.DataTypeFromName(cmboDataSourceType.Items(cmboDataSourceType.SelectedIndex).ToString.Trim()) = LinkedData.ExternalDataTypes.SQLServer Then
            ' Connecting to the master database lets the server list all of its databases before
            ' any user database has been chosen.
            tempConn = externalData.getConnectionSQLServer(txSourcePath.Text, "master")
            tempConn.Open()
            cmboDataBaseName.Items.Clear()
            Dim DBName As String
            For Each DBName In tempConn.AllDatabaseNames
                cmboDataBaseName.Items.Add(DBName)
            Next DBName
            ' DropDownList limits the database to one from the fetched list.
            ' txSourcePath_TextChanged sets the combo back to Simple when the server name is
            ' edited.
            cmboDataBaseName.DropDownStyle = ComboBoxStyle.DropDownList
            cmboDataBaseName.Select() 'outlook style
            tempConn.Close()
            ' The button stays disabled until the server name is edited or the type is changed,
            ' and either one enables it again.
            butFindData.Enabled = False
            Exit Sub
        End If

        ' The path is cleared once a file is chosen, so a file rejected below leaves it empty, and
        ' Link Data then refuses for a missing path. A cancelled dialog keeps the path.
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True
        If Not OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Exit Sub
        txSourcePath.Text = ""
        If Not OpenFileDialog1.FileName = "" Then
            ' The expected kind of file comes from the selected type entry, not from the file
            ' itself, so each case checks the extension against that type.
            Select Case LinkedData.DataTypeFromName(cmboDataSourceType.Items(cmboDataSourceType.SelectedIndex).ToString.Trim())
                Case LinkedData.ExternalDataTypes.None
                    GroupBox1.Visible = False
                    MsgBox("Please indicate the external data type")
                Case LinkedData.ExternalDataTypes.Access, LinkedData.ExternalDataTypes.Access2007
                    ' Extensions are matched on the lower-cased last characters, so Sales.ACCDB
                    ' passes as accdb. accdb needs its own test because the last three characters
                    ' of .accdb are cdb, not mdb.
                    If (Not LCase(Strings.Right(OpenFileDialog1.FileName, 5)) = "accdb") And (Not LCase(Strings.Right(OpenFileDialog1.FileName, 3)) = "mdb") Then
                        MsgBox(OpenFileDialog1.FileName + " not a " + cmboDataSourceType.Text + " file")
                        Exit Sub
                    End If
                    'try to add figure out the table name from this connection
                    fillTables(OpenFileDialog1.FileName)
                Case LinkedData.ExternalDataTypes.Excel, LinkedData.ExternalDataTypes.Excel2007
                    ' Book1.xlsx ends in lsx, so the three-character xls test alone would reject
                    ' it; the four-character xlsx test lets it through.
                    If (Not LCase(Strings.Right(OpenFileDialog1.FileName, 4)) = "xlsx") And (Not LCase(Strings.Right(OpenFileDialog1.FileName, 3)) = "xls") Then
                        MsgBox(OpenFileDialog1.FileName + " not a " + cmboDataSourceType.Text + " file")
                        Exit Sub
                    End If
                    'try to add figure out the table name from this connection
                    fillTables(OpenFileDialog1.FileName)
                ' Text, CSV and MidaDex files have no table to pick, so their cases only check the
                ' extension.
                Case LinkedData.ExternalDataTypes.Text
                    If Not LCase(Strings.Right(OpenFileDialog1.FileName, 3)) = "txt" Then
                        MsgBox(OpenFileDialog1.FileName + " not a " + cmboDataSourceType.Text + " file")
                        Exit Sub
                    End If
                Case LinkedData.ExternalDataTypes.CSV
                    If Not LCase(Strings.Right(OpenFileDialog1.FileName, 3)) = "csv" Then
                        MsgBox(OpenFileDialog1.FileName + " not a " + cmboDataSourceType.Text + " file")
                        Exit Sub
                    End If
                Case LinkedData.ExternalDataTypes.MidaDexDataFile
                    If Not LCase(Strings.Right(OpenFileDialog1.FileName, 3)) = "idf" Then
                        MsgBox(OpenFileDialog1.FileName + " not a " + cmboDataSourceType.Text)
                        Exit Sub
                    End If
                Case LinkedData.ExternalDataTypes.ODBC_FileDSN
                    If Not LCase(Strings.Right(OpenFileDialog1.FileName, 3)) = "dsn" Then
                        MsgBox(OpenFileDialog1.FileName + " not a " + cmboDataSourceType.Text)
                        Exit Sub
                    Else
                        ' The tables of a file DSN are read into the table list and then copied
                        ' into the database combo. That combo stands in as the table picker for
                        ' DSN types, and butLinkData_Click reads the table from it.
                        fillTables(OpenFileDialog1.FileName)
                        cmboDataBaseName.Items.Clear()
                        For Each tableItem As Object In cmboSourceTable.Items
                            cmboDataBaseName.Items.Add(tableItem)
                        Next
                    End If
            End Select
            ' Reached only when the extension matched, so the box shows an accepted file. Failures
            ' caught inside fillTables do not stop the path from being set.
            txSourcePath.Text = OpenFileDialog1.FileName
        End If
        Exit Sub
ErrorHandler:
        ' Closes a SQL Server connection left open when a failure comes between Open and Close
        ' above. On the file dialog path, tempConn stays Nothing.
        If Not tempConn Is Nothing Then tempConn.Close()
        Call Debugger.errorOut("frmLinkExternalSource:butFindData_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' source is the file path, server name or DSN, depending on the selected type. databaseName
    ''' is the database name and is only used for SQL Server. The table list is cleared first, so
    ''' any failure leaves it empty.
    ''' </summary>
    Private Sub fillTables(ByVal source As String, Optional ByVal databaseName As String = "")
        Dim connData As LinkedData.genericConnection = Nothing
        Dim data As System.Data.DataTable
        Dim rowI As Integer
        Dim dataType As LinkedData.ExternalDataTypes

        Dim tableName As String
        Dim attempt As Integer
        cmboSourceTable.Items.Clear()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
        ' attempt drives a retry ladder through GoTo startOver. Each branch raises attempt before
        ' it connects, so the catch block sees which provider comes next. Excel goes
        ' getConnectionExcel (1 to 2), getConnectionExcelAlt (2 to 3), then getConnectionExcel2007
        ' (3 to 13). Access goes getConnectionAccess (1 to 3), then getConnectionAccess2007 (3 to
        ' 13). Other types stay at 1.
        attempt = 1
startOver:
        Try
            ' Reading Items(SelectedIndex) with nothing selected throws inside the Try. The catch
            ' then handles it like a connection failure, and with attempt still 1 it is reported.
            dataType = LinkedData.DataTypeFromName(cmboDataSourceType.Items(cmboDataSourceType.SelectedIndex).ToString.Trim())
            If dataType = LinkedData.ExternalDataTypes.Access And attempt = 1 Then
                attempt += 2 '3
                connData = externalData.getConnectionAccess(source)
            ElseIf dataType = LinkedData.ExternalDataTypes.Access And attempt = 3 Then
                attempt += 10
                connData = externalData.getConnectionAccess2007(source)
            ElseIf dataType = LinkedData.ExternalDataTypes.Access2007 Then
                connData = externalData.getConnectionAccess2007(source)
            ElseIf dataType = LinkedData.ExternalDataTypes.Excel2007 Then
                connData = externalData.getConnectionExcel2007(source, False)
            ElseIf dataType = LinkedData.ExternalDataTypes.Excel And attempt = 1 Then
                attempt += 1 '2
                connData = externalData.getConnectionExcel(source, False)
            ElseIf dataType = LinkedData.ExternalDataTypes.Excel And attempt = 2 Then
                attempt += 1 '3
                connData = externalData.getConnectionExcelAlt(source, False)
            ElseIf dataType = LinkedData.ExternalDataTypes.Excel And attempt = 3 Then
                attempt += 10
                connData = externalData.getConnectionExcel2007(source, False)
            ElseIf dataType = LinkedData.ExternalDataTypes.SQLServer Then
                connData = externalData.getConnectionSQLServer(source, databaseName)
            ElseIf dataType = LinkedData.ExternalDataTypes.Oracle Then
                connData = externalData.getConnectionOracle(source)
            ElseIf dataType = LinkedData.ExternalDataTypes.ODBC_DSN Then
                connData = externalData.getConnectionODBCDSN(source)
            ElseIf dataType = LinkedData.ExternalDataTypes.ODBC_FileDSN Then
                connData = externalData.getConnectionODBCFileDSN(source)
            Else
                ' A type with no connection branch above has no schema to read, so this message is
                ' shown and the table list stays empty.
                MsgBox("Unfortunately a problem has occurred while trying to link to the external data source. The cause for this error is as of yet unknown; however, creating a new user account and using it has been reported to circumvent the problem.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error during linking")
                Exit Sub
            End If
            connData.Open()
            ' The schema table has one row per object; the loop reads its TABLE_NAME and
            ' TABLE_TYPE columns.
            data = connData.GetDBSchemaTable

            With data
                For rowI = 0 To .Rows.Count - 1
                    tableName = .Rows(rowI).Item("TABLE_NAME").ToString
                    ' The type is tested here by its display text, not by dataType. SQL Server
                    ' keeps every row, while other types keep only rows whose TABLE_TYPE is TABLE.
                    If cmboDataSourceType.Text = "SQL Server" Then
                        'This search is just for tables names...
                        cmboSourceTable.Items.Add(tableName)
                    Else
                        'This search is for a specific table name selection...
                        If .Rows(rowI).Item("TABLE_TYPE").ToString = "TABLE" Then
                            ' Skips an object named Database and any name ending in Print_Area.
                            If (Not tableName = "Database") And (Not Strings.Right(tableName, 10) = "Print_Area") Then
                                ' Sheet names are stripped the same way as in the constructor:
                                ' Sheet1$ becomes Sheet1 and 'My Sheet$' becomes My Sheet.
                                ' butLinkData_Click puts the suffix and quotes back.
                                If Strings.Left(cmboDataSourceType.Text, 5) = "Excel" And Strings.Right(tableName, 1) = "$" Then
                                    'remove the $ for searching...
                                    tableName = Strings.Left(tableName, Len(tableName) - 1)
                                ElseIf Strings.Left(cmboDataSourceType.Text, 5) = "Excel" And Strings.Right(tableName, 1) = "'" And Strings.Left(tableName, 1) = "'" Then
                                    'remove the ' for searching and display...
                                    tableName = Mid(tableName, 2, Len(tableName) - 3)
                                End If
                                cmboSourceTable.Items.Add(tableName)
                            End If
                        End If
                    End If
                Next
                connData.Close()
            End With

        Catch ex As Exception
            ' The failed connection is closed before any retry, so each pass opens a new one.
            If Not connData Is Nothing Then connData.Close()
            ' attempt is 2 only after getConnectionExcel failed, so this retry goes on to
            ' getConnectionExcelAlt.
            If attempt = 2 Then
                Err.Clear()
                GoTo startOver
            ElseIf attempt = 3 And (LinkedData.isACEInstalled Or isAdmin()) Then
                If LinkedData.isACEInstalled Then
                    Err.Clear()
                    GoTo startOver
                Else
                    Err.Clear()
                    ' The cursor is reset before the installer starts, so no wait cursor shows
                    ' during the installation.
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                    LinkedData.ACE_Validation_And_Install(True)
                    MsgBox("Please relink the datasource after installation is complete")
                End If
            Else
                ' Reached for types without retries, for attempt 13 after every provider has
                ' failed, and for attempt 3 without ACE or admin rights.
                Call Debugger.errorOut("Could not read from data source", False, False, 0, Nothing)
            End If
        End Try
        ' Runs after success and after each failure the catch block handles.
        Me.Cursor = System.Windows.Forms.Cursors.Default 'done
    End Sub

    ''' <summary>
    ''' Sets up the form for the chosen type. File types get a dialog filter and a path box the user
    ''' cannot type in. Server and DSN types get an editable name box. The table, header and
    ''' database controls are shown or hidden per type.
    ''' </summary>
    Private Sub cmboDataSourceType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboDataSourceType.SelectedIndexChanged
        On Error GoTo ErrorHandler
        ' GroupBox1's caption holds the name of the last type applied, so the path, table list and
        ' grid are cleared only when the type really changes, not when the same type is picked
        ' again.
        If Not GroupBox1.Text = cmboDataSourceType.Text Then
            'This clears the lists if we have changed the datasource type
            GroupBox1.Text = cmboDataSourceType.Text
            cmboSourceTable.Items.Clear()
            ' When the path was not already empty, clearing it raises txSourcePath_TextChanged,
            ' which sets the search button's state; the lines below set it again.
            txSourcePath.Text = ""
            DataGrid1.DataSource = Nothing
        End If
        ' Each type starts with the button labelled Search and enabled; only the SQL Server case
        ' relabels it and may disable it.
        butFindData.Text = "Search"
        butFindData.Enabled = True

        Select Case LinkedData.DataTypeFromName(cmboDataSourceType.Items(cmboDataSourceType.SelectedIndex).ToString.Trim())
            Case LinkedData.ExternalDataTypes.None
                GroupBox1.Visible = False
            Case LinkedData.ExternalDataTypes.Access2007
                'Lets make sure the ACE providers are installed so find database will work
                If Not LinkedData.ACE_Validation_And_Install(isAdmin()) Then Exit Sub 'can't Link if not install
                OpenFileDialog1.Filter = "Access Database(*.accdb)|*.accdb"
                GroupBox1.Visible = True
                cmboSourceTable.Visible = True
                lblSourceTable.Text = "Source Table"
                lblSourceTable.Visible = True
                ckHeaderRow.Visible = False
                lblHeaderRow.Visible = False
                butFindData.Visible = True
                txSourcePath.Enabled = False 'Select the file from Dialog with Selection
                lblSourcePath.Text = "Source Path"
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.Access
                OpenFileDialog1.Filter = "Access Database(*.accdb;*.mdb)|*.accdb;*.mdb"
                GroupBox1.Visible = True
                cmboSourceTable.Visible = True
                lblSourceTable.Text = "Source Table"
                lblSourceTable.Visible = True
                ckHeaderRow.Visible = False
                lblHeaderRow.Visible = False
                butFindData.Visible = True
                txSourcePath.Enabled = False 'Select the file from Dialog with Selection
                lblSourcePath.Text = "Source Path"
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.Excel2007
                'Lets make sure the ACE providers are installed so find database will work
                If Not LinkedData.ACE_Validation_And_Install(isAdmin()) Then Exit Sub 'can't Link if not install
                ' Excel2007 uses the same filter as Excel, so .xls files can be chosen here too.
                OpenFileDialog1.Filter = "Excel Spreadsheet(*.xlsx;*.xls)|*.xlsx;*.xls"
                GroupBox1.Visible = True
                cmboSourceTable.Visible = True
                lblSourceTable.Visible = True
                lblSourceTable.Text = "Source Sheet"
                ckHeaderRow.Visible = True
                lblHeaderRow.Visible = True
                butFindData.Visible = True
                txSourcePath.Enabled = False 'Select the file from Dialog with Selection
                lblSourcePath.Text = "Source Path"
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.Excel
                OpenFileDialog1.Filter = "Excel Spreadsheet(*.xlsx;*.xls)|*.xlsx;*.xls"
                GroupBox1.Visible = True
                cmboSourceTable.Visible = True
                lblSourceTable.Visible = True
                lblSourceTable.Text = "Source Sheet"
                ckHeaderRow.Visible = True
                lblHeaderRow.Visible = True
                butFindData.Visible = True
                txSourcePath.Enabled = False 'Select the file from Dialog with Selection
                lblSourcePath.Text = "Source Path"
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.CSV
                OpenFileDialog1.Filter = "Comma-Separated Variable (*.csv)|*.csv"
                lblSourceTable.Visible = False
                GroupBox1.Visible = True
                cmboSourceTable.Visible = False
                ckHeaderRow.Visible = True
                lblHeaderRow.Visible = True
                butFindData.Visible = True
                txSourcePath.Enabled = False 'Select the file from Dialog with Selection
                lblSourcePath.Text = "Source Path"
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.Text
                OpenFileDialog1.Filter = "Delimeted Text (*.txt)|*.txt"
                lblSourceTable.Visible = False
                GroupBox1.Visible = True
                cmboSourceTable.Visible = False
                ckHeaderRow.Visible = True
                lblHeaderRow.Visible = True
                butFindData.Visible = True
                txSourcePath.Enabled = False 'Select the file from Dialog with Selection
                lblSourcePath.Text = "Source Path"
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.MidaDexDataFile
                OpenFileDialog1.Filter = "MidaDex Data File (*.idf)|*.idf"
                lblSourceTable.Visible = False
                GroupBox1.Visible = True
                cmboSourceTable.Visible = False
                ckHeaderRow.Visible = False
                lblHeaderRow.Visible = False
                butFindData.Visible = True
                txSourcePath.Enabled = False 'Select the file from Dialog with Selection
                lblSourcePath.Text = "Source Path"
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.SQLServer
                butFindData.Visible = True
                'change this button from "select" to "connect"
                If Not txSourcePath.Text = "" Then
                    butFindData.Enabled = True
                Else
                    ' With no server name yet, Connect stays disabled until
                    ' txSourcePath_TextChanged sees a name typed.
                    butFindData.Enabled = False
                End If
                butFindData.Text = "Connect"
                cmboSourceTable.Visible = True
                lblSourceTable.Text = "Source Table"
                lblSourceTable.Visible = True
                GroupBox1.Visible = True
                ckHeaderRow.Visible = False
                lblHeaderRow.Visible = False
                txSourcePath.Enabled = True
                lblSourcePath.Text = "Server Name"
                ' The database combo moves to its label's top here, while the ODBC cases move it
                ' to the table combo's place, so each type that shows it sets its position.
                cmboDataBaseName.Top = lblDataBaseName.Top 'take over its position
                cmboDataBaseName.Visible = True
                lblDataBaseName.Visible = True
            Case LinkedData.ExternalDataTypes.Oracle
                ' Oracle has no search button; its table list is filled by cmboSourceTable_Click
                ' once a server name has been typed.
                butFindData.Visible = False
                cmboSourceTable.Visible = True
                lblSourceTable.Text = "Source Table"
                lblSourceTable.Visible = True
                txSourcePath.Enabled = True
                lblSourcePath.Text = "Server Name"
                GroupBox1.Visible = True
                ckHeaderRow.Visible = False
                lblHeaderRow.Visible = False
                cmboDataBaseName.Visible = False
                lblDataBaseName.Visible = False
            Case LinkedData.ExternalDataTypes.ODBC_DSN
                butFindData.Visible = False
                cmboSourceTable.Visible = False
                lblSourceTable.Text = "Source Table"
                lblSourceTable.Visible = True
                txSourcePath.Enabled = True
                lblSourcePath.Text = "DSN Name"
                GroupBox1.Visible = True
                ckHeaderRow.Visible = False
                lblHeaderRow.Visible = False
                ' For DSN types the database combo is shown without its label, in the table
                ' combo's place, as the table picker whose text butLinkData_Click links.
                cmboDataBaseName.Visible = True
                lblDataBaseName.Visible = False
                cmboDataBaseName.Top = cmboSourceTable.Top
            Case LinkedData.ExternalDataTypes.ODBC_FileDSN
                butFindData.Visible = True
                cmboSourceTable.Visible = False
                lblSourceTable.Text = "Source Table"
                lblSourceTable.Visible = True
                txSourcePath.Enabled = True
                lblSourcePath.Text = "Source Path"
                GroupBox1.Visible = True
                ckHeaderRow.Visible = False
                lblHeaderRow.Visible = False
                cmboDataBaseName.Visible = True
                lblDataBaseName.Visible = False
                cmboDataBaseName.Top = cmboSourceTable.Top
            Case Else
                If cmboDataSourceType.SelectedIndex <> -1 Then
                    MsgBox(cmboDataSourceType.Text + " unsupported")
                End If
        End Select
        ' Label texts change per type, so the labels are aligned to their controls again after the
        ' switch. The ACE checks that exit early skip this step.
        alignLabelLeftOfControl(lblSourcePath, txSourcePath)
        alignLabelLeftOfControl(lblSourceTable, cmboSourceTable)
        alignLabelRightOfControl(lblHeaderRow, ckHeaderRow)
        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("frmLinkExternalSource:cmboDataSourceType_SelectedIndexChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the grid caption from the file name part of the path plus the table. For
    ''' C:\data\book.xlsx with Sheet1, the backward scan stops at the \ in position 8, and the last
    ''' 17 - 8 = 9 characters give book.xlsx, so the caption ends book.xlsx:Sheet1.
    ''' </summary>
    Private Sub setDataGridCaption()
        On Error GoTo ErrorHandler
        Dim last1 As Integer
        'parse the last "\"
        last1 = Len(txSourcePath.Text)
        ' With no \ in the text, such as a bare server name, last1 ends at 0 and the whole text is
        ' used.
        Do While last1 >= 1
            If Mid(txSourcePath.Text, last1, 1) = "\" Then
                Exit Do
            End If
            last1 -= 1
        Loop
        If cmboSourceTable.Text = "" Then
            DataGrid1.CaptionText = "Project currently linked to - " + Strings.Right(txSourcePath.Text, Len(txSourcePath.Text) - last1)
        Else
            DataGrid1.CaptionText = "Project currently linked to - " + Strings.Right(txSourcePath.Text, Len(txSourcePath.Text) - last1) + ":" + cmboSourceTable.Text
        End If
        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("frmLinkExternalSource:setDataGridCaption", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Each type checks only the fields it uses, then calls its LinkedData link method. The embed
    ''' box is passed along, so the same call either links or embeds.
    ''' </summary>
    Private Sub butLinkData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butLinkData.Click
        On Error GoTo ErrorHandler

        Select Case LinkedData.DataTypeFromName(cmboDataSourceType.Items(cmboDataSourceType.SelectedIndex).ToString.Trim())
            Case LinkedData.ExternalDataTypes.None
                MsgBox("Please provide a data source type.")
            Case LinkedData.ExternalDataTypes.Access2007
                If txSourcePath.Text = "" Or cmboSourceTable.Text = "" Then
                    MsgBox("Both Source Path and Source Table must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalAccess2007File(txSourcePath.Text, cmboSourceTable.Text, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case LinkedData.ExternalDataTypes.Access
                ' An .accdb path under the Access type needs the ACE provider, so that check runs
                ' first and a failed check ends the click. An empty path skips the check and gets
                ' the missing-field message.
                If txSourcePath.Text.EndsWith("accdb", StringComparison.CurrentCultureIgnoreCase) Then
                    If Not LinkedData.ACE_Validation_And_Install(isAdmin()) Then Exit Sub 'can't Link if not install
                End If
                If txSourcePath.Text = "" Or cmboSourceTable.Text = "" Then
                    MsgBox("Both Source Path and Source Table must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalAccessFile(txSourcePath.Text, cmboSourceTable.Text, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case LinkedData.ExternalDataTypes.Excel2007
                If txSourcePath.Text = "" Or cmboSourceTable.Text = "" Then
                    MsgBox("Both Source Path and Source Sheet must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    ' Sheet names with a space are passed quoted, with the $ inside, as 'My
                    ' Sheet$'; other names get a bare suffix, as Sheet1$. This reverses the
                    ' stripping done in fillTables and the constructor.
                    If InStr(cmboSourceTable.Text, " ", CompareMethod.Text) > 0 Then
                        externalData.linkExternalExcel2007File(txSourcePath.Text, "'" + cmboSourceTable.Text + "$'", ckHeaderRow.Checked, ckEmbedData.Checked)
                    Else
                        externalData.linkExternalExcel2007File(txSourcePath.Text, cmboSourceTable.Text + "$", ckHeaderRow.Checked, ckEmbedData.Checked)
                    End If
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case LinkedData.ExternalDataTypes.Excel
                ' As with Access, an .xlsx path under the Excel type needs the ACE check before
                ' linking.
                If txSourcePath.Text.EndsWith("xlsx", StringComparison.CurrentCultureIgnoreCase) Then
                    If Not LinkedData.ACE_Validation_And_Install(isAdmin()) Then Exit Sub 'can't Link if not install
                End If
                If txSourcePath.Text = "" Or cmboSourceTable.Text = "" Then
                    MsgBox("Both Source Path and Source Sheet must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    If InStr(cmboSourceTable.Text, " ", CompareMethod.Text) > 0 Then
                        externalData.linkExternalExcelFile(txSourcePath.Text, "'" + cmboSourceTable.Text + "$'", ckHeaderRow.Checked, ckEmbedData.Checked)
                    Else
                        externalData.linkExternalExcelFile(txSourcePath.Text, cmboSourceTable.Text + "$", ckHeaderRow.Checked, ckEmbedData.Checked)
                    End If
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            ' CSV and Text files use the same link call with the header and embed flags; neither
            ' type supplies a table.
            Case LinkedData.ExternalDataTypes.CSV, LinkedData.ExternalDataTypes.Text
                If txSourcePath.Text = "" Then
                    MsgBox("A Source Path must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalCSVTextFile(txSourcePath.Text, ckHeaderRow.Checked, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case LinkedData.ExternalDataTypes.MidaDexDataFile
                If txSourcePath.Text = "" Then
                    MsgBox("A Source Path must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalMidaDexDataFile(txSourcePath.Text, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            ' Server, database and table are checked one at a time, so the message names the first
            ' missing field.
            Case LinkedData.ExternalDataTypes.SQLServer
                If txSourcePath.Text = "" Then
                    MsgBox("A Server Name must be provided (i.e. NAME or IP,port)", MsgBoxStyle.Critical, "Error")
                ElseIf cmboDataBaseName.Text = "" Then
                    MsgBox("A Database Name must be provided", MsgBoxStyle.Critical, "Error")
                ElseIf cmboSourceTable.Text = "" Then
                    MsgBox("A Source Table must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalSQLServerFile(txSourcePath.Text, cmboDataBaseName.Text, cmboSourceTable.Text, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case LinkedData.ExternalDataTypes.Oracle
                If txSourcePath.Text = "" Or cmboSourceTable.Text = "" Then
                    MsgBox("Both Server Name and Source Table must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalOracle(txSourcePath.Text, cmboSourceTable.Text, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case LinkedData.ExternalDataTypes.ODBC_DSN
                ' For both DSN types the table comes from cmboDataBaseName, which these types show
                ' in the table combo's place, so the message calls it Source Table.
                If txSourcePath.Text = "" Or cmboDataBaseName.Text = "" Then
                    MsgBox("Both DSN Name and Source Table must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalODBC_DSN(txSourcePath.Text, cmboDataBaseName.Text, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case LinkedData.ExternalDataTypes.ODBC_FileDSN
                If txSourcePath.Text = "" Or cmboDataBaseName.Text = "" Then
                    MsgBox("Both Source Path and Source Table must be provided", MsgBoxStyle.Critical, "Error")
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
                    externalData.linkExternalODBC_FileDSN(txSourcePath.Text, cmboDataBaseName.Text, ckEmbedData.Checked)
                    Me.Cursor = System.Windows.Forms.Cursors.Default 'done
                End If
            Case Else
                MsgBox("Error in Data Linking: Unexpected Data Source Type")
                Exit Sub
        End Select
        ' Validation failures above only show a message and fall through. The caption and grid are
        ' then refreshed only when externalData holds a link.
        If Not externalData.linkedDataTable Is Nothing Then
            setDataGridCaption()
            DataGrid1.DataSource = externalData.linkedDataTable
            butRemoveLink.Visible = True
        End If
        Exit Sub
ErrorHandler:
        ' The cursor is reset here because an error in a link call skips the reset that follows
        ' that call.
        Me.Cursor = System.Windows.Forms.Cursors.Default 'done
        MsgBox("Error (frmLinkExternalSourcel.butLinkData): Encountered an error while attempting to link external data", MsgBoxStyle.Critical, "External Linking Error")
    End Sub

    ''' <summary>
    ''' Each time the form becomes visible, it shows any existing link in the grid, sets the remove
    ''' button to match, and aligns every label to its control.
    ''' </summary>
    Private Sub frmLinkExternalSource_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo ErrorHandler

        If Me.Visible Then
            If Not externalData.linkedDataTable Is Nothing Then
                setDataGridCaption()
                DataGrid1.DataSource = externalData.linkedDataTable
                butRemoveLink.Visible = True
            Else
                butRemoveLink.Visible = False
            End If
            alignLabelLeftOfControl(lblExternalDataType, cmboDataSourceType)
            alignLabelLeftOfControl(lblSourcePath, txSourcePath)
            alignLabelLeftOfControl(lblDataBaseName, cmboDataBaseName)
            alignLabelLeftOfControl(lblSourceTable, cmboSourceTable)
            alignLabelRightOfControl(lblHeaderRow, ckHeaderRow)
            alignLabelRightOfControl(lblEmbedData, ckEmbedData)
        End If
        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("frmLinkExternalSource:frmLinkExternalSource_VisibleChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Clears the grid and its caption, unlinks through LinkedData, and hides the button until
    ''' butLinkData_Click or a later showing finds a link again.
    ''' </summary>
    Private Sub butRemoveLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butRemoveLink.Click
        On Error GoTo ErrorHandler
        DataGrid1.CaptionText = "No Linked Data"
        DataGrid1.DataSource = Nothing
        externalData.unLinkExternalData(False)
        butRemoveLink.Visible = False
        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("frmLinkExternalSource:butRemoveLink_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butClose.Click
        On Error GoTo ErrorHandler
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'will take a while
        Me.Close()
        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("frmLinkExternalSource:butClose_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Keeps the link button's label in step with the embed box; the same button and the same link
    ''' methods serve both cases, with the box's value passed through.
    ''' </summary>
    Private Sub ckEmbedData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEmbedData.CheckedChanged
        On Error GoTo ErrorHandler
        If ckEmbedData.Checked Then
            butLinkData.Text = "Embed Data"
        Else
            butLinkData.Text = "Link Data"
        End If

        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("frmLinkExternalSource:ckEmbedData_CheckedChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' lastPopulatedName, lastdbName and lastPopulatedtype hold the source text, database text and
    ''' type index of the last table fill done by cmboSourceTable_Click, so clicking again with the
    ''' same inputs does not query the source again.
    ''' </summary>
    Private lastPopulatedName As String
    Private lastdbName As String
    Private lastPopulatedtype As Integer
    ''' <summary>
    ''' Fills the table list on click for SQL Server, Oracle and ODBC DSN, once a source name has
    ''' been typed.
    ''' </summary>
    Private Sub cmboSourceTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboSourceTable.Click
        'As the user enters table names, the clicking on this validates what is available.
        Select Case LinkedData.DataTypeFromName(cmboDataSourceType.Items(cmboDataSourceType.SelectedIndex).ToString.Trim())
            Case LinkedData.ExternalDataTypes.SQLServer, LinkedData.ExternalDataTypes.Oracle, LinkedData.ExternalDataTypes.ODBC_DSN
                If Not txSourcePath.Text.Trim = "" Then
                    ' A change in the source, the database or the type forces a refill. The cache
                    ' is set just before fillTables runs, so a fill that fails is not tried again
                    ' until one of these values changes.
                    If Not lastPopulatedName = txSourcePath.Text Or Not lastdbName = cmboDataBaseName.Text Or Not lastPopulatedtype = cmboDataSourceType.SelectedIndex Then
                        ' Compares the selected index plus 2, the starting value of the
                        ' constructor's loop, against the type values. SQL Server and ODBC DSN
                        ' need a database name before filling; Oracle does not.
                        Select Case cmboDataSourceType.SelectedIndex + 2
                            Case LinkedData.ExternalDataTypes.SQLServer, LinkedData.ExternalDataTypes.ODBC_DSN
                                If cmboDataBaseName.Text.Trim = "" Then
                                    Exit Sub
                                End If
                        End Select
                        lastPopulatedName = txSourcePath.Text
                        lastdbName = cmboDataBaseName.Text
                        lastPopulatedtype = cmboDataSourceType.SelectedIndex
                        fillTables(txSourcePath.Text, cmboDataBaseName.Text)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Clicking the label toggles its check box, as clicking the box itself would.
    ''' </summary>
    Private Sub lblHeaderRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeaderRow.Click
        ckHeaderRow.Checked = Not ckHeaderRow.Checked
    End Sub

    Private Sub lblEmbedData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEmbedData.Click
        ckEmbedData.Checked = Not ckEmbedData.Checked
    End Sub

    ''' <summary>
    ''' For SQL Server, Connect is enabled only while a server name is present; every other type
    ''' enables Search.
    ''' </summary>
    Private Sub txSourcePath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txSourcePath.TextChanged
        If LinkedData.DataTypeFromName(cmboDataSourceType.Items(cmboDataSourceType.SelectedIndex).ToString.Trim()) = LinkedData.ExternalDataTypes.SQLServer Then
            If Not txSourcePath.Text = "" Then
                butFindData.Enabled = True
            Else
                butFindData.Enabled = False
            End If
        Else
            butFindData.Enabled = True
        End If
        ' Any edit sets the database combo back to Simple, so a name can be typed again after
        ' Connect limited it to DropDownList.
        cmboDataBaseName.DropDownStyle = ComboBoxStyle.Simple 'outlook style
    End Sub
End Class
