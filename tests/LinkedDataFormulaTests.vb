Imports System.Data
Imports System.Globalization
Imports System.Reflection
Imports System.Xml

' Linked data and formulas: the record editor's embedded data set in a saved label, a text item
' bound to a column as the label number steps, the formula evaluator, and an ODBC link through
' the SQLite DSN that .ci/run sets up.
Public Class LinkedDataFormulaTests
    Private ReadOnly design As New DesignSpace
    Private ReadOnly canvas As DDCanvas = canvasOf(design)

    Private Shared Function canvasOf(ByVal d As DesignSpace) As DDCanvas
        For Each c As Control In d.Controls
            If TypeOf c Is DDComponent Then Return CType(c, DDComponent).getCanvas()
        Next
        Return Nothing
    End Function

    ' The editor is not shown (it must be an MDI child of the main window), so its buttons are
    ' clicked through their own OnClick.
    Private Shared Sub click(ByVal f As Form, ByVal name As String)
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Controls.Find(name, True)(0), {EventArgs.Empty})
    End Sub

    Private Shared Function saveAndLoad(ByVal d As DesignSpace) As DesignSpace
        Dim saved As XmlNode = d.bluePrint(New XmlDocument().CreateElement("Document"), True, "")
        Dim loaded As New DesignSpace
        loaded.bluePrint = saved
        Return loaded
    End Function

    ' Three records, Name and Code, typed into the record editor of the label's first data set.
    Private Function threeRecords() As LinkedData
        Dim ld As LinkedData = canvas.ExternalDataSet(1)
        Dim editor As New frmExternalDataEditor(ld)
        click(editor, "butRemoveColumn")
        Dim t As DataTable = ld.linkedDataTable
        t.Columns(0).ColumnName = "Name"
        t.Columns(1).ColumnName = "Code"
        t.Rows.Add("Apple", "1001")
        t.Rows.Add("Pear", "1002")
        t.Rows.Add("Plum", "1003")
        click(editor, "butOK")
        Return ld
    End Function

    <Fact>
    Public Sub RecordEditorDataSetIsSavedInTheLabelAndLoadedBack()
        threeRecords()

        Dim back As LinkedData = canvasOf(saveAndLoad(design)).ExternalDataSet(1)

        Assert.Equal(LinkedData.ExternalDataTypes.Embedded, back.ExternalDataType)
        Assert.Equal({"Name", "Code"}, back.linkedDataTable.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal({"Apple|1001", "Pear|1002", "Plum|1003"}, back.linkedDataTable.Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(1)))

        ' A data file linked with Embed is kept in the label the same way.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-embed.idf")
        back.linkedDataTable.DataSet.WriteXml(file)
        Dim other As New DesignSpace
        Dim embedded As LinkedData = canvasOf(other).ExternalDataSet(1)
        embedded.linkExternalMidaDexDataFile(file, True)
        IO.File.Delete(file)

        Assert.Equal(LinkedData.ExternalDataTypes.Embedded, embedded.ExternalDataType)
        Assert.Equal(3, canvasOf(saveAndLoad(other)).ExternalDataSet(1).linkedDataTable.Rows.Count)
    End Sub

    ' The record editor of a new data set, shown in the main window as Tools > Data Sets > Create
    ' shows it. The user enters the grid, types into its first cell (a key press in the cell's
    ' box, then the text) and leaves it with Tab.
    <Fact>
    Public Sub FirstCellTypedIntoANewDataSetIsKept()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-create.ida")
        IO.File.WriteAllText(path, MainWindowTests.LabelXml)
        Dim main As New frmMidaDexMain(path)
        Dim editor As New frmExternalDataEditor(New LinkedData(Nothing))
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Try
            editor.MdiParent = main
            editor.Show()
            GetType(Control).GetMethod("OnEnter", flags).Invoke(editor.DataGrid1, {EventArgs.Empty})
            Dim box As DataGridTextBox = editor.DataGrid1.Controls.OfType(Of DataGridTextBox)().Single(Function(t) t.Visible)
            GetType(Control).GetMethod("OnKeyPress", flags).Invoke(box, {New KeyPressEventArgs("a"c)})
            box.Text = "a1"
            editor.DataGrid1.CurrentCell = New DataGridCell(0, 1)

            Assert.Equal("a1", CType(editor.DataGrid1.DataSource, DataTable).DefaultView(0)(0).ToString())
        Finally
            click(editor, "butCancel")
            main.Close()
            main.Dispose()
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub TextBoundToAColumnShowsRowNOnLabelN()
        ' A data file exported by the editor (Export writes the editor's DataSet), then linked.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-three.idf")
        threeRecords().linkedDataTable.DataSet.WriteXml(file)
        Dim ld As LinkedData = canvas.ExternalDataSet(1)
        ld.linkExternalMidaDexDataFile(file, False)
        Dim text As DDText = canvas.addText()
        Dim node As XmlNode = text.bluePrint(New XmlDocument().CreateElement("Canvas"), True, "")
        Dim values As XmlElement = CType(node.SelectSingleNode("LinkedSubComponent"), XmlElement)
        values.SetAttribute("ValueType", CStr(CInt(linkedValueTypes.linked)))
        values.SetAttribute("LinkedValueColumn", "0")
        values.SetAttribute("TableKey", ld.LinkedDataID)
        text.bluePrint = node

        Dim shown As New List(Of String)
        For n As Integer = 1 To 3
            canvas.currentLabelNumber = n
            shown.Add(text.Value(1))
        Next

        Assert.Equal(LinkedData.ExternalDataTypes.MidaDexDataFile, ld.ExternalDataType)
        Assert.Equal({"Apple", "Pear", "Plum"}, shown)
    End Sub

    ' Each row: formula, expected value on label 2 of three records. The data set is left with
    ' only the key "2" (made by a second Create, the first removed), as after the Link command.
    Private Shared Function formulaCases() As String()()
        Dim now As DateTime = DateTime.Now
        Return {
            New String() {"2+3*4", "14"}, New String() {"10-3-2", "5"}, New String() {"7/2", "3.5"},
            New String() {"""ab""+1", "ab1"}, New String() {"""ab""&""cd""", "abcd"},
            New String() {"3==3", "TRUE"}, New String() {"2<=1", "FALSE"}, New String() {"3<>4", "TRUE"}, New String() {"10>9", "TRUE"},
            New String() {"LEN(""hello"")", "5"}, New String() {"LEFT(""hello"",2)", "he"}, New String() {"RIGHT(""hello"",3)", "llo"},
            New String() {"MID(""abcde"",2,3)", "bcd"}, New String() {"INSTR(""hello"",""l"")", "3"}, New String() {"CHR(65)", "A"},
            New String() {"IF(2>1,yes,no)", "yes"},
            New String() {"NUMBER(1234.5,2)", "1,234.50"}, New String() {"CURRENCY(3,2)", "$3.00"},
            New String() {"MOD10(""12345"")", "7"}, New String() {"ISO7064(""12"")", "U"}, New String() {"BASE2(6)", "110"}, New String() {"BASE4(27)", "123"},
            New String() {"YEAR()", now.Year.ToString}, New String() {"DATE()", now.ToString("MM/dd/yyyy")},
            New String() {"HOUR()", now.ToString("%h")}, New String() {"HOUR_2()", now.ToString("hh")},
            New String() {"HOUR12()", now.ToString("%h")}, New String() {"HOUR12_2()", now.ToString("hh")},
            New String() {"HOUR24()", now.Hour.ToString}, New String() {"AMPM()", now.ToString("tt", CultureInfo.InvariantCulture)},
            New String() {"L#", "2"}, New String() {"T#", "3"}, New String() {"a=5;a*2", "10"},
            New String() {"FIELD(1)", "Pear"}, New String() {"FIELDNAME(""Code"")", "1002"}, New String() {"FIELD(2)&""-""&L#", "1002-2"},
            New String() {"TABLE(2).ROWS", "3"}, New String() {"TABLE(2).FIELD(3,1)", "Plum"},
            New String() {"TABLE(2).ROWS+1", "4"}, New String() {"TABLE(2).COLUMNS+1", "4"},
            New String() {"$(""abcd"")", "4"}, New String() {"3!=4", "TRUE"},
            New String() {"LABELFIELD(1)", "2"}, New String() {"LABELFIELD(""SerialNumber"")", "2"},
            New String() {"bad word", "ParseError"}, New String() {"(1+2", "Missing_Closing_Parenthesis"},
            New String() {"""abc", "UnTerminatedStringConstant"}, New String() {"LEFT(""x"",0)", "LEFT_Length_NotPositive"}}
    End Function

    <Fact>
    Public Sub FormulasEvaluateOnTheLabel()
        Dim culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Try
            Dim set1 As LinkedDataSet = canvas.ExternalDataSet
            threeRecords()
            set1.addNewInternalDataTable()
            For Each r As DataRow In set1(1).linkedDataTable.Rows
                set1(2).linkedDataTable.Rows.Add(r(0), r(1))
            Next
            set1(2).linkedDataTable.Columns(0).ColumnName = "Name"
            set1(2).linkedDataTable.Columns(1).ColumnName = "Code"
            set1.Remove(1, True)
            canvas.currentLabelNumber = 2
            Dim f As New FormulaControl(canvas)

            Dim wrong As New List(Of String)
            For Each c As String() In formulaCases()
                f.formula = c(0)
                Dim got As String = f.resolveValue(2, True)
                If got <> c(1) Then wrong.Add(c(0) & " gave [" & got & "], not [" & c(1) & "]")
            Next

            Assert.Empty(wrong)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub OdbcDsnTableIsLinkedAndRelinkedOnOpen()
        ' Without the DSN the link would stop on its error box, so the missing setup fails here.
        Assert.True(IO.File.Exists("/var/lib/midadex-ci/labels.sqlite") AndAlso IO.File.ReadAllText("/etc/odbc.ini").Contains("[MidaDexLabels]"), "the SQLite DSN MidaDexLabels is made by .ci/run")
        canvas.ExternalDataSet(1).linkExternalODBC_DSN("MidaDexLabels", "Label Items", False)

        Dim back As LinkedData = canvasOf(saveAndLoad(design)).ExternalDataSet(1)

        Assert.Equal(LinkedData.ExternalDataTypes.ODBC_DSN, back.ExternalDataType)
        Assert.Equal({"Apple|1001", "Pear|1002", "Plum|1003"}, back.linkedDataTable.Rows.Cast(Of DataRow).Select(Function(r) r("Name") & "|" & r("Code")))
    End Sub
End Class
