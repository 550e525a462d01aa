' Manages one data table that labels bind to, loaded from an external source or embedded in the
' label's XML. Sources are file databases, spreadsheets, delimited text, XML data files, SQL
' Server, Oracle or ODBC. Each linkExternal… method records the source settings in the m-prefixed
' fields, builds a genericConnection through a getConnection… helper and passes it to linkData.
' linkData opens the connection, fills linkedDataTable through a genericDataAdapter kept in dr for
' refresh, and notifies the owning LinkedDataSet through broadcastChanges. The blueprint setter
' reads the settings back from a saved XML node and replays the matching link call, while the
' blueprint getter writes them out, with a path relative to the save location and, for embedded
' data, the XML of dataSetForEmeddedData. Shared helpers at the top probe the registry for the ACE
' and MDAC components and show install prompts when they are absent.
Imports System
Imports System.Xml
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Image
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Win32


''' <summary>
''' Implements Iblueprint so the label's save and load code can serialize this link through the two
''' blueprint properties; mLinkedDataSet is the owner told about every change.
''' </summary>
Public Class LinkedData
    Implements Iblueprint

    '-- Methods to search then install Jet and ACE only
    'will prompt for internet access
    Shared Function ACE_Validation_And_Install(ByVal isAdmin As Boolean) As Boolean
        ' Returns True at once when ACE is detected. Otherwise it builds a message and title,
        ' shows frmErrorDisplay and returns False whatever the user picks, so callers must check
        ' again after an install.
        If Not isACEInstalled() Then
            Dim retVal As Boolean = False

            Dim errorString As String = "A required component for " & VersionInfo.name & " was not found on this system.  " & VersionInfo.name & " requires the 2007 (or newer) Office System Driver: Data Connectivity Components."
            Dim titleString As String

            Dim OSversion As String
            Dim newerThanXPSP2 As Boolean
            Try
                ' The Windows version comes from the file version of explorer.exe in the
                ' systemroot folder. A major part below 6 marks the system as unsupported, and any
                ' failure reading it does the same with the text "unknown version".
                Dim sysPath As String = Environment.GetEnvironmentVariable("systemroot")
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(sysPath + "\explorer.exe")
                OSversion = fvi.FileVersion
                If fvi.FileMajorPart < 6 Then newerThanXPSP2 = False Else newerThanXPSP2 = True
            Catch
                OSversion = "unknown version"
                newerThanXPSP2 = False
            End Try
            ' Unsupported systems only get the explanation; supported ones get an install prompt
            ' for admins and a contact-your-administrator line for everyone else.
            If Not newerThanXPSP2 Then
                errorString = errorString & vbCrLf & _
                "Unfortunately 2007 (or newer) Office System Driver: Data Connectivity Components version is not supported on your version of Windows. (" & OSversion & ")"
            Else
                'prompt user if won't submit that they want to
                If isAdmin Then
                    errorString = errorString & vbCrLf & _
                    "Click OK to begin install of the latest 2007 (or newer) Office System Driver: Data Connectivity Components version. (Internet Access Required)"
                Else
                    errorString = errorString & vbCrLf & _
                    "Please contact your system administrator."
                End If
            End If

            ' ACEVersion only returns "12.0" or "Not Installed", so the title either names the
            ' version found or states that none was found.
            If ACEVersion() = "Not Installed" Then
                titleString = "2007 (or newer) Office System Driver: Data Connectivity Components were not found on this system."
            Else
                titleString = "2007 (or newer) Office System Driver: Data Connectivity Components version " & ACEVersion() & " was found on this system."
            End If
            titleString = titleString & vbCrLf & VersionInfo.name & " requires 2007 (or newer) Office System Driver: Data Connectivity Components for Microsoft Office Open XML Formatted external data sources."
            titleString = titleString & " (i.e. Access2007 (or newer)  and  Excel2007 (or newer) ) as well as legacy documents formats"

            Dim errorForm As frmErrorDisplay
            ' The two trailing flags differ only by isAdmin; the dialog's OK result is what
            ' triggers the browser step below.
            If isAdmin Then
                errorForm = New frmErrorDisplay("", errorString, titleString, "", "", True, True)
            Else
                errorForm = New frmErrorDisplay("", errorString, titleString, "", "", False, False)
            End If

            If errorForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The download page opens only for an admin on a supported system; nothing is
                ' installed here and retVal stays False.
                If isAdmin And newerThanXPSP2 Then
                    Dim url As String = "http://www.labelvendor.example/labelsoftware/DependencyInstalls/ACE.aspx"
                    Browser.Open(url, "to access the 2007 Office System Driver: Data Connectivity Components Redirector to Microsoft's Download page.")
                    'you must really be an administrator to run it
                End If

            End If

            Return retVal
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same pattern as ACE_Validation_And_Install, but without the Windows version check and
    ''' without a result; when isValidMDACInstalled is already True nothing is shown.
    ''' </summary>
    Shared Sub MDAC_Validation_And_Install(ByVal isAdmin As Boolean)
        If Not isValidMDACInstalled() Then
            'need to prompt to install a supported version of MDAC

            Dim errorString As String = "Linking to external data is disabled.  A required component for " & VersionInfo.name & " was not found on this system.  " & VersionInfo.name & " requires MDAC 2.6 or later."
            If isAdmin Then
                errorString = errorString & vbCrLf & _
                "Click Continue to begin install of the latest MDAC version. (Internet Access Required)"
            Else
                errorString = errorString & vbCrLf & _
                "Please contact your system administrator."
            End If
            Dim titleString As String
            If MDACVersion() = "Not Installed" Then
                titleString = "Microsoft Data Access Components(MDAC) was not found on this system."
            Else
                titleString = "Microsoft Data Access Components(MDAC) version " & MDACVersion() & " was found on this system."
            End If
            titleString = titleString & vbCrLf & VersionInfo.name & " requires MDAC to link to external data sources ."
            titleString = titleString & "(i.e. Access, Excel, Text, CSV, SQL Servers, Oracle Databases)"
            Dim errorForm As frmErrorDisplay
            If isAdmin Then
                errorForm = New frmErrorDisplay("", errorString, titleString, "", "", True, True)
            Else
                errorForm = New frmErrorDisplay("", errorString, titleString, "", "", False, False)
            End If
            ' For admins an OK result opens the MDAC download redirect in the browser; non-admins
            ' only see the message.
            If errorForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If isAdmin Then
                    Dim url As String = "http://www.labelvendor.example/labelsoftware/DependencyInstalls/mdac.aspx"
                    Browser.Open(url, "to access MDAC Redirector to Microsoft's Download page.")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads ACEVersion and accepts a major part above NumberofProVersionExternalDataTypes (12), or
    ''' equal to it with any non-negative minor part. ACEVersion returns "12.0" when the key is
    ''' found, so 12 = 12 and 0 &gt;= 0 give True. "Not Installed" has no dot and gives False.
    ''' </summary>
    Shared Function isACEInstalled() As Boolean
        Try


            Dim tempACEVersion As String = ACEVersion()
            If InStr(tempACEVersion, ".") > 0 Then
                'seperate version number into components
                Dim versionNumbers() As String = Split(tempACEVersion, ".")
                ' Integer conversion of the split parts throws on non-numeric text. The Catch logs
                ' it and the function then ends without a Return, which yields False.
                Dim major As Integer = versionNumbers(0)
                Dim minor As Integer = versionNumbers(1)
                If major > NumberofProVersionExternalDataTypes Then
                    Return True
                Else
                    If major = NumberofProVersionExternalDataTypes Then
                        If minor >= 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If

                End If
            Else
                Return False
            End If
        Catch ex As Exception
            errorOut("LinkedData:isACEInstalled()", False, True, 0, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Accepts MDAC 2.60 or later by comparing the first two dot-separated parts as numbers.
    ''' "2.60.6026" gives major 2, minor 60, so True; "2.81.1117" gives 81 &gt;= 60, also True;
    ''' "1.5" gives False. A value without a dot, such as "0" or "Not Installed", is False.
    ''' </summary>
    Shared Function isValidMDACInstalled() As Boolean
        Try


            Dim tempMDACVersion As String = MDACVersion()
            If InStr(tempMDACVersion, ".") > 0 Then
                'seperate version number into components
                Dim versionNumbers() As String = Split(tempMDACVersion, ".")
                Dim major As Integer = versionNumbers(0)
                Dim minor As Integer = versionNumbers(1)
                If major > 2 Then
                    Return True
                Else
                    If major = 2 Then
                        If minor >= 60 Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If

                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ' After logging, the function falls off the end and returns the Boolean default,
            ' False.
            errorOut("LinkedData:isValidMDACInstalled()", False, True, 0, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Checks only the 12.0 ACE engine key, first in the native registry view and then under
    ''' Wow6432Node, where 32-bit components register on 64-bit Windows. When either key opens, the
    ''' result is the fixed text "12.0", not a version read from the registry.
    ''' </summary>
    Shared Function ACEVersion() As String
        Try


            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\Office\\12.0\\Access Connectivity Engine\\Engines\\ACE\\", False)
            If Not regKey Is Nothing Then
                ' The key is only tested for presence and closed at once; none of its values are
                ' read.
                ACEVersion = "12.0"
                regKey.Close()
            Else
                regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Wow6432Node\\Microsoft\\Office\\12.0\\Access Connectivity Engine\\Engines\\ACE\\", False)
                If Not regKey Is Nothing Then
                    ACEVersion = "12.0"
                    regKey.Close()
                Else
                    ACEVersion = "Not Installed"
                End If
            End If
        Catch ex As Exception
            ' Registry errors are logged without interrupting the caller and treated as "Not
            ' Installed".
            errorOut("Software\Microsoft\Office\12.0\Access Connectivity Engine\Engines\ACE\", False, False, 0, Nothing)
            ACEVersion = "Not Installed"
        End Try
    End Function
    ''' <summary>
    ''' Returns the FullInstallVer value of the DataAccess key as text. It returns "Not Installed"
    ''' when the key is absent, and "0" when the key exists but lacks that value, because GetValue
    ''' then returns its default 0.
    ''' </summary>
    Shared Function MDACVersion() As String
        ' loc records how far the registry access got: 1 before opening, 2 after opening, 3 after
        ' reading, 4 after closing. It is included in the logged error text.
        Dim loc As Integer = 1
        Try


            Dim regMDAC As Microsoft.Win32.RegistryKey
            regMDAC = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\DataAccess\\", False)
            loc = 2
            If Not regMDAC Is Nothing Then
                MDACVersion = regMDAC.GetValue("FullInstallVer", 0)
                loc = 3
                regMDAC.Close()
                loc = 4
            Else
                MDACVersion = "Not Installed"

            End If
        Catch ex As Exception
            errorOut("Software\\" & "icrosoft\DataAccess\ at loc:" & loc, False, False, 0, Nothing)
            MDACVersion = "Not Installed"
        End Try
    End Function


    ''' <summary>
    ''' The ID assigned by setOwner or read from a blueprint; broadcastChanges passes it to the
    ''' owner to say which table changed.
    ''' </summary>
    Public ReadOnly Property LinkedDataID() As String
        Get
            Return mtableID
        End Get
    End Property


#Region "Linked Data Set Code"

    Private mLinkedDataSet As LinkedDataSet
    ''' <summary>
    ''' Kept as text. setOwner stores a number converted to String, and the blueprint setter copies
    ''' the saved attribute unchanged.
    ''' </summary>
    Private mtableID As String = "1"
    ''' <summary>
    ''' Set to True only when the user picks Cancel after an aborted link in linkData, letting the
    ''' caller close its form.
    ''' </summary>
    Public ErrorLinkingExternalData_UserCanceledRequest_FormClose As Boolean = False

    ''' <summary>
    ''' Builds a display name. Example: file spec "C:\data\book.xls", table name "Sheet1$" and ID 2
    ''' give "book.xls (Sheet1$) - 2". With no file spec the table name is used, and with no data at
    ''' all the result is "Table - 2".
    ''' </summary>
    ReadOnly Property FriendlyName() As String
        Get
            ' Without data, only the ID is shown. Otherwise the text after the last separator of
            ' the file spec is used.
            If linkedDataTable Is Nothing Then
                Return "Table - " & mtableID
            End If
            Dim mfriendlyFileName As String = ExternalDataFileSpec
            If ExternalDataFileSpec <> "" Then
                ' Scans backward for the last directory separator and keeps the text after it;
                ' when there is none, the whole spec is kept.
                For i As Integer = Len(ExternalDataFileSpec) To 1 Step -1
                    If Mid(ExternalDataFileSpec, i, 1) = IO.Path.DirectorySeparatorChar Then
                        mfriendlyFileName = Right(ExternalDataFileSpec, Len(ExternalDataFileSpec) - i)
                        Exit For
                    End If
                Next
            End If


            ' The stored table name takes priority over linkedDataTable.TableName; the later
            ' branches cover a missing file name.
            If mfriendlyFileName <> "" And (ExternalDataTableName <> "" Or linkedDataTable.TableName <> "") Then
                If ExternalDataTableName = "" Then
                    Return mfriendlyFileName & " (" & linkedDataTable.TableName & ") - " & mtableID
                Else
                    Return mfriendlyFileName & " (" & ExternalDataTableName & ") - " & mtableID
                End If
            Else
                If mfriendlyFileName <> "" Then
                    Return mfriendlyFileName & " - " & mtableID
                Else
                    If ExternalDataTableName = "" Then
                        Return linkedDataTable.TableName & " -" & mtableID
                    Else
                        If linkedDataTable.TableName = "" Then
                            Return ExternalDataTableName & " - " & mtableID
                        Else
                            Return "Table - " & mtableID
                        End If
                    End If
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Stores the owner and picks an ID not used by any AllLinkedData entry, starting from Count +
    ''' 1. Entries are read from index 1.
    ''' </summary>
    WriteOnly Property setOwner() As LinkedDataSet
        Set(ByVal Value As LinkedDataSet)
            mLinkedDataSet = Value
            If Value Is Nothing Then
                mtableID = "1"
            Else
                Dim TempInt As Integer = Value.AllLinkedData.Count + 1
                ' Setting x to 0 on a clash restarts the scan at 1 after Next, so the new
                ' candidate is checked against every entry again. Example: entries with IDs "1"
                ' and "3" start the candidate at 3, which clashes, so it moves to 4 and then
                ' passes a full scan, giving "4".
                For x As Integer = 1 To Value.AllLinkedData.Count
                    If (CType(Value.AllLinkedData(x), LinkedData).LinkedDataID = CStr(TempInt)) Then
                        TempInt += 1
                        x = 0
                    End If
                Next
                mtableID = TempInt
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Nothing owner gives ID "1"; broadcastChanges, and every path that calls it, needs a
    ''' non-Nothing owner.
    ''' </summary>
    Public Sub New(ByRef ownerLinkedDataSet As LinkedDataSet)
        setOwner = ownerLinkedDataSet
    End Sub
    ''' <summary>
    ''' True while a Fill rebuilds linkedDataTable in linkData or refresh, so readers can tell the
    ''' table is mid-update.
    ''' </summary>
    Private mUpdating As Boolean = False
    ReadOnly Property updating() As Boolean
        Get
            Return mUpdating
        End Get
    End Property

#End Region
#Region "External Data Connection code"
    'constants and enum
    Public Const midaDexDateFileType As String = "idf"
    ''' <summary>
    ''' These values are what DataTypeNameFromType and DataTypeFromName translate to and from the
    ''' names saved in blueprints. Access2007 and Excel2007 have no saved name of their own.
    ''' </summary>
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
    End Enum
    Public Const NumberofStandardVersionDataTypes As Integer = 8
    ''' <summary>
    ''' Used by isACEInstalled as the major-version threshold, 12.
    ''' </summary>
    Public Const NumberofProVersionExternalDataTypes As Integer = 12
    Private mExternalDataType As ExternalDataTypes
    ReadOnly Property ExternalDataType() As ExternalDataTypes
        Get
            Return mExternalDataType
        End Get
    End Property
    ReadOnly Property ExternalDataTypeName() As String
        Get
            Return DataTypeNameFromType(ExternalDataType)
        End Get
    End Property
    Private mExternalServerName As String
    ReadOnly Property ExternalServerName() As String
        Get
            Return mExternalServerName
        End Get
    End Property
    Private mExternalDataFileSpec As String
    ReadOnly Property ExternalDataFileSpec() As String
        Get
            Return mExternalDataFileSpec
        End Get
    End Property
    Private mExternalDataTableName As String
    ReadOnly Property ExternalDataTableName() As String
        Get
            Return mExternalDataTableName
        End Get
    End Property
    Private mExternalDataHasHeader As Boolean = True
    ReadOnly Property ExternalDataHasHeader() As Boolean
        Get
            Return mExternalDataHasHeader
        End Get
    End Property

    ''' <summary>
    ''' Reports 1000 rows when nothing is linked, otherwise the row count of the linked table.
    ''' </summary>
    ReadOnly Property numberofRows() As Integer
        Get
            If linkedDataTable Is Nothing Then
                Return 1000
            Else
                Return linkedDataTable.Rows.Count
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gives the names written to the ExternalDataType attribute. None, Access2007 and Excel2007
    ''' fall to Case Else and yield an empty string, which the blueprint setter treats as no link at
    ''' all.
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
    ''' Inverse of DataTypeNameFromType. It also accepts "Access2007", "Excel2007" and an alternate
    ''' data-file name, each mapped to its base type. Unknown names return value, which is never
    ''' assigned and so is None (0).
    ''' </summary>
    Public Shared Function DataTypeFromName(ByVal edt As String) As ExternalDataTypes
        Dim value As ExternalDataTypes

        Select Case edt
            Case "Access"
                Return ExternalDataTypes.Access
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
            Case Else
                Return value
        End Select
    End Function
    ''' <summary>
    ''' Makes linkedDataTable the embedded table. When none exists, it first creates an empty one
    ''' with three auto-named columns. The table replaces the first table of dataSetForEmeddedData,
    ''' whose XML the blueprint getter saves.
    ''' </summary>
    Public Sub makeInternalDataTable()
        If linkedDataTable Is Nothing Then
            linkedDataTable = New System.Data.DataTable("Embedded")
            linkedDataTable.Columns.Add()
            linkedDataTable.Columns.Add()
            linkedDataTable.Columns.Add()
            mExternalDataType = ExternalDataTypes.Embedded
            If dataSetForEmeddedData.Tables.Count > 0 Then dataSetForEmeddedData.Tables.RemoveAt(0)
            dataSetForEmeddedData.Tables.Add(linkedDataTable)
        Else
            mExternalDataType = ExternalDataTypes.Embedded
            If dataSetForEmeddedData.Tables.Count > 0 Then dataSetForEmeddedData.Tables.RemoveAt(0)
            dataSetForEmeddedData.Tables.Add(linkedDataTable)
        End If
    End Sub
    ''' <summary>
    ''' Forwards this table's ID to the owning LinkedDataSet, which must have been set through the
    ''' constructor.
    ''' </summary>
    Public Sub broadcastChanges()
        mLinkedDataSet.broadcastChanges(mtableID)
    End Sub
    ''' <summary>
    ''' Jet's text driver takes the folder as Data Source, and the file name is used as the table in
    ''' the SELECT. HDR says whether the first line holds column names, and FMT=Delimited selects
    ''' delimited parsing.
    ''' </summary>
    Public Function getConnectionTextCSV(ByVal textFilePath As String, ByVal hasHeader As Boolean) As genericConnection
        ' On any error while building the connection, the handler logs it and the function returns
        ' Nothing; every getConnection helper below uses the same pattern.
        On Error GoTo localError
        If hasHeader Then
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & textFilePath & ";Extended Properties=""text;HDR=YES;FMT=Delimited"""))
        Else
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & textFilePath & ";Extended Properties=""text;HDR=NO;FMT=Delimited"""))
        End If
localError:
        errorOut("LinkedData:getConnectionStringTextCSV", False, True, 0, Nothing)
    End Function
    Public Function getConnectionExcel(ByVal excelFileSpec As String, ByVal hasHeader As Boolean) As genericConnection
        On Error GoTo localError
        ' Files ending in "xlsx" (any case) go to the ACE provider. Others use Jet with Excel 8.0
        ' properties, where IMEX=1 asks the driver to read mixed-type columns as text.
        If excelFileSpec.EndsWith("xlsx", StringComparison.CurrentCultureIgnoreCase) Then
            Return getConnectionExcel2007(excelFileSpec, hasHeader)
        End If
        If hasHeader Then
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=""" & excelFileSpec & """;Extended Properties=""Excel 8.0;HDR=YES;IMEX=1"""))
        Else
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=""" & excelFileSpec & """;Extended Properties=""Excel 8.0;HDR=NO;IMEX=1"""))
        End If
localError:
        errorOut("LinkedData:getConnectionExcel", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' ODBC route through the Excel driver; linkExternalExcelFile uses it as its last fallback.
    ''' </summary>
    Public Function getConnectionExcelAlt(ByVal excelFileSpec As String, ByVal hasHeader As Boolean) As genericConnection
        On Error GoTo localError

        If hasHeader Then
            Return New genericConnection(New System.Data.Odbc.OdbcConnection("Driver={Microsoft Excel Driver (*.xls)};Dbq=" & excelFileSpec & ";HDR=YES"))
        Else
            Return New genericConnection(New System.Data.Odbc.OdbcConnection("Driver={Microsoft Excel Driver (*.xls)};Dbq=" & excelFileSpec & ";HDR=NO"))
        End If
localError:
        errorOut("LinkedData:getConnectionExcel", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' ACE provider with Excel 12.0 properties; linkExternalExcelFile tries it first whenever
    ''' isACEInstalled is True.
    ''' </summary>
    Public Function getConnectionExcel2007(ByVal excelFileSpec As String, ByVal hasHeader As Boolean) As genericConnection
        On Error GoTo localError
        If hasHeader Then
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=""" & excelFileSpec & """;Extended Properties=""Excel 12.0;HDR=YES"""))
        Else
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=""" & excelFileSpec & """;Extended Properties=""Excel 12.0;HDR=NO"""))
        End If
localError:
        errorOut("LinkedData:getConnectionExcel2007", False, True, 0, Nothing)
    End Function
    Public Function getConnectionAccess(ByVal accessFileSpec As String) As genericConnection
        On Error GoTo localError
        ' Files ending in "accdb" (any case) go to the ACE provider; others use Jet 4.0.
        If accessFileSpec.EndsWith("accdb", StringComparison.CurrentCultureIgnoreCase) Then
            Return getConnectionAccess2007(accessFileSpec)
        End If
        Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & accessFileSpec & ";"))
localError:
        errorOut("LinkedData:getConnectionAccess", False, True, 0, Nothing)
    End Function
    Public Function getConnectionAccess2007(ByVal accessFileSpec As String) As genericConnection
        On Error GoTo localError
        Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;" & "Data Source=" & accessFileSpec & ";"))
localError:
        errorOut("LinkedData:getConnectionAccess", False, True, 0, Nothing)
    End Function
    Public Function getConnectionSQLServer(ByVal ServerName As String, ByVal DataBaseName As String) As genericConnection
        On Error GoTo localError
        ' A comma in the server name means "server,port", so DBMSSOCN selects the TCP/IP network
        ' library. Both variants log in with Windows authentication (SSPI) and use DataBaseName as
        ' the initial catalog.
        If InStr(ServerName, ",") > 0 Then
            'there's a port specification
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=sqloledb;Data Source=" & ServerName & ";Network Library=DBMSSOCN;Initial Catalog=" & DataBaseName & ";Integrated Security=SSPI;"))
        Else
            Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=sqloledb;Data Source=" & ServerName & ";Initial Catalog=" & DataBaseName & ";Integrated Security=SSPI;"))
        End If
localError:
        errorOut("LinkedData:getConnectionSQLServer", False, True, 0, Nothing)
    End Function
    Public Function getConnectionOracle(ByVal ServerName As String) As genericConnection
        On Error GoTo localError
        ' OSAuthent=1 makes the Oracle provider use the Windows login rather than a user name and
        ' password.
        Return New genericConnection(New System.Data.OleDb.OleDbConnection("Provider=OraOLEDB.Oracle;Data Source=" & ServerName & ";OSAuthent=1;"))
localError:
        errorOut("LinkedData:getConnectionOracle", False, True, 0, Nothing)
    End Function
    Public Function getConnectionODBCDSN(ByVal DSNName As String) As genericConnection
        On Error GoTo localError
        Return New genericConnection(New System.Data.Odbc.OdbcConnection("DSN=" & DSNName))
localError:
        errorOut("LinkedData:getConnectionODBCDSN", False, True, 0, Nothing)
    End Function
    Public Function getConnectionODBCFileDSN(ByVal DSNFileSpec As String) As genericConnection
        On Error GoTo localError
        Return New genericConnection(New System.Data.Odbc.OdbcConnection("FILEDSN=" & DSNFileSpec))
localError:
        errorOut("LinkedData:getConnectionODBCFileDSN", False, True, 0, Nothing)
    End Function
    Public Function getConnectionODBCDataLinkFileDSN(ByVal DataLinkFileFileSpec As String) As genericConnection
        On Error GoTo localError
        Return New genericConnection(New System.Data.Odbc.OdbcConnection("File Name=" & DataLinkFileFileSpec))
localError:
        errorOut("LinkedData:getConnectionODBCDataLinkFileDSN", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' True only while linkExternalData shows its dialog; linkData then offers only OK in its error
    ''' boxes instead of Abort, Retry and Ignore.
    ''' </summary>
    Dim GUIMode As Boolean = False
    ''' <summary>
    ''' Shows frmLinkExternalSource, which receives this object and drives the link methods.
    ''' Afterwards it broadcasts once unless suppressBroadcastChanges is set.
    ''' </summary>
    Public Sub linkExternalData(Optional ByVal suppressBroadcastChanges As Boolean = False)
        On Error GoTo localError
        GUIMode = True
        Dim formtoLink As New frmLinkExternalSource(Me)
        formtoLink.ShowDialog()
        formtoLink.Dispose()
        If Not suppressBroadcastChanges Then broadcastChanges()
        GUIMode = False
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalData", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Clears every source field, the table and the stored adapter, so refresh no longer refills
    ''' anything; silent skips the broadcast.
    ''' </summary>
    Public Sub unLinkExternalData(Optional ByVal silent As Boolean = False)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.None
        mExternalServerName = ""
        mExternalDataFileSpec = ""
        mExternalDataTableName = ""
        mExternalDataHasHeader = False
        linkedDataTable = Nothing
        dr = Nothing
        If silent = False Then
            broadcastChanges()
        End If
        Exit Sub
localError:
        errorOut("LinkedData:unLinkExternalData", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Source fields are stored before connecting, so FriendlyName and saving see them even if
    ''' linking fails. With ACE present, the ACE provider is tried first and then Jet; without ACE
    ''' only Jet is tried. When that throws, an admin gets the ACE install prompt and is asked to
    ''' relink. These fallbacks only run when an exception leaves linkData, which handles its own
    ''' connect and read errors with message boxes.
    ''' </summary>
    Public Sub linkExternalAccessFile(ByVal fileSpec As String, ByVal tableName As String, ByVal embed As Boolean)
        mExternalDataType = ExternalDataTypes.Access
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = tableName
        mExternalServerName = ""
        mExternalDataHasHeader = False
        Try
            If isACEInstalled() Then
                Try
                    ' Closing brackets in the name are doubled so it stays a single bracketed
                    ' identifier; for example, "a]b" becomes "[a]]b]".
                    linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionAccess2007(fileSpec), embed)
                    Exit Sub
                Catch ex As Exception

                    Try
                        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionAccess(fileSpec), embed)
                    Catch ex2 As Exception
                        errorOut("LinkedData:linkExternalAccessFile", False, True, 0, Nothing)
                    End Try
                End Try
            Else

                Try

                    linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionAccess(fileSpec), embed)
                Catch ex As Exception
                    If MidaDexApp.isAdmin() Then
                        ACE_Validation_And_Install(True)
                        MsgBox("Please relink the Access database (or reopen label) after installation is complete")
                    Else
                        errorOut("LinkedData:linkExternalAccessFile", False, True, 0, Nothing)
                    End If
                End Try
            End If
        Catch ex2 As Exception
            errorOut("LinkedData:linkExternalAccessFile", False, True, 0, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Direct ACE route with no fallback; the type is still stored as Access, not Access2007.
    ''' </summary>
    Public Sub linkExternalAccess2007File(ByVal fileSpec As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.Access
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = tableName
        mExternalServerName = ""
        mExternalDataHasHeader = False
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionAccess2007(fileSpec), embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalAccess2007File", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' For SQL Server the database name is kept in mExternalDataFileSpec, and the blueprint setter
    ''' passes it back as DataBaseName.
    ''' </summary>
    Public Sub linkExternalSQLServerFile(ByVal ServerName As String, ByVal DataBaseName As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.SQLServer
        mExternalServerName = ServerName
        mExternalDataFileSpec = DataBaseName
        mExternalDataTableName = tableName
        mExternalDataHasHeader = False
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionSQLServer(ServerName, DataBaseName), embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalSQLServerFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' No file spec applies here; the server name alone identifies the source on reload.
    ''' </summary>
    Public Sub linkExternalOracle(ByVal ServerName As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.Oracle
        mExternalServerName = ServerName
        mExternalDataFileSpec = ""
        mExternalDataTableName = tableName
        mExternalDataHasHeader = False
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionOracle(ServerName), embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalOracle", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The DSN name is stored in the file spec field, so a saved blueprint can reconnect with it.
    ''' </summary>
    Public Sub linkExternalODBC_DSN(ByVal DSNName As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.ODBC_DSN
        mExternalServerName = ""
        mExternalDataFileSpec = DSNName
        mExternalDataTableName = tableName
        mExternalDataHasHeader = False
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionODBCDSN(DSNName), embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalODBC_DSN", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The .dsn file path goes into the file spec field, which lets the blueprint getter also
    ''' compute a relative path for it.
    ''' </summary>
    Public Sub linkExternalODBC_FileDSN(ByVal DSNFileSpec As String, ByVal tableName As String, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.ODBC_FileDSN
        mExternalServerName = ""
        mExternalDataFileSpec = DSNFileSpec
        mExternalDataTableName = tableName
        mExternalDataHasHeader = False
        linkData("Select * From [" & Replace(tableName, "]", "]]") & "]", getConnectionODBCFileDSN(DSNFileSpec), embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalODBC_FileDSN", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Tries up to three drivers in turn. With ACE present the order is ACE, Jet, then ODBC;
    ''' without it, Jet then ODBC. When both fail without ACE, admins get the install prompt.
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
                    linkData("Select * From [" & Replace(sheetName, "]", "]]") & "]", getConnectionExcel2007(fileSpec, hasHeader), embed)
                    Exit Sub
                Catch ex As Exception
                    Try

                        linkData("Select * From [" & Replace(sheetName, "]", "]]") & "]", getConnectionExcel(fileSpec, hasHeader), embed)
                    Catch ex2 As Exception
                        Try
                            linkData("Select * From [" & Replace(sheetName, "]", "]]") & "]", getConnectionExcelAlt(fileSpec, hasHeader), embed)
                        Catch ex3 As Exception
                            errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
                        End Try
                    End Try
                End Try
            Else
                Try
                    linkData("Select * From [" & Replace(sheetName, "]", "]]") & "]", getConnectionExcel(fileSpec, hasHeader), embed)
                Catch ex As Exception
                    Try
                        linkData("Select * From [" & Replace(sheetName, "]", "]]") & "]", getConnectionExcelAlt(fileSpec, hasHeader), embed)
                    Catch ex2 As Exception
                        If MidaDexApp.isAdmin() Then
                            ACE_Validation_And_Install(True)
                            MsgBox("Please relink the Excel workbook (or reopen label) after installation is complete")
                        Else
                            errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
                        End If
                    End Try
                End Try
            End If
            Exit Sub
        Catch ex4 As Exception
            errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Direct ACE route without fallbacks; the stored type is Excel.
    ''' </summary>
    Public Sub linkExternalExcel2007File(ByVal fileSpec As String, ByVal sheetName As String, ByVal hasHeader As Boolean, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.Excel
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = sheetName
        mExternalDataHasHeader = hasHeader
        mExternalServerName = ""
        linkData("Select * From [" & Replace(sheetName, "]", "]]") & "]", getConnectionExcel2007(fileSpec, hasHeader), embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Passes a Nothing connection, so linkData loads fileSpec as an XML file through
    ''' DataSet.ReadXml. The table name is fixed as "Table1" and the header flag is left as it was.
    ''' </summary>
    Public Sub linkExternalMidaDexDataFile(ByVal fileSpec As String, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.MidaDexDataFile
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = "Table1"
        mExternalServerName = ""
        linkData(fileSpec, Nothing, embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalExcelFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Splits the path at its last backslash. For "C:\data\list.csv" (16 characters) the loop stops
    ''' at i = 8, so "C:\data\" becomes the Data Source and the query reads "[list.csv]". With no
    ''' backslash the loop ends at i = 0, giving an empty folder and the whole spec as the table.
    ''' </summary>
    Public Sub linkExternalCSVTextFile(ByVal fileSpec As String, ByVal hasHeader As Boolean, ByVal embed As Boolean)
        On Error GoTo localError
        mExternalDataType = ExternalDataTypes.Text
        mExternalDataFileSpec = fileSpec
        mExternalDataTableName = ""
        mExternalServerName = ""
        mExternalDataHasHeader = hasHeader
        Dim i As Integer
        For i = Len(fileSpec) - 1 To 1 Step -1
            If Mid(fileSpec, i, 1) = "\" Then Exit For
        Next
        linkData("Select * From [" & Replace(Right(fileSpec, Len(fileSpec) - i), "]", "]]") & "]", getConnectionTextCSV(Left(fileSpec, i), hasHeader), embed)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalCSVTextFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Used by the blueprint setter for embedded data. It parses the saved XML fragment into
    ''' dataSetForEmeddedData and links its first table without an adapter, so a later refresh only
    ''' broadcasts.
    ''' </summary>
    Private Sub linkExternalData(ByVal xmlString As String)
        On Error GoTo localError
        ' The fragment constructor lets ReadXml accept an element string rather than a complete
        ' document.
        Dim fragmentReader As New System.Xml.XmlTextReader(xmlString, System.Xml.XmlNodeType.Element, Nothing)
        dataSetForEmeddedData.ReadXml(fragmentReader)
        If dataSetForEmeddedData.Tables.Count > 0 Then linkedDataTable = dataSetForEmeddedData.Tables(0)
        Exit Sub
localError:
        errorOut("LinkedData:linkExternalData", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Clears the current table and re-runs the stored adapter into it. When no adapter exists
    ''' (embedded, XML-file or unlinked data), it only broadcasts.
    ''' </summary>
    Public Sub refresh(Optional ByVal supressBroadcastChangesEvent As Boolean = False)
        If Not dr Is Nothing Then
            mUpdating = True
            linkedDataTable.Clear()
            Try
                dr.Fill(linkedDataTable)
            Catch ex As System.ArgumentException
                'an object was deleted by a user, remove the table and replace with a fresh one
                linkedDataTable.Dispose()
                ' The replacement is a new object, so code still holding the old linkedDataTable
                ' reference does not see the refilled rows.
                linkedDataTable = Nothing
                linkedDataTable = New DataTable
                dr.Fill(linkedDataTable)
            End Try
            mUpdating = False
        End If
        If supressBroadcastChangesEvent = False Then broadcastChanges()
    End Sub
    ''' <summary>
    ''' Central loader with two retry loops: one opens the connection, the other fills the table.
    ''' Each failure shows a message box. In GUIMode only OK is offered, which abandons the attempt;
    ''' otherwise Abort jumps to HaltSearch, Retry repeats the loop and Ignore abandons it.
    ''' </summary>
    Private Sub linkData(ByVal sqlSelection As String, ByRef myConnection As genericConnection, ByVal embed As Boolean)
        'this function actually opens and reads from the external data source
        Do
            Try
                ' A Nothing connection means sqlSelection holds an XML file path. The dataset's
                ' last table is replaced by the file's contents, and the method returns without
                ' creating an adapter or broadcasting.
                If myConnection Is Nothing Then
                    If dataSetForEmeddedData.Tables.Count > 0 Then dataSetForEmeddedData.Tables.RemoveAt(dataSetForEmeddedData.Tables.Count - 1)
                    dataSetForEmeddedData.ReadXml(sqlSelection)
                    linkedDataTable = dataSetForEmeddedData.Tables(dataSetForEmeddedData.Tables.Count - 1)
                    ' When embedding, the file spec changes to "Embedded" and the data type
                    ' becomes Embedded.
                    If embed Then
                        mExternalDataType = ExternalDataTypes.Embedded
                        mExternalDataFileSpec = "Embedded"
                    End If
                    Exit Sub
                Else
                    ' Opening here, before the adapter is built, lets the messages tell connection
                    ' errors apart from read errors.
                    myConnection.Open()
                End If
                Exit Do
            Catch ex As Exception
                Dim value As MsgBoxResult
                Dim msgStyle As MsgBoxStyle
                If GUIMode Then
                    msgStyle = MsgBoxStyle.Critical
                Else
                    msgStyle = MsgBoxStyle.AbortRetryIgnore
                End If
                value = MsgBox("Unable to connect to external data source:" & vbCr & ex.Message, msgStyle, "Linked Data Source Error")
                Select Case value
                    Case MsgBoxResult.Abort
                        GoTo HaltSearch
                    Case MsgBoxResult.Retry
                        'do main loop again
                    Case MsgBoxResult.Ok, MsgBoxResult.Ignore
                        ' An abandoned open closes the connection, disposes the current table and
                        ' returns without broadcasting; the source fields set by the caller stay
                        ' as they are.
                        If Not (myConnection Is Nothing) Then myConnection.Close()
                        If Not (linkedDataTable Is Nothing) Then linkedDataTable.Dispose()
                        Exit Sub
                    Case Else
                        Exit Do
                End Select
            End Try
        Loop

        Do
            Try
                If dr Is Nothing Then
                    dr = Nothing
                End If
                ' The adapter is kept in dr so refresh can re-run the same SELECT later.
                dr = New genericDataAdapter(sqlSelection, myConnection)

                mUpdating = True
                ' A fresh DataTable is always filled, so columns from a previous source never mix
                ' with the new ones.
                If linkedDataTable Is Nothing Then
                    linkedDataTable = New DataTable
                Else
                    linkedDataTable.Dispose()
                    linkedDataTable = New DataTable
                End If
                dr.Fill(linkedDataTable)
                mUpdating = False
                Exit Do
            Catch ex As Exception

                Dim value As MsgBoxResult
                Dim msgStyle As MsgBoxStyle
                If GUIMode Then
                    msgStyle = MsgBoxStyle.Critical
                Else
                    msgStyle = MsgBoxStyle.AbortRetryIgnore
                End If
                value = MsgBox("Unable to read from external data source:" & vbCr & ex.Message, msgStyle, "Linked Data Source Error")
                Select Case value
                    Case MsgBoxResult.Abort
                        GoTo HaltSearch
                    Case MsgBoxResult.Retry
                        'do main loop again
                    Case MsgBoxResult.Ok, MsgBoxResult.Ignore
                        ' An abandoned read clears the whole link through unLinkExternalData,
                        ' which also broadcasts.
                        If Not (myConnection Is Nothing) Then myConnection.Close()
                        unLinkExternalData()
                        Exit Sub
                    Case Else
                        Exit Do
                End Select
            End Try
        Loop
        ' Reached only after a successful fill. With embed set, the new table replaces the last
        ' one in dataSetForEmeddedData and the type becomes Embedded, so the rows are saved inside
        ' the blueprint rather than re-read from the source.
        myConnection.Close()
        If embed Then
            mExternalDataType = ExternalDataTypes.Embedded
            If dataSetForEmeddedData.Tables.Count > 0 Then dataSetForEmeddedData.Tables.RemoveAt(dataSetForEmeddedData.Tables.Count - 1)
            dataSetForEmeddedData.Tables.Add(linkedDataTable)
        End If
        broadcastChanges()
        Exit Sub
' After Abort the user chooses. Cancel sets the form-close flag. Yes reopens the link dialog,
' which broadcasts on its own, so this path returns at once. No explains that linked objects fall
' back to their standard values.
HaltSearch:
        If Not (myConnection Is Nothing) Then myConnection.Close()
        If Not (linkedDataTable Is Nothing) Then linkedDataTable.Dispose()
        Select Case MsgBox("Would you like to link another data source to this project?", MsgBoxStyle.YesNoCancel)
            Case MsgBoxResult.Cancel
                ErrorLinkingExternalData_UserCanceledRequest_FormClose = True
                broadcastChanges()
            Case MsgBoxResult.Yes
                'By calling linkExternalData() again, it will raise a second window form
                'Since, by creating a linkedData, we created an event that calls it's LinkedDataChanged(),
                'we can just let it call itself over and over and not worry about it calling it's self.
                linkExternalData(False)
                Exit Sub
            Case MsgBoxResult.No
                MsgBox("The label is not linked to any data source, all linked objects are defaulting to their 'Standard Value'.", MsgBoxStyle.Information)
                broadcastChanges()
        End Select
        Exit Sub

    End Sub
#End Region
#Region "IBluePrint"
    ''' <summary>
    ''' Element name written by the getter; the setter requires it, comparing without regard to
    ''' case.
    ''' </summary>
    Private Const mNodeName As String = "LinkedData"
    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Loads a saved link in three steps: it reads the attributes into the fields, resolves
    ''' ExternalDataFileSpecRelative, then replays the link method for the stored type with embed
    ''' False. Because resolution and replay run after the attribute loop, attribute order in the
    ''' XML does not matter.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo localError
            Dim i As Integer
            Dim dataTypeName As String = ""
            Dim ExternalDataFileSpecRelative As String = ""
            Dim tempDirectory As String
            Dim res As Integer
            With Value
                ' A node with any other name only triggers a message; dataTypeName stays empty and
                ' nothing is linked.
                If UCase(.Name) = UCase(NodeName) Then
                    For i = 0 To .Attributes.Count - 1
                        Select Case UCase(.Attributes(i).Name)
                            Case UCase("ExternalDataType")
                                dataTypeName = Trim(.Attributes(i).Value)
                            Case UCase("ExternalServerName")
                                mExternalServerName = .Attributes(i).Value
                            Case UCase("ExternalDataFileSpec")
                                mExternalDataFileSpec = .Attributes(i).Value
                            Case UCase("ExternalDataFileSpecRelative")
                                If .Attributes(i).Value = "" Then
                                    ExternalDataFileSpecRelative = ""
                                Else
                                    If InStr(Value.BaseURI, "file:///") > 0 Then
                                        tempDirectory = Value.BaseURI.Replace("file:///", "")
                                    Else
                                        tempDirectory = Value.BaseURI.Replace("file:", "")
                                    End If
                                    For res = Len(tempDirectory) - 1 To 1 Step -1
                                        If Mid(tempDirectory, res, 1) = "/" Then Exit For
                                    Next
                                    If res > -1 Then
                                        tempDirectory = Left(tempDirectory, res)
                                        tempDirectory = tempDirectory.Replace("/", "\")
                                    End If
                                    ExternalDataFileSpecRelative = tempDirectory + .Attributes(i).Value
                                End If
                            Case UCase("ExternalDataTableName")
                                mExternalDataTableName = .Attributes(i).Value
                            Case UCase("ExternalDataHasHeader")
                                ' The saved text "True" or "False" is turned into a Boolean by
                                ' implicit conversion.
                                mExternalDataHasHeader = .Attributes(i).Value
                            Case UCase("LinkedDataID")
                                ' The saved ID overwrites the one setOwner picked, so reloaded
                                ' tables keep their original IDs.
                                mtableID = .Attributes(i).Value
                            Case Else
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(i).Name)
                        End Select
                    Next
                Else
                    MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If
            End With
            ' The resolved relative path replaces the stored absolute one only when a file exists
            ' there, so a label moved together with its data still finds it.
            If ExternalDataFileSpecRelative <> "" Then
                If System.IO.File.Exists(ExternalDataFileSpecRelative) Then
                    If StrComp(mExternalDataFileSpec, ExternalDataFileSpecRelative, CompareMethod.Text) <> 0 Then
                        mExternalDataFileSpec = ExternalDataFileSpecRelative
                    End If
                End If
            End If
            If dataTypeName <> "" Then
                ' An unrecognized name becomes None and lands in Case Else. The Embedded case
                ' reads the first child element, which the getter fills from
                ' dataSetForEmeddedData.GetXml.
                mExternalDataType = DataTypeFromName(dataTypeName)
                'load legacy content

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
                    Case Else
                        MsgBox("Error: unable to load external data of type " & mExternalDataType, MsgBoxStyle.Critical, "Error: Bad External Source Type")
                        linkedDataTable = Nothing
                End Select
            End If
            Exit Property
localError:
            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Saves the link as a LinkedData element, appends it to parentNode and returns it; on error it
    ''' logs and returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.blueprint
        Get
            On Error GoTo localError
            Dim NewDefinedDataNode As XmlNode
            Dim doc As XmlDocument = parentNode.OwnerDocument
            Dim XMLattribute As XmlAttribute
            NewDefinedDataNode = doc.CreateNode(XmlNodeType.Element, mNodeName, "")
            XMLattribute = doc.CreateAttribute("ExternalDataType")
            XMLattribute.Value = ExternalDataTypeName
            NewDefinedDataNode.Attributes.Append(XMLattribute)
            XMLattribute = doc.CreateAttribute("ExternalDataFileSpec")
            XMLattribute.Value = mExternalDataFileSpec
            NewDefinedDataNode.Attributes.Append(XMLattribute)
            XMLattribute = doc.CreateAttribute("ExternalDataFileSpecRelative")


            Dim tempString As String = ""
            'If saveLocation And mExternalDataFileSpec are both ExternalDataFileSpecRelative = vbnullstring 
            ' otherwise ..\ for each .. in saveLocation
            ' and the rest of mExternalDataFileSpec should can be appended

            If System.IO.File.Exists(mExternalDataFileSpec) Then
                ' Both paths are split at backslashes and compared folder by folder, ignoring
                ' case. Example: saving to "C:\labels\a.lbl" with data at
                ' "C:\labels\data\book.xls" matches "C:" and "labels", adds "data", and yields
                ' "data\book.xls".
                Dim saveLocationSplit As String() = Split(saveLocation, "\")
                Dim mExternalDataFileSpecSplit As String() = Split(mExternalDataFileSpec, "\")
                Dim equivilents As Boolean = True
                ' This branch handles a data path deeper than the save path. The other branch
                ' handles equal or shallower depth and adds "..\" for each save folder beyond the
                ' data path's folders.
                If UBound(saveLocationSplit) < UBound(mExternalDataFileSpecSplit) Then
                    For index As Integer = 0 To UBound(mExternalDataFileSpecSplit) - 1
                        If index <= UBound(saveLocationSplit) - 1 Then
                            ' Once one folder differs, equivilents stays False and every later
                            ' data folder is added with a "..\" prefix.
                            If StrComp(saveLocationSplit(index), mExternalDataFileSpecSplit(index), CompareMethod.Text) <> 0 Then equivilents = False
                            If Not equivilents Then
                                If tempString <> "" Then
                                    tempString = "..\" & tempString & "\" & mExternalDataFileSpecSplit(index)
                                Else
                                    tempString = "..\" & mExternalDataFileSpecSplit(index)
                                End If
                            End If
                        Else
                            If tempString <> "" Then
                                tempString = tempString & "\" & mExternalDataFileSpecSplit(index)
                            Else
                                tempString = mExternalDataFileSpecSplit(index)
                            End If
                        End If
                    Next
                Else
                    For index As Integer = 0 To UBound(saveLocationSplit) - 1
                        If index <= UBound(mExternalDataFileSpecSplit) - 1 Then
                            ' Example: "C:\labels\a.lbl" against "C:\other\book.xls" matches "C:",
                            ' then differs at "labels", giving "..\other", and finally
                            ' "..\other\book.xls".
                            If StrComp(saveLocationSplit(index), mExternalDataFileSpecSplit(index), CompareMethod.Text) <> 0 Then equivilents = False
                            If Not equivilents Then
                                If tempString <> "" Then
                                    tempString = "..\" & tempString & "\" & mExternalDataFileSpecSplit(index)
                                Else
                                    tempString = "..\" & mExternalDataFileSpecSplit(index)
                                End If
                            End If
                        Else
                            If tempString <> "" Then
                                tempString = "..\" & tempString
                            Else
                                tempString = "..\"
                            End If
                        End If
                    Next
                End If
                ' The data file's own name is appended last. When all folders match it is saved
                ' alone, for example "book.xls" for data beside the label.
                If tempString <> "" Then
                    tempString = tempString & "\" & mExternalDataFileSpecSplit(UBound(mExternalDataFileSpecSplit))
                Else
                    tempString = mExternalDataFileSpecSplit(UBound(mExternalDataFileSpecSplit))
                End If
            Else
                ' When no file exists at the spec, as with server and DSN sources, the spec is
                ' written unchanged.
                tempString = mExternalDataFileSpec
            End If

            XMLattribute.Value = tempString
            NewDefinedDataNode.Attributes.Append(XMLattribute)
            XMLattribute = doc.CreateAttribute("ExternalServerName")
            XMLattribute.Value = mExternalServerName
            NewDefinedDataNode.Attributes.Append(XMLattribute)
            XMLattribute = doc.CreateAttribute("ExternalDataTableName")
            XMLattribute.Value = mExternalDataTableName
            NewDefinedDataNode.Attributes.Append(XMLattribute)
            XMLattribute = doc.CreateAttribute("ExternalDataHasHeader")
            ' The Boolean is stored as text, which the setter converts back.
            XMLattribute.Value = mExternalDataHasHeader
            NewDefinedDataNode.Attributes.Append(XMLattribute)
            XMLattribute = doc.CreateAttribute("LinkedDataID")
            XMLattribute.Value = mtableID
            NewDefinedDataNode.Attributes.Append(XMLattribute)

            ' Only embedded links carry their rows: the dataset's XML becomes the element's
            ' content and is read back through its first child.
            If mExternalDataType = ExternalDataTypes.Embedded Then
                NewDefinedDataNode.InnerXml = dataSetForEmeddedData.GetXml
            End If
            doc = Nothing

            parentNode.AppendChild(NewDefinedDataNode)
            bluePrint = NewDefinedDataNode
            Exit Property
localError:
            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Holds the embedded table. linkData and makeInternalDataTable place linkedDataTable here for
    ''' embedded links, and the getter saves its XML.
    ''' </summary>
    Private dataSetForEmeddedData As New DataSet("ExternalData")
    ''' <summary>
    ''' The table the rest of the program reads; Nothing means no data is linked.
    ''' </summary>
    Public linkedDataTable As DataTable
    ''' <summary>
    ''' Adapter from the last successful adapter-based link, reused by refresh. It is Nothing for
    ''' embedded, XML-file and unlinked states.
    ''' </summary>
    Private dr As genericDataAdapter
    ''' <summary>
    ''' Wraps either an OLE DB or an ODBC data adapter behind a single Fill call. The kind is picked
    ''' once, at construction, from the connection's isOLE flag.
    ''' </summary>
    Class genericDataAdapter
        Private oleDa As System.Data.OleDb.OleDbDataAdapter
        Private odbcDa As System.Data.Odbc.OdbcDataAdapter
        Private conn As genericConnection
        Private msqlSelection As String = ""
        Private isOLE As Boolean

        Public ReadOnly Property connection() As genericConnection
            Get
                Return conn
            End Get
        End Property
        Public ReadOnly Property sqlSection() As String
            Get
                Return msqlSelection
            End Get
        End Property
        Public Sub New(ByVal mysqlSelection As String, ByRef myconn As genericConnection)
            conn = myconn
            isOLE = myconn.isOLE
            msqlSelection = mysqlSelection
            If isOLE Then
                oleDa = New OleDb.OleDbDataAdapter(mysqlSelection, myconn.oleConn)
            Else
                odbcDa = New Odbc.OdbcDataAdapter(mysqlSelection, myconn.odbcConn)
            End If
        End Sub
        ''' <summary>
        ''' Returns the number of rows the underlying adapter added.
        ''' </summary>
        Public Function Fill(ByRef dt As DataTable) As Integer
            If isOLE Then
                Return oleDa.Fill(dt)
            Else
                Return odbcDa.Fill(dt)
            End If
        End Function
    End Class
    ''' <summary>
    ''' Each constructor sets one of the two connection fields and isOLE to match; every method
    ''' routes to that connection by isOLE.
    ''' </summary>
    Class genericConnection
        Public oleConn As System.Data.OleDb.OleDbConnection
        Public odbcConn As System.Data.Odbc.OdbcConnection
        Public isOLE As Boolean
        Public Sub New(ByVal myConn As System.Data.OleDb.OleDbConnection)
            isOLE = True
            oleConn = myConn
        End Sub
        Public Sub New(ByVal myConn As System.Data.Odbc.OdbcConnection)
            isOLE = False
            odbcConn = myConn
        End Sub
        Public Function ConnectionString() As String
            If isOLE Then
                Return oleConn.ConnectionString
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
        ''' Disposes whichever connection objects are set, regardless of isOLE.
        ''' </summary>
        Public Sub Dispose()
            If Not oleConn Is Nothing Then oleConn.Dispose()
            If Not odbcConn Is Nothing Then odbcConn.Dispose()
        End Sub
        ''' <summary>
        ''' Lists tables. The OLE DB restriction array filters the fourth restriction, table type,
        ''' to "Table"; the ODBC branch returns the driver's full Tables schema.
        ''' </summary>
        Public Function GetDBSchemaTable() As System.Data.DataTable
            If isOLE Then
                Return oleConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "Table"})
            Else
                Return odbcConn.GetSchema("Tables")
            End If
        End Function
        ''' <summary>
        ''' OLE DB only: collects the first column of each catalog row. An empty result gives an
        ''' empty array, and the ODBC branch returns Nothing.
        ''' </summary>
        Public Function AllDatabaseNames() As String()
            If isOLE Then
                Dim dbTable As System.Data.DataTable = oleConn.GetOleDbSchemaTable(OleDbSchemaGuid.Catalogs, New Object() {Nothing})
                Dim dbNames(dbTable.Rows.Count - 1) As String
                Dim i As Integer = 0
                For Each drTemp As DataRow In dbTable.Rows
                    dbNames(i) = drTemp.Item(0).ToString
                    i += 1
                Next
                Return dbNames
            Else
                Return Nothing
            End If
        End Function
    End Class
#End Region
End Class
