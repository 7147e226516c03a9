' Keeps one linked table of label data together with a description of where it came from, for a
' LinkedDataSet owner that is told of changes through broadcastChanges. The per-source link
' methods record the source fields, build a genericConnection (OLE DB or ODBC) and pass a
' bracketed SELECT to linkData. linkData opens the connection, fills linkedDataTable through a
' genericDataAdapter and, when embedding, moves the table into a private DataSet; refresh later
' refills from the adapter it kept. The blueprint setter reads the fields back from an XML element
' and relinks by type, while the bluePrint getter writes them, a path relative to the save
' location and, for embedded data, the DataSet XML. Shared helpers check the registry for the ACE
' and MDAC data components and offer a download page when they are missing.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO
Imports Microsoft.Win32
''' <summary>
''' Implements Iblueprint so the owner can save and load it as a LinkedData XML element; mtableID
''' identifies it within the owner's collection.
''' </summary>
Public Class LinkedData
    Implements Iblueprint
    ''' <summary>
    ''' Owner assigned through setOwner. broadcastChanges calls it, so it must be set before any
    ''' link method reaches its notification step.
    ''' </summary>
    Private mLinkedDataSet As LinkedDataSet
    ''' <summary>
    ''' Identifier kept as text. It is "1" until setOwner picks a free number or the blueprint's
    ''' LinkedDataID attribute overwrites it.
    ''' </summary>
    Private mtableID As String = "1"
    ''' <summary>
    ''' Set True when the user answers Cancel to the relink question at the end of linkData; nothing
    ''' in this class resets it.
    ''' </summary>
    Public ErrorLinkingExternalData_UserCanceledRequest_FormClose As Boolean = False
    Private Const mNodeName As String = "LinkedData"
    Public Enum ExternalDataTypes
        None = 0
        Embedded = 1
        Access = 2
        Access2007 = 3
        Excel = 4
        Excel2007 = 5
        CSV = 6
        Text = 7
        MidaDexDataFile = 8
        SQLServer = 9
        Oracle = 10
        ODBC_DSN = 11
        ODBC_FileDSN = 12
        SQLOLEDB = 13
    End Enum
    Public Const midaDexDateFileType As String = "idf"
    ''' <summary>
    ''' These equal the highest ExternalDataTypes value in each set: MidaDexDataFile (8) and
    ''' ODBC_FileDSN (12).
    ''' </summary>
    Public Const NumberofStandardVersionDataTypes As Integer = 8
    Public Const NumberofProVersionExternalDataTypes As Integer = 12
    ''' <summary>
    ''' Returns True at once when isACEInstalled finds the driver. Otherwise it shows
    ''' frmErrorDisplay with a reason and a found-version message and returns False. Only an
    ''' administrator on a supported Windows version who answers OK is sent to the download page in
    ''' the browser.
    ''' </summary>
    Public Shared Function ACE_Validation_And_Install(ByVal isAdmin As Boolean) As Boolean
        If Not isACEInstalled() Then
            ACE_Validation_And_Install = False
            Dim ErrorReasonMessage As String = "A required component for " + VersionInfo.name + " was not found on this system.  " + VersionInfo.name + " requires the 2007 (or newer) Office System Driver: Data Connectivity Components."
            Dim ACEVersionFoundMessage As String
            Dim ACEVersionString As String
            Dim IsSupportedOs As Boolean
            Try
                ' The Windows version is read from explorer.exe's file version in the system root.
                ' Any failure while reading it counts as unsupported, and the version is shown as
                ' unknown.
                Dim windir = System.Environment.GetEnvironmentVariable("systemroot")
                Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(windir & "\explorer.exe")
                ACEVersionString = info.FileVersion
                If info.FileMajorPart < 6 Then
                    IsSupportedOs = False
                    'Earlier than Vista doesn't support ACE OLEDB 12 drivers.
                Else
                    IsSupportedOs = True
                End If
            Catch
                ACEVersionString = "unknown version"
                IsSupportedOs = False
            End Try
            ' An unsupported Windows version takes precedence over the admin branch, so even an
            ' administrator gets no install prompt there.
            If Not IsSupportedOs Then
                ErrorReasonMessage += vbNewLine + "Unfortunately 2007 (or newer) Office System Driver: Data Connectivity Components version is not supported on your version of Windows. (" + ACEVersionString + ")"
            ElseIf isAdmin Then
                ErrorReasonMessage += vbNewLine + "Click OK to begin install of the latest 2007 (or newer) Office System Driver: Data Connectivity Components version. (Internet Access Required)"
            Else
                ErrorReasonMessage += vbNewLine + "Please contact your system administrator."
            End If

            ' ACEVersion is called again here; it returns either "12.0" or "Not Installed".
            If ACEVersion() = "Not Installed" Then
                ACEVersionFoundMessage = "2007 (or newer) Office System Driver: Data Connectivity Components were not found on this system."
            Else
                ACEVersionFoundMessage = "2007 (or newer) Office System Driver: Data Connectivity Components version " + ACEVersion() + " was found on this system."
            End If

            ACEVersionFoundMessage += vbNewLine + VersionInfo.name + " requires 2007 (or newer) Office System Driver: Data Connectivity Components for Microsoft Office Open XML Formatted external data sources."
            ACEVersionFoundMessage += " (i.e. Access2007 (or newer)  and  Excel2007 (or newer) ) as well as legacy documents formats"

            Dim fe As frmErrorDisplay
            ' Administrators get both trailing Boolean flags set to True, everyone else gets
            ' neither.
            If isAdmin Then
                fe = New frmErrorDisplay("", ErrorReasonMessage, ACEVersionFoundMessage, "", "", True, True)
            Else
                fe = New frmErrorDisplay("", ErrorReasonMessage, ACEVersionFoundMessage, "", "", False, False)
            End If

            If fe.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If isAdmin And IsSupportedOs Then
                    MidaDex.Browser.Open("http://www.vendor.example/labelsoftware/DependencyInstalls/ACE.aspx", "to access the 2007 Office System Driver: Data Connectivity Components Redirector to Microsoft's Download page.")
                End If
            End If
        Else
            ACE_Validation_And_Install = True
        End If
    End Function
    ''' <summary>
    ''' Follows the ACE check's pattern, but as a Sub with no result and no Windows-version test.
    ''' When isValidMDACInstalled fails, it explains that linking is disabled and opens the MDAC
    ''' download page for an administrator who answers OK.
    ''' </summary>
    Public Shared Sub MDAC_Validation_And_Install(ByVal isAdmin As Boolean)
        If Not isValidMDACInstalled() Then
            Dim ErrorReasonMessage As String = "Linking to external data is disabled.  A required component for " + VersionInfo.name + " was not found on this system.  " + VersionInfo.name + " requires MDAC 2.6 or later."
            If isAdmin Then
                ErrorReasonMessage += vbNewLine + "Click Continue to begin install of the latest MDAC version. (Internet Access Required)"
            Else
                ErrorReasonMessage += vbNewLine + "Please contact your system administrator."
            End If
            Dim MDACVersionFoundMessage As String
            ' MDACVersion returns either "Not Installed" or the registry value as text, which can
            ' be "0" when the value is absent.
            If MDACVersion() = "Not Installed" Then
                MDACVersionFoundMessage = "Microsoft Data Access Components(MDAC) was not found on this system."
            Else
                MDACVersionFoundMessage = "Microsoft Data Access Components(MDAC) version " + MDACVersion() + " was found on this system."
            End If
            MDACVersionFoundMessage += vbNewLine + VersionInfo.name + " requires MDAC to link to external data sources ."
            MDACVersionFoundMessage += "(i.e. Access, Excel, Text, CSV, SQL Servers, Oracle Databases)"
            Dim fe As frmErrorDisplay
            If isAdmin Then
                fe = New frmErrorDisplay("", ErrorReasonMessage, MDACVersionFoundMessage, "", "", True, True)
            Else
                fe = New frmErrorDisplay("", ErrorReasonMessage, MDACVersionFoundMessage, "", "", False, False)
            End If

            If fe.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If isAdmin Then
                    MidaDex.Browser.Open("http://www.vendor.example/labelsoftware/DependencyInstalls/mdac.aspx", "to access MDAC Redirector to Microsoft's Download page.")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' ACEVersion yields only "12.0" or "Not Installed", so this reduces to whether the registry
    ''' key exists. "12.0" splits into 12 and 0; 12 equals NumberofProVersionExternalDataTypes and 0
    ''' &gt;= 0, so the result is True. "Not Installed" has no dot, so the result is False. A
    ''' conversion error is logged and read as not installed.
    ''' </summary>
    Public Shared Function isACEInstalled() As Boolean
        Try
            Dim ACEMajarVersion As Integer
            Dim ACEMinorVersion As Integer
            Dim ACE As String = ACEVersion()
            If InStr(ACE, ".") > 0 Then
                Dim versionSetting() As String
                versionSetting = Split(ACE, ".")
                ACEMajarVersion = versionSetting(0)
                ACEMinorVersion = versionSetting(1)
                If ACEMajarVersion > NumberofProVersionExternalDataTypes Then
                    Return True
                ElseIf ACEMajarVersion = NumberofProVersionExternalDataTypes Then
                    If ACEMinorVersion >= 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Debugger.errorOut("LinkedData:isACEInstalled()", False, True, 0, Nothing)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Requires version 2.60 or higher by comparing the first two dot-separated parts as integers.
    ''' "2.81" passes because 81 &gt;= 60, "2.5" fails because 5 &lt; 60, and "3.0" passes on the
    ''' major part. A value without a dot, such as "Not Installed" or "0", gives False. A
    ''' non-numeric part throws into the handler, which logs it and returns False.
    ''' </summary>
    Public Shared Function isValidMDACInstalled() As Boolean
        Try
            Dim MDACMajarVersion As Integer
            Dim MDACMinorVersion As Integer
            Dim MDAC As String = MDACVersion()
            If InStr(MDAC, ".") > 0 Then
                Dim versionSetting() As String
                versionSetting = Split(MDAC, ".")
                MDACMajarVersion = versionSetting(0)
                MDACMinorVersion = versionSetting(1)
                If MDACMajarVersion > 2 Then
                    Return True
                ElseIf MDACMajarVersion = 2 Then
                    If MDACMinorVersion >= 60 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Debugger.errorOut("LinkedData:isValidMDACInstalled()", False, True, 0, Nothing)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks for the ACE engine key in HKLM, first under the native Software branch and then under
    ''' Wow6432Node. Finding either key yields the fixed string "12.0" without reading any value;
    ''' each key is opened read-only and closed at once.
    ''' </summary>
    Public Shared Function ACEVersion() As String
        Try

            'ACE Version Detection
            Dim regkey As Microsoft.Win32.RegistryKey
            regkey = Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\Office\\12.0\\Access Connectivity Engine\\Engines\\ACE\\", False)
            If Not (regkey Is Nothing) Then
                ACEVersion = "12.0"
                regkey.Close()
            Else
                regkey = Registry.LocalMachine.OpenSubKey("Software\\Wow6432Node\\Microsoft\\Office\\12.0\\Access Connectivity Engine\\Engines\\ACE\\", False)
                If Not (regkey Is Nothing) Then
                    ACEVersion = "12.0"
                    regkey.Close()
                Else
                    ACEVersion = "Not Installed"
                End If
            End If
        Catch ex As Exception
            Debugger.errorOut("Software\Microsoft\Office\12.0\Access Connectivity Engine\Engines\ACE\", False, False, 0, Nothing)
            ACEVersion = "Not Installed"
        End Try
    End Function
    ''' <summary>
    ''' Returns the FullInstallVer value of the DataAccess key as text, or "Not Installed" when the
    ''' key is missing or any step throws. loc records how far the code got, so the log message
    ''' names the step that failed.
    ''' </summary>
    Public Shared Function MDACVersion() As String
        Dim loc As Integer = 1
        Try

            'If we are dealing with XP or later OS with registry entries for MDAC
            Dim regkey As Microsoft.Win32.RegistryKey
            regkey = Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\DataAccess\\", False)
            loc = 2
            If Not (regkey Is Nothing) Then
                'MDAC VERSION DETECTION TESTED ON XP AND SERVER 2003 MACHINE
                MDACVersion = regkey.GetValue("FullInstallVer", 0)
                loc = 3
                regkey.Close()
                loc = 4
            Else
                MDACVersion = "Not Installed"
            End If
        Catch ex As Exception
            Debugger.errorOut("Software\\icrosoft\DataAccess\ at loc:" & loc, False, False, 0, Nothing)
            MDACVersion = "Not Installed"
        End Try
    End Function
    Public ReadOnly Property LinkedDataID() As String
        Get
            Return mtableID
        End Get

    End Property
    ''' <summary>
    ''' Display label built from the file name (the text after the last backslash of
    ''' ExternalDataFileSpec), the external or in-memory table name, and the ID. For example, spec
    ''' "C:\data\labels.xlsx", table "Sheet1$" and ID 2 give "labels.xlsx (Sheet1$) - 2"; with no
    ''' table loaded the label is just "Table - 2".
    ''' </summary>
    Public ReadOnly Property FriendlyName() As String
        Get
            If linkedDataTable Is Nothing Then
                Return "Table - " + mtableID
            End If
            ' A spec without any backslash, such as a DSN name, is used whole as the file name.
            Dim filename As String = ExternalDataFileSpec
            If ExternalDataFileSpec <> "" Then
                For c = Len(ExternalDataFileSpec) To 1 Step -1
                    If (Mid(ExternalDataFileSpec, c, 1) = "\") Then
                        filename = Right(ExternalDataFileSpec, Len(ExternalDataFileSpec) - c)
                        Exit For
                    End If
                Next
            End If

            ' Uses the external table name when it is set, otherwise the DataTable's own name.
            If filename <> "" And (ExternalDataTableName <> "" Or linkedDataTable.TableName <> "") Then
                If (ExternalDataTableName = "") Then
                    Return (filename + " (" + linkedDataTable.TableName + ") - " + mtableID)

                Else
                    Return filename + " (" + ExternalDataTableName + ") - " + mtableID
                End If
            End If
            ' Reached when the file name is empty or both table names are; each branch uses
            ' whichever part remains.
            If filename <> "" Then
                Return filename + " - " + mtableID
            ElseIf (ExternalDataTableName = "") Then
                Return (linkedDataTable.TableName + " -" + mtableID)

            ElseIf (linkedDataTable.TableName = "") Then
                Return (ExternalDataTableName + " - " + mtableID)

            Else
                Return "Table - " + mtableID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Assigning setOwner here gives the new instance an ID computed from the owner's collection as
    ''' it stands now.
    ''' </summary>
    Sub New(ByRef ownerLinkedDataSet As LinkedDataSet)
        MyBase.new()
        setOwner = ownerLinkedDataSet
    End Sub
    ''' <summary>
    ''' Picks the first free numeric ID at or above count + 1; any clash bumps the candidate and
    ''' restarts the scan. With three entries holding IDs "4", "2" and "3", candidate 4 clashes and
    ''' becomes 5, the rescan finds no clash, and the ID is "5". A Nothing owner resets the ID to
    ''' "1".
    ''' </summary>
    Public WriteOnly Property setOwner() As LinkedDataSet
        Set(ByVal value As LinkedDataSet)
            mLinkedDataSet = value
            If value Is Nothing Then
                mtableID = "1"
            Else
                Dim potential As Integer
                potential = value.AllLinkedData.Count + 1
                For c As Integer = 1 To value.AllLinkedData.Count
                    If CType(value.AllLinkedData(c), LinkedData).LinkedDataID = CStr(potential) Then
                        potential += 1
                        ' Setting c to 0 makes Next resume at 1, so the whole collection is
                        ' checked again against the new candidate.
                        c = 0
                    End If
                Next
                ' The Integer is stored as its decimal text.
                mtableID = potential
            End If
        End Set
    End Property
#Region "external data load properties"

    Private mExternalDataType As ExternalDataTypes
    Private mExternalServerName As String
    Private mExternalDataFileSpec As String
    Private mExternalDataTableName As String
    ''' <summary>
    ''' Starts True. The Access, SQL Server, Oracle and ODBC link methods set it False; only the
    ''' Excel and text connections read it.
    ''' </summary>
    Private mExternalDataHasHeader As Boolean = True

    ''' <summary>
    ''' True while a Fill into linkedDataTable is running in refresh or linkData.
    ''' </summary>
    ReadOnly Property updating() As Boolean
        Get
            Return mUpdating
        End Get
    End Property
    Private mUpdating As Boolean = False
    ReadOnly Property ExternalDataType() As ExternalDataTypes
        Get
            Return mExternalDataType
        End Get
    End Property
    ReadOnly Property ExternalDataTypeName() As String
        Get
            Return MidaDex.LinkedData.DataTypeNameFromType(Me.ExternalDataType)
        End Get
    End Property
    ReadOnly Property ExternalServerName() As String
        Get
            Return mExternalServerName
        End Get
    End Property
    ReadOnly Property ExternalDataFileSpec() As String
        Get
            Return mExternalDataFileSpec
        End Get
    End Property
    ReadOnly Property ExternalDataTableName() As String
        Get
            Return mExternalDataTableName
        End Get
    End Property
    ReadOnly Property ExternalDataHasHeader() As Boolean
        Get
            Return mExternalDataHasHeader
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Falls back to 1000 when no table is loaded.
    ''' </summary>
    Public ReadOnly Property numberofRows() As Integer
        Get
            If linkedDataTable Is Nothing Then
                Return 1000
            End If
            Return linkedDataTable.Rows.Count
        End Get
    End Property
    ''' <summary>
    ''' Gives the names written to the ExternalDataType attribute on save. Types with no case here
    ''' (None, Access2007, Excel2007 and SQLOLEDB) give "", and the loader treats an empty name as
    ''' no link.
    ''' </summary>
    Public Shared Function DataTypeNameFromType(ByVal edt As ExternalDataTypes) As String
        Select Case edt
            Case ExternalDataTypes.Access
                Return "Access"
            Case ExternalDataTypes.CSV
                Return "CSV"
            Case ExternalDataTypes.Embedded
                Return "Embedded"
            Case ExternalDataTypes.Excel
                Return "Excel"
            Case ExternalDataTypes.MidaDexDataFile
                Return "MidaDex Data File"
            Case ExternalDataTypes.Text
                Return "Text"
            Case ExternalDataTypes.SQLServer
                Return "SQL Server"
            Case ExternalDataTypes.Oracle
                Return "Oracle"
            Case ExternalDataTypes.ODBC_DSN
                Return "ODBC DSN"
            Case ExternalDataTypes.ODBC_FileDSN
                Return "ODBC File DSN"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Names that match no case return the default, None. "Easy Barcode Data File" is also accepted
    ''' as MidaDexDataFile.
    ''' </summary>
    Public Shared Function DataTypeFromName(ByVal edt As String) As ExternalDataTypes
        Select Case edt
            Case "Access"
                Return ExternalDataTypes.Access
            ' The version-specific names map to the base types, so loading a saved "Access2007" or
            ' "Excel2007" goes through linkExternalAccessFile or linkExternalExcelFile, which
            ' choose the provider themselves.
            Case "Access2007"
                Return ExternalDataTypes.Access
            Case "Excel"
                Return ExternalDataTypes.Excel
            Case "Excel2007"
                Return ExternalDataTypes.Excel
            Case "CSV"
                Return ExternalDataTypes.CSV
            Case "Text"
                Return ExternalDataTypes.Text
            Case "Embedded"
                Return ExternalDataTypes.Embedded
            Case "MidaDex Data File", "Easy Barcode Data File"
                Return ExternalDataTypes.MidaDexDataFile
            Case "SQL Server"
                Return ExternalDataTypes.SQLServer
            Case "Oracle"
                Return ExternalDataTypes.Oracle
            Case "ODBC DSN"
                Return ExternalDataTypes.ODBC_DSN
            Case "ODBC File DSN"
                Return ExternalDataTypes.ODBC_FileDSN
        End Select
    End Function
    ''' <summary>
    ''' Current rows. linkData disposes the old table and assigns a new one, so a reference taken
    ''' earlier goes stale after relinking.
    ''' </summary>
    Public linkedDataTable As DataTable
    ''' <summary>
    ''' Switches to embedded data. A new table named "Embedded" with three default-named columns is
    ''' created only when none is loaded. Either way the table replaces the first table of
    ''' dataSetForEmeddedData, and the adapter is dropped so refresh does not refill from a source.
    ''' Setting the type to Embedded makes bluePrint write the rows inline.
    ''' </summary>
    Public Sub makeInternalDataTable()
        dr = Nothing
        If linkedDataTable Is Nothing Then
            linkedDataTable = New DataTable("Embedded")
            linkedDataTable.Columns.Add()
            linkedDataTable.Columns.Add()
            linkedDataTable.Columns.Add()
            mExternalDataType = ExternalDataTypes.Embedded
            ' Removing the first table before adding avoids adding a table the set already holds,
            ' which DataTableCollection.Add rejects.
            If dataSetForEmeddedData.Tables.Count > 0 Then
                dataSetForEmeddedData.Tables.RemoveAt(0)
            End If
            dataSetForEmeddedData.Tables.Add(linkedDataTable)
        Else
            mExternalDataType = ExternalDataTypes.Embedded
            If dataSetForEmeddedData.Tables.Count > 0 Then
                dataSetForEmeddedData.Tables.RemoveAt(0)
            End If
            dataSetForEmeddedData.Tables.Add(linkedDataTable)
        End If
    End Sub
    ''' <summary>
    ''' Notifies the owner with this instance's ID; it needs setOwner to have been given a
    ''' non-Nothing owner.
    ''' </summary>
    Public Sub broadcastChanges()
        mLinkedDataSet.broadcastChanges(mtableID)
    End Sub
#Region "external Connectors"
    ''' <summary>
    ''' Hides whether the source is OLE DB or ODBC. The constructor builds only the adapter that
    ''' matches the connection's isOLE flag, and Fill forwards to it, returning the adapter's count
    ''' of rows added or refreshed.
    ''' </summary>
    Class genericDataAdapter
        Private oleDa As OleDbDataAdapter
        Private odbcDa As OdbcDataAdapter
        Private conn As genericConnection
        Private msqlSelection As String = ""
        Private isOLE As Boolean
        ReadOnly Property connection() As genericConnection
            Get
                Return conn
            End Get
        End Property
        ReadOnly Property sqlSection() As String
            Get
                Return msqlSelection
            End Get
        End Property
        ''' <summary>
        ''' The connection is kept by reference so that later refreshes fill through the same
        ''' connection object.
        ''' </summary>
        Sub New(ByVal mysqlSelection As String, ByRef myconn As genericConnection)
            MyBase.New()
            conn = myconn
            isOLE = myconn.isOLE
            msqlSelection = mysqlSelection
            If isOLE Then
                oleDa = New OleDbDataAdapter(mysqlSelection, myconn.oleConn)
            Else
                odbcDa = New OdbcDataAdapter(mysqlSelection, myconn.odbcConn)
            End If
        End Sub
        Public Function Fill(ByRef dt As DataTable) As Integer
            If isOLE Then
                Return oleDa.Fill(dt)
            Else
                Return odbcDa.Fill(dt)
            End If
        End Function
    End Class
    ''' <summary>
    ''' Holds exactly one connection object. isOLE starts True and only the ODBC constructor clears
    ''' it; Open, Close, ConnectionString and the schema calls all dispatch on that flag.
    ''' </summary>
    Class genericConnection
        Public oleConn As OleDbConnection
        Public odbcConn As OdbcConnection
        Public isOLE As Boolean = True
        Sub New(ByVal myConn As OleDbConnection)
            MyBase.New()
            oleConn = myConn
        End Sub
        Sub New(ByVal myConn As OdbcConnection)
            MyBase.New()
            isOLE = False
            odbcConn = myConn
        End Sub

        Public Function ConnectionString() As String
            If isOLE Then
                Return oleConn.ConnectionString()
            Else
                Return odbcConn.ConnectionString
            End If
        End Function
        Public Sub Open()
            If isOLE Then
                oleConn.Open()
            Else
                odbcConn.Open()
            End If
        End Sub
        Public Sub Close()
            If isOLE Then
                oleConn.Close()
            Else
                odbcConn.Close()
            End If
        End Sub
        ''' <summary>
        ''' Checks each field for Nothing instead of checking the flag, so it works whichever
        ''' constructor was used.
        ''' </summary>
        Public Sub Dispose()
            If Not oleConn Is Nothing Then
                oleConn.Dispose()
            End If
            If Not odbcConn Is Nothing Then
                odbcConn.Dispose()
            End If
        End Sub
        ''' <summary>
        ''' For OLE DB the fourth restriction, TABLE_TYPE, limits the rows to "Table". The ODBC
        ''' branch returns every row of the Tables collection unfiltered. Both calls need an open
        ''' connection.
        ''' </summary>
        Public Function GetDBSchemaTable() As DataTable
            If isOLE Then
                Return oleConn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "Table"})
            Else
                Return odbcConn.GetSchema("Tables")
            End If
        End Function
        ''' <summary>
        ''' Lists the first column of the OLE DB Catalogs schema, one name per row. ODBC connections
        ''' get Nothing, so callers must check for it. An empty catalog list gives a zero-length
        ''' array, because ReDim to -1 is allowed.
        ''' </summary>
        Public Function AllDatabaseNames() As String()
            If isOLE Then
                Dim dbNames() As String
                Dim row As DataRow
                Dim catalogs As DataTable = oleConn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Catalogs, New Object() {Nothing})
                ReDim dbNames(catalogs.Rows.Count - 1)
                Dim ctr As Integer = 0
                For Each row In catalogs.Rows
                    dbNames(ctr) = row(0).ToString
                    ctr = ctr + 1
                Next
                Return dbNames
            Else
                Return Nothing
            End If
        End Function
    End Class
    ''' <summary>
    ''' The builder quotes values that contain semicolons, so extended properties such as
    ''' "text;HDR=YES;FMT=Delimited" survive as one value. An empty string leaves the key out
    ''' entirely.
    ''' </summary>
    Private Shared Function oleDbConnectionString(ByVal provider As String, ByVal dataSource As String, ByVal extendedProperties As String) As String
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = provider
        builder.DataSource = dataSource
        If extendedProperties <> "" Then
            builder("Extended Properties") = extendedProperties
        End If
        Return builder.ConnectionString
    End Function
    ''' <summary>
    ''' For Jet's text driver the data source is the folder and each file in it is a table; HDR
    ''' decides whether the first line supplies the column names. The connection is built but not
    ''' opened, and any error is logged and gives Nothing.
    ''' </summary>
    Function getConnectionTextCSV(ByVal textFilePath As String, ByVal hasHeader As Boolean) As genericConnection
        On Error GoTo err

        If hasHeader Then
            Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.Jet.OLEDB.4.0", textFilePath, "text;HDR=YES;FMT=Delimited")))
        Else
            Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.Jet.OLEDB.4.0", textFilePath, "text;HDR=NO;FMT=Delimited")))
        End If
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionStringTextCSV", False, True, 0, Nothing)
        Return Nothing
    End Function

    ''' <summary>
    ''' Chooses by extension, ignoring case. A name ending in "xlsx" goes to getConnectionExcel2007
    ''' (ACE); anything else, for example "book.xls" or "book.xlsm", goes to Jet with Excel 8.0.
    ''' IMEX=1 asks Jet to read mixed-type columns as text.
    ''' </summary>
    Function getConnectionExcel(ByVal excelFileSpec As String, ByVal hasHeader As Boolean) As genericConnection
        On Error GoTo err
        If (excelFileSpec.EndsWith("xlsx", System.StringComparison.CurrentCultureIgnoreCase)) Then
            Return getConnectionExcel2007(excelFileSpec, hasHeader)
        Else 'XLS
            If hasHeader Then
                Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.Jet.OLEDB.4.0", excelFileSpec, "Excel 8.0;HDR=YES;IMEX=1")))
            Else
                Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.Jet.OLEDB.4.0", excelFileSpec, "Excel 8.0;HDR=NO;IMEX=1")))
            End If
        End If
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionExcel", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' ODBC fallback through the Excel driver, with the workbook passed as Dbq;
    ''' linkExternalExcelFile tries it last.
    ''' </summary>
    Function getConnectionExcelAlt(ByVal excelFileSpec As String, ByVal hasHeader As Boolean) As genericConnection
        On Error GoTo err
        Dim builder As New OdbcConnectionStringBuilder()
        builder.Driver = "Microsoft Excel Driver (*.xls)"
        builder("Dbq") = excelFileSpec
        If hasHeader Then
            builder("HDR") = "YES"
        Else
            builder("HDR") = "NO"
        End If
        Return New genericConnection(New OdbcConnection(builder.ConnectionString))
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionExcel", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' Uses the ACE provider with Excel 12.0 properties and, unlike the Jet variant, no IMEX
    ''' setting.
    ''' </summary>
    Function getConnectionExcel2007(ByVal excelFileSpec As String, ByVal hasHeader As Boolean) As genericConnection
        On Error GoTo err

        If hasHeader Then
            Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.ACE.OLEDB.12.0", excelFileSpec, "Excel 12.0;HDR=YES")))
        Else
            Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.ACE.OLEDB.12.0", excelFileSpec, "Excel 12.0;HDR=NO")))
        End If
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionExcel2007", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' A name ending in "accdb" (any case) goes to ACE; anything else opens with Jet and no
    ''' extended properties.
    ''' </summary>
    Function getConnectionAccess(ByVal accessFileSpec As String) As genericConnection
        On Error GoTo err
        If (accessFileSpec.EndsWith("accdb", System.StringComparison.CurrentCultureIgnoreCase)) Then
            Return getConnectionAccess2007(accessFileSpec)
        Else 'MDB
            Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.Jet.OLEDB.4.0", accessFileSpec, "")))
        End If
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionAccess", False, True, 0, Nothing)
        Return Nothing
    End Function
    Function getConnectionAccess2007(ByVal accessFileSpec As String) As genericConnection
        On Error GoTo err
        Return New genericConnection(New OleDbConnection(oleDbConnectionString("Microsoft.ACE.OLEDB.12.0", accessFileSpec, "")))
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionAccess", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' A comma in the server name, as in "dbhost,1433", selects the TCP/IP network library
    ''' (DBMSSOCN). Integrated Security=SSPI uses the current Windows account. On error the function
    ''' falls out of the handler and returns Nothing.
    ''' </summary>
    Function getConnectionSQLServer(ByVal ServerName As String, ByVal DataBaseName As String) As genericConnection
        On Error GoTo err
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = "sqloledb"
        builder.DataSource = ServerName
        If InStr(ServerName, ",") > 0 Then
            builder("Network Library") = "DBMSSOCN"
        End If
        builder("Initial Catalog") = DataBaseName
        builder("Integrated Security") = "SSPI"
        Return New genericConnection(New OleDbConnection(builder.ConnectionString))

err:
        Debugger.errorOut("LinkedData:getConnectionSQLServer", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' OSAuthent=1 asks the Oracle provider to use operating-system authentication instead of a
    ''' user name and password.
    ''' </summary>
    Function getConnectionOracle(ByVal ServerName As String) As genericConnection
        On Error GoTo err
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = "OraOLEDB.Oracle"
        builder.DataSource = ServerName
        builder("OSAuthent") = "1"
        Return New genericConnection(New OleDbConnection(builder.ConnectionString))
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionOracle", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' The DSN name alone makes up the connection string; the named data source supplies the rest.
    ''' </summary>
    Function getConnectionODBCDSN(ByVal DSNName As String) As genericConnection
        On Error GoTo err
        Dim builder As New OdbcConnectionStringBuilder()
        builder.Dsn = DSNName
        Return New genericConnection(New OdbcConnection(builder.ConnectionString))
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionODBCDSN", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' The FILEDSN keyword points the ODBC driver manager at a .dsn file.
    ''' </summary>
    Function getConnectionODBCFileDSN(ByVal DSNFileSpec As String) As genericConnection
        On Error GoTo err
        Dim builder As New OdbcConnectionStringBuilder()
        builder("FILEDSN") = DSNFileSpec
        Return New genericConnection(New OdbcConnection(builder.ConnectionString))
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionODBCFileDSN", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' Same shape as getConnectionODBCFileDSN, but uses the "File Name" key.
    ''' </summary>
    Function getConnectionODBCDataLinkFileDSN(ByVal DataLinkFileFileSpec As String) As genericConnection
        On Error GoTo err
        Dim builder As New OdbcConnectionStringBuilder()
        builder("File Name") = DataLinkFileFileSpec
        Return New genericConnection(New OdbcConnection(builder.ConnectionString))
        Exit Function
err:
        Debugger.errorOut("LinkedData:getConnectionODBCDataLinkFileDSN", False, True, 0, Nothing)
        Return Nothing
    End Function
#End Region
    ''' <summary>
    ''' True while the link dialog is open, so linkData's error boxes show a Critical box instead of
    ''' Abort/Retry/Ignore.
    ''' </summary>
    Private GUIMode As Boolean = False
    ''' <summary>
    ''' Shows frmLinkExternalSource modally for this instance with GUIMode set around it, then
    ''' notifies the owner unless told not to.
    ''' </summary>
    Public Sub linkExternalData(Optional ByVal suppressBroadcastChanges As Boolean = False)
        On Error GoTo err
        GUIMode = True
        Dim frmLinkData As New frmLinkExternalSource(Me)
        frmLinkData.ShowDialog()
        If Not suppressBroadcastChanges Then
            Me.broadcastChanges()
        End If
        GUIMode = False
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalData", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Clears every source field and the table, and drops the adapter so refresh no longer refills
    ''' anything; with silent False the owner is notified. Assigning 0 to the header flag sets it
    ''' False. linkData also calls this after a read failure.
    ''' </summary>
    Public Sub unLinkExternalData(Optional ByVal silent As Boolean = False)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.None
        mExternalServerName = ""
        mExternalDataFileSpec = ""
        mExternalDataTableName = ""
        mExternalDataHasHeader = 0
        linkedDataTable = Nothing
        dr = Nothing
        If Not silent Then Me.broadcastChanges()
        Exit Sub
err:
        Debugger.errorOut("LinkedData:unLinkExternalData", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' With ACE present it tries getConnectionAccess2007 first, asking linkData to rethrow connect
    ''' failures, and then falls back to getConnectionAccess, whose failures linkData reports
    ''' itself. Without ACE it uses getConnectionAccess directly. For administrators the connect
    ''' failure is rethrown so they are offered the ACE install and asked to relink; other users see
    ''' linkData's own error box.
    ''' </summary>
    Public Sub linkExternalAccessFile(ByVal fileSpec As String, ByVal tableName As String, ByVal embed As Boolean)
        mExternalDataType = ExternalDataTypes.Access
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = tableName
        mExternalServerName = ""
        mExternalDataHasHeader = 0
        Try
            If isACEInstalled() Then
                Try
                    ' Closing brackets in the table name are doubled so that a name such as "a]b"
                    ' stays one bracketed identifier, [a]]b].
                    linkData("Select * From [" + Replace(tableName, "]", "]]") + "]", getConnectionAccess2007(fileSpec), embed, True)
                Catch ex1 As Exception
                    Try
                        linkData("Select * From [" + Replace(tableName, "]", "]]") + "]", getConnectionAccess(fileSpec), embed)
                    Catch ex3 As Exception
                        Debugger.errorOut("LinkedData:linkExternalAccessFile", False, True, 0, Nothing)

                    End Try
                End Try

            Else
                Try
                    linkData("Select * From [" + Replace(tableName, "]", "]]") + "]", getConnectionAccess(fileSpec), embed, MidaDexApp.isAdmin)
                Catch ex1 As Exception
                    If MidaDexApp.isAdmin Then
                        ACE_Validation_And_Install(True)
                        MsgBox("Please relink the Access database (or reopen label) after installation is complete")
                    Else
                        Debugger.errorOut("LinkedData:linkExternalAccessFile", False, True, 0, Nothing)
                    End If
                End Try
            End If
        Catch ex As Exception
            Debugger.errorOut("LinkedData:linkExternalAccessFile", False, True, 0, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Skips ACE detection and goes straight to the ACE provider; linkData reports any connection
    ''' failure.
    ''' </summary>
    Public Sub linkExternalAccess2007File(ByVal fileSpec As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.Access
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = tableName
        mExternalServerName = ""
        mExternalDataHasHeader = 0

        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", _
            getConnectionAccess2007(fileSpec), embed)

        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalAccess2007File", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The database name is stored in the file-spec field, and the loader passes it back as the
    ''' database.
    ''' </summary>
    Public Sub linkExternalSQLServerFile(ByVal ServerName As String, ByVal DataBaseName As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.SQLServer
        mExternalServerName = ServerName
        mExternalDataFileSpec = DataBaseName
        mExternalDataTableName = tableName
        mExternalDataHasHeader = 0
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", _
            getConnectionSQLServer(ServerName, DataBaseName), embed)
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalSQLServerFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Only the server and table name are kept; the file spec is cleared.
    ''' </summary>
    Public Sub linkExternalOracle(ByVal ServerName As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.Oracle
        mExternalServerName = ServerName
        mExternalDataFileSpec = ""
        mExternalDataTableName = tableName
        mExternalDataHasHeader = 0
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", _
            getConnectionOracle(ServerName), embed)
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalOracle", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The DSN name is stored as the file spec, and the loader passes it back the same way.
    ''' </summary>
    Public Sub linkExternalODBC_DSN(ByVal DSNName As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.ODBC_DSN
        mExternalServerName = ""
        mExternalDataFileSpec = DSNName
        mExternalDataTableName = tableName
        mExternalDataHasHeader = 0
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", _
            getConnectionODBCDSN(DSNName), embed)
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalODBC_DSN", False, True, 0, Nothing)
    End Sub
    Public Sub linkExternalODBC_FileDSN(ByVal DSNFileSpec As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.ODBC_FileDSN
        mExternalServerName = ""
        mExternalDataFileSpec = DSNFileSpec
        mExternalDataTableName = tableName
        mExternalDataHasHeader = 0
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", _
            getConnectionODBCFileDSN(DSNFileSpec), embed)
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalODBC_FileDSN", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' When ACE is detected it tries up to three providers in order (ACE, Jet, then the ODBC Excel
    ''' driver), rethrowing connect failures on all but the last, so only the final connect failure
    ''' reaches linkData's prompt. Without ACE it tries Jet and then ODBC. The ODBC failure is
    ''' rethrown only for administrators, who are then offered the ACE install.
    ''' </summary>
    Public Sub linkExternalExcelFile(ByVal fileSpec As String, ByVal sheetName As String, ByVal hasHeader As Boolean, ByVal embed As Boolean)
        Try

            mExternalDataType = ExternalDataTypes.Excel
            mExternalDataFileSpec = fileSpec
            mExternalDataTableName = sheetName
            mExternalDataHasHeader = hasHeader
            mExternalServerName = ""

            If isACEInstalled() Then
                Try
                    linkData("Select * From [" + Replace(sheetName, "]", "]]") + "]", getConnectionExcel2007(fileSpec, hasHeader), embed, True)
                Catch ex1 As Exception
                    Try
                        linkData("Select * From [" + Replace(sheetName, "]", "]]") + "]", getConnectionExcel(fileSpec, hasHeader), embed, True)
                    Catch ex2 As Exception
                        Try
                            linkData("Select * From [" + Replace(sheetName, "]", "]]") + "]", getConnectionExcelAlt(fileSpec, hasHeader), embed)
                        Catch ex3 As Exception
                            Debugger.errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)

                        End Try
                    End Try
                End Try
            Else
                Try
                    linkData("Select * From [" + Replace(sheetName, "]", "]]") + "]", getConnectionExcel(fileSpec, hasHeader), embed, True)
                Catch ex1 As Exception
                    Try
                        linkData("Select * From [" + Replace(sheetName, "]", "]]") + "]", getConnectionExcelAlt(fileSpec, hasHeader), embed, MidaDexApp.isAdmin)
                    Catch ex2 As Exception
                        If MidaDexApp.isAdmin Then
                            ACE_Validation_And_Install(True)
                            MsgBox("Please relink the Excel workbook (or reopen label) after installation is complete")
                        Else
                            Debugger.errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)

                        End If
                    End Try
                End Try
            End If
        Catch ex As Exception
            Debugger.errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Skips ACE detection and goes straight to the ACE provider; linkData reports any connection
    ''' failure.
    ''' </summary>
    Public Sub linkExternalExcel2007File(ByVal fileSpec As String, ByVal sheetName As String, ByVal hasHeader As Boolean, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.Excel
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = sheetName
        mExternalDataHasHeader = hasHeader
        mExternalServerName = ""

        linkData("Select * From [" & Replace(sheetName, "]", "]]") & "]", _
            getConnectionExcel2007(fileSpec, hasHeader), embed)
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Passing Nothing as the connection tells linkData that the first argument is the path of an
    ''' XML file to read into dataSetForEmeddedData. The table name is fixed at "Table1", and the
    ''' header flag is left as it was.
    ''' </summary>
    Public Sub linkExternalMidaDexDataFile(ByVal fileSpec As String, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.MidaDexDataFile
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = "Table1"
        mExternalServerName = ""

        linkData(fileSpec, Nothing, embed)
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Records the type as Text for any delimited file; the folder becomes the Jet data source and
    ''' the file name becomes the table.
    ''' </summary>
    Public Sub linkExternalCSVTextFile(ByVal fileSpec As String, ByVal hasHeader As Boolean, ByVal embed As Boolean)
        On Error GoTo err
        mExternalDataType = ExternalDataTypes.Text
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = ""
        mExternalServerName = ""
        mExternalDataHasHeader = hasHeader
        Dim lastBackslash As Integer
        ' The scan starts one short of the end, so a trailing "\" is ignored. With no "\" at all,
        ' lastBackslash ends at 0, the folder is "" and the whole spec is the table name.
        For lastBackslash = Len(fileSpec) - 1 To 1 Step -1
            If Mid(fileSpec, lastBackslash, 1) = "\" Then
                Exit For
            End If
        Next
        ' For "C:\data\list.csv" (16 characters) the scan stops at position 8. The folder is
        ' Left(spec, 8) = "C:\data\" and the query is "Select * From [list.csv]".
        linkData("Select * From [" & Replace(Right(fileSpec, Len(fileSpec) - lastBackslash), "]", "]]") & "]", _
            getConnectionTextCSV(Left(fileSpec, lastBackslash), hasHeader), embed)
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalCSVTextFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Holds embedded and XML-file data. linkData replaces its last table and makeInternalDataTable
    ''' its first, and bluePrint writes the whole set inline when the type is Embedded.
    ''' </summary>
    Private dataSetForEmeddedData As New DataSet("ExternalData")
    ''' <summary>
    ''' Loads embedded data saved by bluePrint. The element XML is parsed as a fragment, external
    ''' resources are not resolved, and ReadXml merges it into dataSetForEmeddedData, whose first
    ''' table becomes the linked one. The adapter is cleared, so refresh only re-notifies.
    ''' </summary>
    Private Sub linkExternalData(ByVal xmlString As String)
        On Error GoTo err
        Dim datareader As Xml.XmlTextReader = New Xml.XmlTextReader(xmlString, Xml.XmlNodeType.Element, Nothing)
        datareader.XmlResolver = Nothing
        dataSetForEmeddedData.ReadXml(datareader)
        dr = Nothing
        If dataSetForEmeddedData.Tables.Count > 0 Then
            linkedDataTable = dataSetForEmeddedData.Tables(0)
        End If
        Exit Sub
err:
        Debugger.errorOut("LinkedData:linkExternalData", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Refills from the kept adapter when there is one; embedded or file-loaded data has no adapter
    ''' and is left as is. The owner is notified afterwards unless suppressed.
    ''' </summary>
    Public Sub refresh(Optional ByVal supressBroadcastChangesEvent As Boolean = False)
        If Not dr Is Nothing Then
            mUpdating = True
            ' Clear keeps the columns, so the fill adds rows to the existing schema.
            linkedDataTable.Clear()
            Try
                dr.Fill(linkedDataTable)
                'Populate the dataset with the odbcDataAdapter object
            Catch ex As System.ArgumentException
                linkedDataTable.Dispose()
                linkedDataTable = Nothing
                linkedDataTable = New DataTable
                dr.Fill(linkedDataTable)
            End Try
            mUpdating = False
        End If
        If Not supressBroadcastChangesEvent Then Me.broadcastChanges()
    End Sub
    ''' <summary>
    ''' Adapter from the last successful link. It is Nothing for embedded, XML-file or unlinked
    ''' data, which is how refresh knows there is nothing to refill.
    ''' </summary>
    Dim dr As genericDataAdapter
    ''' <summary>
    ''' Connects, fills linkedDataTable and broadcasts the change. A Nothing connection means
    ''' sqlSelection is the path of an XML data file, which is read straight into
    ''' dataSetForEmeddedData. Outside GUI mode, errors offer Abort, Retry or Ignore. In GUI mode
    ''' they show a Critical box whose only answer, OK, takes the Ignore branch. The caller sets
    ''' rethrowConnectFailure while another provider remains to be tried, so a connect failure is
    ''' passed back to it instead of being handled here.
    ''' </summary>
    Private Sub linkData(ByVal sqlSelection As String, ByRef myConnection As genericConnection, ByVal embed As Boolean, _
                         Optional ByVal rethrowConnectFailure As Boolean = False)
' Answering Retry at the connect prompt returns here and reruns the whole attempt, including Open.
retryConnect:
        Try
            If myConnection Is Nothing Then
                ' The XML file's tables take the place of the set's last table; after ReadXml, the
                ' set's last table is taken as the linked one.
                If dataSetForEmeddedData.Tables.Count > 0 Then
                    dataSetForEmeddedData.Tables.RemoveAt(dataSetForEmeddedData.Tables.Count - 1)
                End If
                Using xmlFileReader As New Xml.XmlTextReader(sqlSelection)
                    xmlFileReader.XmlResolver = Nothing
                    dataSetForEmeddedData.ReadXml(xmlFileReader)
                End Using
                Dim lastEmbeddedDataTable As Integer = dataSetForEmeddedData.Tables.Count - 1
                linkedDataTable = dataSetForEmeddedData.Tables(lastEmbeddedDataTable)
                dr = Nothing
                ' Embedding records "Embedded" as the file spec. This branch returns before the
                ' embedding step and the notification at the end.
                If embed Then
                    mExternalDataFileSpec = "Embedded"
                End If
                Exit Sub
            Else
                ' Only the Open call sits inside this Try, so connect failures are handled here
                ' and read failures in the block below.
                myConnection.Open()
            End If
        Catch ex As Exception
            ' While another provider remains to be tried, the caller handles the failure.
            If rethrowConnectFailure Then
                ' The failed connection is closed before rethrowing, so the caller's next provider
                ' starts without it; Throw keeps the original exception.
                If Not myConnection Is Nothing Then
                    myConnection.Close()
                End If
                Throw
            End If
            Dim msg As MsgBoxStyle
            If GUIMode Then
                msg = MsgBoxStyle.Critical
            Else
                msg = MsgBoxStyle.AbortRetryIgnore
            End If
            ' Retry jumps back to retryConnect and Abort jumps to Cancel_Connection. Ignore or OK
            ' closes the connection, disposes the current table and drops the adapter, but keeps
            ' the source fields the caller just recorded.
            Select Case MsgBox("Unable to connect to external data source:" + Chr(13) + ex.Message, msg, "Linked Data Source Error")
                Case MsgBoxResult.Retry
                    GoTo retryConnect
                Case MsgBoxResult.Abort
                    GoTo Cancel_Connection
                Case MsgBoxResult.Ignore, MsgBoxResult.Ok
                    If Not myConnection Is Nothing Then
                        myConnection.Close()
                    End If
                    If Not linkedDataTable Is Nothing Then
                        linkedDataTable.Dispose()
                    End If
                    dr = Nothing
                    Exit Sub
            End Select
        End Try
Again:
        Try
            If dr Is Nothing Then
                dr = Nothing
            End If
            ' A new adapter is built on each attempt, including after Retry, and kept in dr for
            ' later refreshes.
            dr = New genericDataAdapter(sqlSelection, myConnection)
            mUpdating = True
            ' A fresh DataTable for each fill keeps columns from an earlier source out of the new
            ' one; any old table is disposed first.
            If linkedDataTable Is Nothing Then
                linkedDataTable = New DataTable
            Else
                linkedDataTable.Dispose()
                linkedDataTable = New DataTable
            End If
            'Populate the dataset with the odbcDataAdapter object
            dr.Fill(linkedDataTable)
            mUpdating = False
            GoTo noError
        Catch ex As Exception
            Dim msg2 As MsgBoxStyle
            If GUIMode Then
                msg2 = MsgBoxStyle.Critical
            Else
                msg2 = MsgBoxStyle.AbortRetryIgnore
            End If
            Select Case MsgBox("Unable to read from external data source:" + Chr(13) + ex.Message, msg2, "Linked Data Source Error")
                Case MsgBoxResult.Retry
                    GoTo Again
                Case MsgBoxResult.Abort
                    GoTo Cancel_Connection
                ' A read failure answered with Ignore or OK unlinks fully through
                ' unLinkExternalData, which clears the source fields and notifies the owner,
                ' unlike the connect-failure path above.
                Case MsgBoxResult.Ignore, MsgBoxResult.Ok
                    If Not myConnection Is Nothing Then
                        myConnection.Close()
                    End If
                    Me.unLinkExternalData()
                    Exit Sub
            End Select
        End Try
noError:
        ' The adapter reopens this closed connection on each later Fill, as data adapters do, so
        ' refresh can still use it.
        myConnection.Close()
        ' Embedding marks the type as Embedded and moves the filled table into
        ' dataSetForEmeddedData in place of its last table, so the next save writes the rows
        ' inline.
        If embed Then
            mExternalDataType = ExternalDataTypes.Embedded
            If dataSetForEmeddedData.Tables.Count > 0 Then
                dataSetForEmeddedData.Tables.RemoveAt(dataSetForEmeddedData.Tables.Count - 1)
            End If
            dataSetForEmeddedData.Tables.Add(linkedDataTable)
        End If
        Me.broadcastChanges()
        Exit Sub
' Reached from Abort at either prompt. It cleans up the same way as Ignore, then asks whether to
' link another source. Yes reopens the link dialog through linkExternalData, which notifies the
' owner itself. No explains that linked objects fall back to their standard values, and Cancel
' sets the public cancel flag; both then notify the owner.
Cancel_Connection:
        If Not myConnection Is Nothing Then
            myConnection.Close()
        End If
        If Not linkedDataTable Is Nothing Then
            linkedDataTable.Dispose()
        End If
        dr = Nothing
        Select Case MsgBox("Would you like to link another data source to this project?", MsgBoxStyle.YesNoCancel)
            Case MsgBoxResult.Yes
                Me.linkExternalData()
            Case MsgBoxResult.No
                MsgBox("The label is not linked to any data source, all linked objects are defaulting to their 'Standard Value'.", MsgBoxStyle.Information)
                Me.broadcastChanges()
            Case MsgBoxResult.Cancel
                ErrorLinkingExternalData_UserCanceledRequest_FormClose = True
                Me.broadcastChanges()
        End Select
    End Sub
#Region " iblueprint implementation "
    ''' <summary>
    ''' Element name used both when writing the node and when checking the node read back.
    ''' </summary>
    ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Restores the source description from a LinkedData element's attributes, matched
    ''' case-insensitively, then relinks by type with embedding off, and each link method notifies
    ''' the owner. A node with another name is reported and nothing is loaded from it. Unknown
    ''' attributes are reported one by one while parsing continues.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)

            On Error GoTo err
            Dim attribCounter As Integer
            Dim loadedDataTypeName As String = ""
            Dim loadedFromRelativePath As String = ""

            With Value
                If UCase(.Name) = UCase(NodeName) Then
                    Dim thisattribute As String
                    For attribCounter = 0 To .Attributes.Count - 1
                        thisattribute = UCase(.Attributes(attribCounter).Name)

                        If thisattribute = UCase("ExternalDataType") Then
                            ' The type name is held until all attributes are read, so the relink
                            ' below sees every field whatever the attribute order.
                            loadedDataTypeName = (Trim(.Attributes(attribCounter).Value))

                        ElseIf thisattribute = UCase("ExternalServerName") Then
                            mExternalServerName = .Attributes(attribCounter).Value
                        ElseIf thisattribute = UCase("ExternalDataFileSpec") Then
                            mExternalDataFileSpec = .Attributes(attribCounter).Value

                        ElseIf thisattribute = UCase("ExternalDataFileSpecRelative") Then
                            If .Attributes(attribCounter).Value = "" Then
                                loadedFromRelativePath = ""
                            Else
                                Dim tempPathSpec As String
                                If InStr(Value.BaseURI, "file:///") > 0 Then
                                    tempPathSpec = Value.BaseURI.Replace("file:///", "")
                                Else
                                    tempPathSpec = Value.BaseURI.Replace("file:", "")
                                End If
                                Dim start As Integer
                                ' With an empty BaseURI the loop never runs and start stays -1;
                                ' with no "/" the loop ends at 0. In both cases no folder ends up
                                ' in front of the relative value.
                                For start = Len(tempPathSpec) - 1 To 1 Step -1
                                    If Mid(tempPathSpec, start, 1) = "/" Then
                                        Exit For
                                    End If
                                Next start
                                If start > -1 Then
                                    tempPathSpec = Left(tempPathSpec, start)
                                    tempPathSpec = tempPathSpec.Replace("/", "\")

                                End If
                                loadedFromRelativePath = (tempPathSpec & .Attributes(attribCounter).Value)

                            End If

                        ElseIf thisattribute = UCase("ExternalDataTableName") Then
                            mExternalDataTableName = .Attributes(attribCounter).Value
                        ElseIf thisattribute = UCase("ExternalDataHasHeader") Then
                            ' Expects "True" or "False", as bluePrint writes with CStr; any other
                            ' text raises an error that ends the load in the handler.
                            mExternalDataHasHeader = CType(.Attributes(attribCounter).Value, Boolean)

                        ElseIf thisattribute = UCase("LinkedDataID") Then
                            ' An ID stored in the element replaces the one setOwner computed.
                            mtableID = .Attributes(attribCounter).Value
                        Else
                            MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(attribCounter).Name)

                        End If
                    Next attribCounter
                Else
                    MsgBox(NodeName + " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If

            End With
            'Try to find the file again if the original path does not exist
            If loadedFromRelativePath <> "" Then
                ' The rebuilt relative path is used only when that file exists, so a label moved
                ' together with its data still finds the data, while the absolute spec is kept
                ' when the relative file is absent.
                If File.Exists(loadedFromRelativePath) Then
                    If StrComp(mExternalDataFileSpec, loadedFromRelativePath, CompareMethod.Text) <> 0 Then
                        mExternalDataFileSpec = loadedFromRelativePath
                    End If
                End If
            End If
            ' A missing ExternalDataType attribute, or the empty name saved for unnamed types,
            ' means no relink, and the fields are left as read.
            If loadedDataTypeName <> "" Then
                mExternalDataType = DataTypeFromName(loadedDataTypeName)

                Select Case mExternalDataType
                    Case ExternalDataTypes.Access
                        linkExternalAccessFile(mExternalDataFileSpec, mExternalDataTableName, False)
                    Case ExternalDataTypes.Access2007
                        linkExternalAccess2007File(mExternalDataFileSpec, mExternalDataTableName, False)
                    Case ExternalDataTypes.Excel
                        linkExternalExcelFile(mExternalDataFileSpec, mExternalDataTableName, mExternalDataHasHeader, False)
                    Case ExternalDataTypes.Excel2007
                        linkExternalExcel2007File(mExternalDataFileSpec, mExternalDataTableName, mExternalDataHasHeader, False)
                    Case ExternalDataTypes.CSV, ExternalDataTypes.Text
                        linkExternalCSVTextFile(mExternalDataFileSpec, mExternalDataHasHeader, False)
                    ' The first child is the DataSet XML that bluePrint stores as the element's
                    ' inner XML.
                    Case ExternalDataTypes.Embedded
                        linkExternalData(Value.ChildNodes(0).OuterXml)
                    Case ExternalDataTypes.MidaDexDataFile
                        linkExternalMidaDexDataFile(mExternalDataFileSpec, False)
                    Case ExternalDataTypes.SQLServer
                        linkExternalSQLServerFile(mExternalServerName, mExternalDataFileSpec, mExternalDataTableName, False)
                    Case ExternalDataTypes.Oracle
                        linkExternalOracle(mExternalServerName, mExternalDataTableName, False)
                    Case ExternalDataTypes.ODBC_DSN
                        linkExternalODBC_DSN(mExternalDataFileSpec, mExternalDataTableName, False)
                    Case ExternalDataTypes.ODBC_FileDSN
                        linkExternalODBC_FileDSN(mExternalDataFileSpec, mExternalDataTableName, False)
                    ' Reached for None, which DataTypeFromName returns for any name it does not
                    ' know; the table is cleared after the message.
                    Case Else
                        MsgBox("Error: unable to load external data of type " & CInt(mExternalDataType), MsgBoxStyle.Critical, "Error: Bad External Source Type")
                        Me.linkedDataTable = Nothing
                End Select
            End If
            Exit Property
err:
            Debugger.errorOut("LinkedData:bluePrint", False, True, 0, Nothing)
            Exit Property
        End Set
    End Property
    ''' <summary>
    ''' Builds a LinkedData element holding the source fields as attributes, appends it to
    ''' parentNode and returns it. saveLocation is split on backslashes to derive
    ''' ExternalDataFileSpecRelative. An error is logged and the property yields Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get

            'Add the child component to the parent node
            On Error GoTo err
            Dim targetDoc As System.Xml.XmlDocument = parentNode.OwnerDocument

            Dim xn As Xml.XmlNode = targetDoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")
            Dim xa As Xml.XmlAttribute

            'Create text for each property to be stored
            xa = targetDoc.CreateAttribute("ExternalDataType")
            xa.Value = Me.ExternalDataTypeName
            xn.Attributes.Append(xa)

            xa = targetDoc.CreateAttribute("ExternalDataFileSpec")
            xa.Value = mExternalDataFileSpec
            xn.Attributes.Append(xa)

            xa = targetDoc.CreateAttribute("ExternalDataFileSpecRelative")
            Dim strPath = ""
            ' Only an existing file gets a relative form; other specs, such as a DSN or database
            ' name, are stored unchanged. Shared leading folders are skipped, ignoring case. From
            ' the first difference each data folder is added behind "..\", and data folders beyond
            ' the save location's depth are appended as they are.
            If File.Exists(mExternalDataFileSpec) Then
                Dim labelPathParts() As String = Split(saveLocation, "\")
                Dim dataPathParts() As String = Split(mExternalDataFileSpec, "\")
                Dim checking As Boolean = True
                ' With saveLocation "C:\a.xml" and spec "C:\data\list.csv", c = 0 matches "C:" and
                ' c = 1 lies beyond the label's folders, so "data" is appended, giving
                ' "data\list.csv".
                If UBound(labelPathParts) < UBound(dataPathParts) Then
                    For c = 0 To UBound(dataPathParts) - 1
                        If c <= UBound(labelPathParts) - 1 Then
                            If StrComp(labelPathParts(c), dataPathParts(c), CompareMethod.Text) <> 0 Then
                                checking = False
                            End If
                            If checking Then

                            Else
                                If strPath <> "" Then
                                    strPath = "..\" & strPath & "\" & dataPathParts(c)
                                Else
                                    strPath = "..\" & dataPathParts(c)
                                End If
                            End If
                        Else
                            If strPath <> "" Then
                                strPath = strPath & "\" & dataPathParts(c)
                            Else
                                strPath = dataPathParts(c)
                            End If

                        End If
                    Next c
                Else
                    ' With saveLocation "C:\labels\a.xml" and spec "C:\data\list.csv", c = 0
                    ' matches, c = 1 finds "labels" differing from "data" and gives "..\data", and
                    ' the file name completes "..\data\list.csv".
                    For c = 0 To UBound(labelPathParts) - 1
                        If c <= UBound(dataPathParts) - 1 Then
                            If StrComp(labelPathParts(c), dataPathParts(c), CompareMethod.Text) <> 0 Then
                                checking = False
                            End If
                            If checking Then

                            Else
                                If strPath <> "" Then
                                    strPath = "..\" & strPath & "\" & dataPathParts(c)
                                Else
                                    strPath = "..\" & dataPathParts(c)
                                End If
                            End If
                        Else

                            ' When the save location is deeper than the data folder, each extra
                            ' label folder adds a "..\" step.
                            If strPath <> "" Then
                                strPath = "..\" & strPath
                            Else
                                strPath = "..\"
                            End If
                        End If
                    Next c
                End If
                ' The file name, the last part of the data path, always ends the result.
                If strPath <> "" Then
                    strPath = strPath & "\" & dataPathParts(UBound(dataPathParts))
                Else
                    strPath = dataPathParts(UBound(dataPathParts))
                End If
            Else
                strPath = mExternalDataFileSpec
            End If
            xa.Value = strPath
            xn.Attributes.Append(xa)


            xa = targetDoc.CreateAttribute("ExternalServerName")
            xa.Value = mExternalServerName
            xn.Attributes.Append(xa)

            xa = targetDoc.CreateAttribute("ExternalDataTableName")
            xa.Value = mExternalDataTableName
            xn.Attributes.Append(xa)

            xa = targetDoc.CreateAttribute("ExternalDataHasHeader")
            ' Saved as "True" or "False", the form the loader converts back to a Boolean.
            xa.Value = CStr(mExternalDataHasHeader)
            xn.Attributes.Append(xa)

            xa = targetDoc.CreateAttribute("LinkedDataID")
            xa.Value = mtableID
            xn.Attributes.Append(xa)

            ' Embedded rows are written as the whole DataSet's XML inside the element, and the
            ' loader reads them back from its first child.
            If mExternalDataType = ExternalDataTypes.Embedded Then
                xn.InnerXml = dataSetForEmeddedData.GetXml
            End If

            'Return the result
            targetDoc = Nothing

            parentNode.AppendChild(xn)
            Return xn
err:
            Debugger.errorOut("LinkedData:bluePrint", False, True, 0, Nothing)
            Exit Property
        End Get
    End Property
#End Region
End Class
