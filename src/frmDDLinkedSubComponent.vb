''' <summary>
''' Property dialog of an item whose text comes from LinkedDataValue entries. tpValue edits one
''' entry: its value type, the standard text, the incremented start and step, the formula, the
''' external data cell and the prefix and suffix. Nothing reaches the item until Apply or OK.
''' </summary>
Public Class frmDDLinkedSubComponent
    ''' <summary>
    ''' The 1-based LinkedDataValues entry that tpValue edits.
    ''' </summary>
    Protected valueIndex As Integer = 1
    ''' <summary>
    ''' LinkedDataID of each cmboTableName entry, in list order.
    ''' </summary>
    Private tableKeys As New ArrayList
    ''' <summary>
    ''' Set while the controls are being filled, so their change handlers wait for the end.
    ''' </summary>
    Private fillingValueTab As Boolean = False

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Exit Sub
ErrorHandler:
        errorOut("frmDDLinkedSubComponent:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal c As DDLinkedSubComponent)
        Me.New()
        myDDSubComponent = c
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        showLinkedDataValue(CType(myDDSubComponent, DDLinkedSubComponent).LinkedDataValues(valueIndex))
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler
        ' The value page is applied before the position pages, which revalidate the item.
        applyDDLinkedSubComponentHelper(CType(myDDSubComponent, DDLinkedSubComponent))
        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDLinkedSubComponent:applyAll", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Writes tpValue into the entry valueIndex of d.
    ''' </summary>
    Protected Sub applyDDLinkedSubComponentHelper(ByVal d As DDLinkedSubComponent)
        storeLinkedDataValue(d.LinkedDataValues(valueIndex))
        d.metaFileValid = False
    End Sub

    ''' <summary>
    ''' Fills tpValue from v.
    ''' </summary>
    Protected Sub showLinkedDataValue(ByVal v As LinkedDataValue)
        On Error GoTo ErrorHandler
        fillingValueTab = True
        Dim canvas As DDCanvas = myDDSubComponent.getCanvas

        ' The data sources are listed by name; the entry whose ID is the value's table key is
        ' selected.
        cmboTableName.Items.Clear()
        tableKeys.Clear()
        If canvas IsNot Nothing AndAlso canvas.ExternalDataSet IsNot Nothing Then
            For Each ld As LinkedData In canvas.ExternalDataSet.AllLinkedData
                cmboTableName.Items.Add(ld.FriendlyName)
                tableKeys.Add(ld.LinkedDataID)
            Next
        End If
        cmboTableName.SelectedIndex = tableKeys.IndexOf(v.tableKey)

        tx_SV_StandardValue.Text = v.mStandardValue
        nb_fv_StartValue.Text = v.mFormulaValueStart.Value
        nbStepValue.Text = v.mFormulaValueStep.Value

        If canvas IsNot Nothing Then FormulaControl1.setCanvas = canvas
        FormulaControl1.formula = v.mFormulaValue

        nudSourceColumn.Value = v.mLinkedValueColumn
        nudStartIndex.Value = v.mLinkedValueStart
        nudLength.Value = v.mLinkedValueLength
        chFullLinkedCell.Checked = v.mLinkedValueFullCell

        txPrefix.Text = v.mAppendPrefix
        txSuffix.Text = v.mAppendSuffix

        ' The list order is the enum order: standard, incremented, formula, linked.
        cmboValueType.SelectedIndex = CInt(v.valueType)

        fillingValueTab = False
        showValueType()
        loadLinkedTable()
        updateFormulaValue()
        Exit Sub
ErrorHandler:
        fillingValueTab = False
        errorOut("frmDDLinkedSubComponent:showLinkedDataValue", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Writes tpValue into v. Every field is written whatever the type, so switching the type
    ''' later finds the last entries made for the other types.
    ''' </summary>
    Protected Sub storeLinkedDataValue(ByVal v As LinkedDataValue)
        v.mStandardValue = tx_SV_StandardValue.Text
        v.mFormulaValueStart = New precisionNumber(nb_fv_StartValue.Text)
        v.mFormulaValueStep = New precisionNumber(nbStepValue.Text)
        v.mFormulaValue = FormulaControl1.formula

        If cmboTableName.SelectedIndex <> -1 Then v.tableKey = CStr(tableKeys(cmboTableName.SelectedIndex))
        takeTypedNumbers(Nothing, EventArgs.Empty)
        v.mLinkedValueColumn = CInt(nudSourceColumn.Value)
        v.mLinkedValueStart = CInt(nudStartIndex.Value)
        v.mLinkedValueLength = CInt(nudLength.Value)
        v.mLinkedValueFullCell = chFullLinkedCell.Checked

        v.mAppendPrefix = txPrefix.Text
        v.mAppendSuffix = txSuffix.Text

        ' The type is set through its property, which falls back to standard when the label has
        ' no external data.
        If cmboValueType.SelectedIndex <> -1 Then v.valueType = CType(cmboValueType.SelectedIndex, linkedValueTypes)
        ' The formula cache would otherwise keep the old result for this label.
        v.forceReloadValue = True
    End Sub

    ''' <summary>
    ''' Shows the group box of the chosen type; the data source list belongs to external data.
    ''' </summary>
    Private Sub showValueType()
        Dim t As linkedValueTypes = CType(cmboValueType.SelectedIndex, linkedValueTypes)
        gbStandardValue.Visible = (t = linkedValueTypes.standard)
        gbIncrementedValue.Visible = (t = linkedValueTypes.incremented)
        gbformulaValue.Visible = (t = linkedValueTypes.formula)
        gbLinkedValue.Visible = (t = linkedValueTypes.linked)
        cmboTableName.Visible = (t = linkedValueTypes.linked)
        lblTableName.Visible = (t = linkedValueTypes.linked)
    End Sub

    ''' <summary>
    ''' Shows the chosen data source in DataGrid1.
    ''' </summary>
    Private Sub loadLinkedTable()
        On Error GoTo ErrorHandler
        DataGrid1.DataSource = Nothing
        If cmboTableName.SelectedIndex <> -1 Then
            Dim ld As LinkedData = myDDSubComponent.getCanvas(CStr(tableKeys(cmboTableName.SelectedIndex)))
            If ld IsNot Nothing Then DataGrid1.DataSource = ld.linkedDataTable
        End If
        updateExample()
        Exit Sub
ErrorHandler:
        errorOut("frmDDLinkedSubComponent:loadLinkedTable", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' txExample shows what the linked entry gives on the current label: the cell of the chosen
    ''' column in the label's row (the last row for labels past the end), cut by start and length
    ''' unless the full cell is used, with the prefix and suffix.
    ''' </summary>
    Private Sub updateExample()
        On Error GoTo ErrorHandler
        If fillingValueTab Then Exit Sub
        nudStartIndex.Enabled = Not chFullLinkedCell.Checked
        nudLength.Enabled = Not chFullLinkedCell.Checked
        txExample.Text = ""
        Dim table As DataTable = CType(DataGrid1.DataSource, DataTable)
        If table Is Nothing OrElse table.Rows.Count = 0 Then Exit Sub
        If nudSourceColumn.Value >= table.Columns.Count Then Exit Sub

        Dim row As Integer = Math.Min(myDDSubComponent.getCanvas.currentLabelNumber, table.Rows.Count) - 1
        Dim cell As String
        If table.Rows(row).IsNull(CInt(nudSourceColumn.Value)) Then
            cell = "NULL"
        ElseIf chFullLinkedCell.Checked Then
            cell = CStr(table.Rows(row)(CInt(nudSourceColumn.Value)))
        Else
            cell = Mid(CStr(table.Rows(row)(CInt(nudSourceColumn.Value))), CInt(nudStartIndex.Value), CInt(nudLength.Value))
        End If
        txExample.Text = txPrefix.Text & cell & txSuffix.Text
        Exit Sub
ErrorHandler:
        errorOut("frmDDLinkedSubComponent:updateExample", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' txValue shows the formula's result on the current label. It is worked out when the page is
    ''' filled and when Enter is pressed in the formula, since resolving recolours the formula text.
    ''' </summary>
    Private Sub updateFormulaValue()
        On Error GoTo ErrorHandler
        If fillingValueTab Then Exit Sub
        If myDDSubComponent.getCanvas Is Nothing Then Exit Sub
        txValue.Text = FormulaControl1.resolveValue(myDDSubComponent.getCanvas.currentLabelNumber, True)
        Exit Sub
ErrorHandler:
        errorOut("frmDDLinkedSubComponent:updateFormulaValue", False, True, 0, Nothing)
    End Sub

    Private Sub cmboValueType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboValueType.SelectedIndexChanged
        If Not fillingValueTab Then showValueType()
    End Sub

    Private Sub cmboTableName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboTableName.SelectedIndexChanged
        If Not fillingValueTab Then loadLinkedTable()
    End Sub

    Private Sub example_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSourceColumn.ValueChanged, nudStartIndex.ValueChanged, nudLength.ValueChanged, chFullLinkedCell.CheckedChanged, txPrefix.TextChanged, txSuffix.TextChanged
        updateExample()
    End Sub

    ''' <summary>
    ''' Mono's NumericUpDown counts its first text change after it writes its own text as its own,
    ''' so a number typed over it can miss Value. The typed text of each box, kept within its
    ''' range, is taken into Value when a box is left and when the page is stored.
    ''' </summary>
    Private Sub takeTypedNumbers(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSourceColumn.Leave, nudStartIndex.Leave, nudLength.Leave
        For Each n As NumericUpDown In New NumericUpDown() {nudSourceColumn, nudStartIndex, nudLength}
            If IsNumeric(n.Text) Then n.Value = Math.Max(n.Minimum, Math.Min(n.Maximum, CDec(n.Text)))
        Next
    End Sub

    Private Sub lblFullLinkedCell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFullLinkedCell.Click
        chFullLinkedCell.Checked = Not chFullLinkedCell.Checked
    End Sub

    ''' <summary>
    ''' Clicking a column of the data picks it as the source column.
    ''' </summary>
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        Dim hti As DataGrid.HitTestInfo = DataGrid1.HitTest(e.X, e.Y)
        If hti.Column >= 0 Then nudSourceColumn.Value = hti.Column
    End Sub

    Private Sub FormulaControl1_NewForumulaSubmitted(ByVal sender As FormulaControl) Handles FormulaControl1.NewForumulaSubmitted
        updateFormulaValue()
    End Sub
End Class
