Imports DataTypes = MidaDex.LinkedData.ExternalDataTypes

''' <summary>
''' Picks the kind of external source and its file, server or DSN, then links it through the
''' LinkedData's own linkExternal* methods. A link counts only when a table came back; Cancel
''' leaves the LinkedData without a table and sets ErrorLinkingExternalData_UserCanceledRequest_FormClose.
''' </summary>
Public Class frmLinkExternalSource
    Inherits System.Windows.Forms.Form

    Private mLinkedData As LinkedData

    Public Sub New(ByVal ld As LinkedData)
        MyBase.New()
        InitializeComponent()
        mLinkedData = ld
        ' The list runs from Access (2) to the last external type; None and Embedded are not
        ' sources to link. The list index is therefore the type less Access.
        For t As Integer = DataTypes.Access To LinkedData.NumberofProVersionExternalDataTypes
            Dim typeName As String = LinkedData.DataTypeNameFromType(CType(t, DataTypes))
            If typeName = "" Then typeName = Replace([Enum].GetName(GetType(DataTypes), t), "2007", " 2007")
            cmbDataType.Items.Add(typeName)
        Next
        ' A LinkedData that was linked before (relinking after a failed load) starts from its
        ' stored settings.
        If ld.ExternalDataType >= DataTypes.Access Then
            cmbDataType.SelectedIndex = ld.ExternalDataType - DataTypes.Access
            txServer.Text = ld.ExternalServerName
            cmbFileSpec.Text = ld.ExternalDataFileSpec
            cmbTable.Text = ld.ExternalDataTableName
        Else
            cmbDataType.SelectedIndex = 0
        End If
        chHasHeader.Checked = ld.ExternalDataHasHeader
    End Sub

    Private ReadOnly Property selectedType() As DataTypes
        Get
            Return CType(cmbDataType.SelectedIndex + DataTypes.Access, DataTypes)
        End Get
    End Property

    ''' <summary>
    ''' Enables only the fields the chosen type's link method takes. SQL Server keeps its
    ''' database name in the file field, and an ODBC DSN its DSN name.
    ''' </summary>
    Private Sub cmbDataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataType.SelectedIndexChanged
        On Error GoTo errorHandler
        Dim t As DataTypes = selectedType
        Dim usesServer As Boolean = (t = DataTypes.SQLServer Or t = DataTypes.Oracle)
        Dim usesTable As Boolean = Not (t = DataTypes.CSV Or t = DataTypes.Text Or t = DataTypes.MidaDexDataFile)
        lblServer.Enabled = usesServer
        txServer.Enabled = usesServer
        lblFileSpec.Enabled = (t <> DataTypes.Oracle)
        cmbFileSpec.Enabled = (t <> DataTypes.Oracle)
        butBrowse.Enabled = Not (usesServer Or t = DataTypes.ODBC_DSN)
        Select Case t
            Case DataTypes.SQLServer
                lblFileSpec.Text = "Database:"
            Case DataTypes.ODBC_DSN
                lblFileSpec.Text = "DSN name:"
            Case Else
                lblFileSpec.Text = "File:"
        End Select
        lblTable.Enabled = usesTable
        cmbTable.Enabled = usesTable
        chHasHeader.Enabled = (t = DataTypes.Excel Or t = DataTypes.Excel2007 Or t = DataTypes.CSV Or t = DataTypes.Text)
        ' Lists read from another kind of source no longer apply.
        cmbFileSpec.Items.Clear()
        cmbTable.Items.Clear()
        Exit Sub
errorHandler:
        Debugger.errorOut("frmLinkExternalSource:cmbDataType_SelectedIndexChanged", False, True, 0, Nothing)
    End Sub

    Private Sub butBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBrowse.Click
        On Error GoTo errorHandler
        Select Case selectedType
            Case DataTypes.Access
                OpenFileDialog1.Filter = "Access Database(*.mdb;*.accdb)|*.mdb;*.accdb"
            Case DataTypes.Access2007
                OpenFileDialog1.Filter = "Access 2007 Database(*.accdb)|*.accdb"
            Case DataTypes.Excel
                OpenFileDialog1.Filter = "Excel Workbook(*.xls;*.xlsx)|*.xls;*.xlsx"
            Case DataTypes.Excel2007
                OpenFileDialog1.Filter = "Excel 2007 Workbook(*.xlsx)|*.xlsx"
            Case DataTypes.CSV
                OpenFileDialog1.Filter = "CSV File(*.csv)|*.csv"
            Case DataTypes.Text
                OpenFileDialog1.Filter = "Text File(*.txt)|*.txt"
            Case DataTypes.MidaDexDataFile
                OpenFileDialog1.Filter = "MidaDexDataFile(*." & LinkedData.midaDexDateFileType & ")|*." & LinkedData.midaDexDateFileType
            Case DataTypes.ODBC_FileDSN
                OpenFileDialog1.Filter = "ODBC File DSN(*.dsn)|*.dsn"
        End Select
        OpenFileDialog1.Filter = OpenFileDialog1.Filter & "|All Files(*.*)|*.*"
        OpenFileDialog1.FileName = cmbFileSpec.Text
        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            cmbFileSpec.Text = OpenFileDialog1.FileName
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmLinkExternalSource:butBrowse_Click", False, True, 0, Nothing)
    End Sub

    Private Sub cmbFileSpec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFileSpec.TextChanged
        ' Another file, database or DSN has other tables.
        cmbTable.Items.Clear()
    End Sub

    Private Sub txServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txServer.TextChanged
        ' Another server has other databases and tables.
        cmbFileSpec.Items.Clear()
        cmbTable.Items.Clear()
    End Sub

    ''' <summary>
    ''' Builds the connection the chosen type's link method would use, through the LinkedData's
    ''' getConnection* functions. Types read without a connection give Nothing.
    ''' </summary>
    Private Function sourceConnection(ByVal databaseName As String) As LinkedData.genericConnection
        Select Case selectedType
            Case DataTypes.Access
                Return mLinkedData.getConnectionAccess(cmbFileSpec.Text)
            Case DataTypes.Access2007
                Return mLinkedData.getConnectionAccess2007(cmbFileSpec.Text)
            Case DataTypes.Excel
                Return mLinkedData.getConnectionExcel(cmbFileSpec.Text, chHasHeader.Checked)
            Case DataTypes.Excel2007
                Return mLinkedData.getConnectionExcel2007(cmbFileSpec.Text, chHasHeader.Checked)
            Case DataTypes.SQLServer
                Return mLinkedData.getConnectionSQLServer(txServer.Text, databaseName)
            Case DataTypes.Oracle
                Return mLinkedData.getConnectionOracle(txServer.Text)
            Case DataTypes.ODBC_DSN
                Return mLinkedData.getConnectionODBCDSN(cmbFileSpec.Text)
            Case DataTypes.ODBC_FileDSN
                Return mLinkedData.getConnectionODBCFileDSN(cmbFileSpec.Text)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Fills a list from the source when it is first dropped down: the tables (or sheets), or
    ''' for SQL Server the server's databases.
    ''' </summary>
    Private Sub fillList(ByVal list As System.Windows.Forms.ComboBox, ByVal conn As LinkedData.genericConnection, ByVal databases As Boolean)
        If conn Is Nothing Then Exit Sub
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            conn.Open()
            If databases Then
                list.Items.AddRange(conn.AllDatabaseNames())
            Else
                For Each row As System.Data.DataRow In conn.GetDBSchemaTable().Rows
                    list.Items.Add(row("TABLE_NAME").ToString)
                Next
            End If
            conn.Close()
        Catch ex As Exception
            MsgBox("Unable to read from external data source:" & vbCr & ex.Message, MsgBoxStyle.Critical, "Linked Data Source Error")
        Finally
            conn.Dispose()
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub cmbTable_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTable.DropDown
        On Error GoTo errorHandler
        If cmbTable.Items.Count = 0 Then fillList(cmbTable, sourceConnection(cmbFileSpec.Text), False)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmLinkExternalSource:cmbTable_DropDown", False, True, 0, Nothing)
    End Sub

    Private Sub cmbFileSpec_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFileSpec.DropDown
        On Error GoTo errorHandler
        If selectedType = DataTypes.SQLServer And cmbFileSpec.Items.Count = 0 Then fillList(cmbFileSpec, sourceConnection(""), True)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmLinkExternalSource:cmbFileSpec_DropDown", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' linkData reports its own connect and read errors. The dialog closes only once a table
    ''' came back, so after a failure the user can correct the source or cancel.
    ''' </summary>
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        On Error GoTo errorHandler
        Dim embed As Boolean = chEmbed.Checked
        Dim fileSpec As String = cmbFileSpec.Text
        Dim tableName As String = cmbTable.Text
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Select Case selectedType
            Case DataTypes.Access
                mLinkedData.linkExternalAccessFile(fileSpec, tableName, embed)
            Case DataTypes.Access2007
                mLinkedData.linkExternalAccess2007File(fileSpec, tableName, embed)
            Case DataTypes.Excel
                mLinkedData.linkExternalExcelFile(fileSpec, tableName, chHasHeader.Checked, embed)
            Case DataTypes.Excel2007
                mLinkedData.linkExternalExcel2007File(fileSpec, tableName, chHasHeader.Checked, embed)
            Case DataTypes.CSV, DataTypes.Text
                mLinkedData.linkExternalCSVTextFile(fileSpec, chHasHeader.Checked, embed)
            Case DataTypes.MidaDexDataFile
                mLinkedData.linkExternalMidaDexDataFile(fileSpec, embed)
            Case DataTypes.SQLServer
                mLinkedData.linkExternalSQLServerFile(txServer.Text, fileSpec, tableName, embed)
            Case DataTypes.Oracle
                mLinkedData.linkExternalOracle(txServer.Text, tableName, embed)
            Case DataTypes.ODBC_DSN
                mLinkedData.linkExternalODBC_DSN(fileSpec, tableName, embed)
            Case DataTypes.ODBC_FileDSN
                mLinkedData.linkExternalODBC_FileDSN(fileSpec, tableName, embed)
        End Select
        Cursor = System.Windows.Forms.Cursors.Default
        If mLinkedData.linkedDataTable Is Nothing Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
        Exit Sub
errorHandler:
        Cursor = System.Windows.Forms.Cursors.Default
        Debugger.errorOut("frmLinkExternalSource:butOK_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Cancel, Escape and the close box all end here without a link.
    ''' </summary>
    Private Sub frmLinkExternalSource_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            mLinkedData.ErrorLinkingExternalData_UserCanceledRequest_FormClose = True
        End If
    End Sub
End Class
