' A form for viewing and editing a DataTable in a grid: either a new three-column table, or the
' table held by a LinkedData, which is built on demand when it has none. Edits stay pending in the
' table until OK accepts them and broadcasts them through the LinkedData. Cancel, Escape or a
' declined save prompt rejects them, and then also removes a table that a caller registered
' through RemoveIfCanceled. A right-click stores a grid hit test in a shared field, and the column
' and row context-menu handlers read it later. Closing notifies the MDI parent, and export writes
' the table's containing DataSet as XML.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Public Class frmExternalDataEditor

    ''' <summary>
    ''' Set only by the LinkedData constructor; saveChanges broadcasts through it, and Cancel clears
    ''' its table when this form created that table.
    ''' </summary>
    Private mLinkedData As LinkedData
    ''' <summary>
    ''' True when the constructor had to build the table, so Cancel disposes the whole table instead
    ''' of only rejecting the edits.
    ''' </summary>
    Private createdAInternalTable As Boolean = False
    Public Sub New()
        On Error GoTo errorHandler
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The columns are added without names, so the DataColumnCollection gives them default
        ' names.
        tmpds = New DataTable
        tmpds.Columns.Add()
        tmpds.Columns.Add()
        tmpds.Columns.Add()
        ' Putting the table into a DataSet gives saveToFile a non-Nothing tmpds.DataSet to write.
        Dim makenewds As New DataSet("ExternalData")
        makenewds.Tables.Add(tmpds)
        ' With OK hidden, Cancel and Escape simply close the form, and no rejection or broadcast
        ' takes place.
        butOK.Visible = False
        fixColumnsWidths(tmpds.Columns.Count)
        DataGrid1.DataSource = tmpds
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:New", False, True, 0, Nothing)
    End Sub
    Public Sub New(ByRef ld As LinkedData)
        On Error GoTo errorHandler
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Because ld is ByRef, a caller that passes Nothing gets the new LinkedData back in its
        ' own variable.
        If ld Is Nothing Then
            ld = New LinkedData(Nothing)
        End If
        mLinkedData = ld
        If ld.linkedDataTable Is Nothing Then
            ld.makeInternalDataTable()
            createdAInternalTable = True
        End If
        tmpds = ld.linkedDataTable
        ' Accepting now sets the baseline, so a later RejectChanges reverts to the table as it was
        ' when the form opened.
        tmpds.AcceptChanges()
        fixColumnsWidths(tmpds.Columns.Count)
        DataGrid1.DataSource = tmpds
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:New", False, True, 0, Nothing)
    End Sub

    Private Sub butAddColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddColumn.Click
        On Error GoTo errorHandler
        If DataGrid1.ReadOnly Then Exit Sub
        ' The width is worked out for the count the table will have after the add.
        fixColumnsWidths(tmpds.Columns.Count + 1)
        tmpds.Columns.Add(New DataColumn(""))
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:butAddColumn_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butRemoveColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemoveColumn.Click
        On Error GoTo errorHandler
        If DataGrid1.ReadOnly Then Exit Sub
        If tmpds.Columns.Count > 0 Then
            ' Removes the last column, and does nothing when there are no columns.
            tmpds.Columns.RemoveAt(tmpds.Columns.Count - 1)
        End If
        fixColumnsWidths(tmpds.Columns.Count)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:butRemoveColumn_Click", False, True, 0, Nothing)
    End Sub

    Private tmpds As System.Data.DataTable
    Private OKorCancelPressed As Boolean = False
    Private eDataSet As LinkedDataSet = Nothing
    Private id As Integer
    ''' <summary>
    ''' Only records the target set and index; the removal happens later in rejectChanges.
    ''' </summary>
    Public Sub RemoveIfCanceled(ByRef dataSetToRemoveFrom As LinkedDataSet, ByVal indexOfTable As Integer) 'This method depends upon the list of tables being kept in the same order as the dataset.tables collection order for removal purposes
        eDataSet = dataSetToRemoveFrom
        id = indexOfTable
    End Sub
    ''' <summary>
    ''' Reverts all edits since the last AcceptChanges, then removes the registered table, if one
    ''' was registered, from its set.
    ''' </summary>
    Private Sub rejectChanges()
        tmpds.RejectChanges()
        If eDataSet IsNot Nothing Then
            eDataSet.Remove(id, False)
        End If
    End Sub
    Private Sub saveChanges()
        tmpds.AcceptChanges()
        If mLinkedData IsNot Nothing Then
            mLinkedData.broadcastChanges()
        End If
    End Sub
    ''' <summary>
    ''' OKorCancelPressed is set first, so the Closing handler that Close triggers skips its save
    ''' prompt.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo errorHandler
        OKorCancelPressed = True
        If createdAInternalTable Then
            ' The table this form created is disposed and detached, which leaves the LinkedData
            ' without a table, as it was before.
            mLinkedData.linkedDataTable.Dispose()
            mLinkedData.linkedDataTable = Nothing
            Me.Close()
        ElseIf butOK.Visible = False Then
            Me.Close()
        Else
            rejectChanges()
            Me.Close()
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:butCancel_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExport.Click
        On Error GoTo errorHandler
        SaveFileDialog1.Filter = "MidaDexDataFile(*.idf)|*.idf"
        SaveFileDialog1.FileName = "Datafile1.idf"
        Dim ret As DialogResult = SaveFileDialog1.ShowDialog(Me.ParentForm)
        If ret = DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            saveToFile(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:butExport_Click", False, True, 0, Nothing)
    End Sub
    Private Sub saveToFile(ByVal filename As String)
        On Error GoTo errorHandler
        ' This writes every table in the containing DataSet, not only tmpds.
        tmpds.DataSet.WriteXml(filename)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:saveToFile", False, True, 0, Nothing)
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        On Error GoTo errorHandler
        OKorCancelPressed = True
        saveChanges()
        Me.Close()
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:butOK_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Set by the right-click in DataGrid1_MouseUp; the context-menu handlers use its Row and
    ''' Column, which point at the clicked position.
    ''' </summary>
    Private hti As DataGrid.HitTestInfo
    Private Sub miCol_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCol_Delete.Click
        On Error GoTo errorHandler
        If DataGrid1.ReadOnly Then Exit Sub
        If tmpds.Columns.Count > 0 Then
            ' Removes the right-clicked column, not the last one; fixColumnsWidths then takes the
            ' count that remains.
            tmpds.Columns.RemoveAt(hti.Column)
        End If
        fixColumnsWidths()
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:miCol_Delete_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miCol_Rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCol_Rename.Click
        On Error GoTo errorHandler
        If DataGrid1.ReadOnly Then Exit Sub
        If tmpds.Columns.Count > 0 Then
            Dim newname As String = InputBox("Please Provide a new Column Name")
            ' Blank or whitespace-only input, which includes cancelling the InputBox, leaves the
            ' name as it is.
            If Trim(newname) <> "" Then
                ' When the new name matches the current one apart from case, the column first gets
                ' an interim name, so the final assignment is a real rename, e.g. Price, then
                ' Pricex, then PRICE.
                If UCase(newname) = UCase(tmpds.Columns(hti.Column).ColumnName) Then
                    tmpds.Columns(hti.Column).ColumnName = tmpds.Columns(hti.Column).ColumnName & "x"
                End If
                tmpds.Columns(hti.Column).ColumnName = newname
            End If
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:miCol_Rename_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miRow_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRow_Delete.Click
        On Error GoTo errorHandler
        If DataGrid1.ReadOnly Then Exit Sub
        ' Row index equal to DefaultView.Count is the grid's blank append row, which has no DataRow
        ' behind it, so indexing the view would be out of range there.
        If tmpds.DefaultView.Count > 0 And hti.Row <> tmpds.DefaultView.Count Then
            ' Deleting through the view marks the row as Deleted, or drops a newly added row, so
            ' rejectChanges can still restore a row that existed before.
            tmpds.DefaultView(hti.Row).Delete()
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:miRow_Delete_Click", False, True, 0, Nothing)
    End Sub

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        On Error GoTo errorHandler
        If e.Button = MouseButtons.Right Then
            ' Kept in the field because the menu item handlers run after this handler returns.
            hti = DataGrid1.HitTest(e.X, e.Y)
            Select Case hti.Type
                Case DataGrid.HitTestType.ColumnHeader
                    cmColRightClickOptions.Show(DataGrid1, New Point(e.X, e.Y))
                Case DataGrid.HitTestType.RowHeader
                    ' Compiles only because DataGrid1 is a NewDataGrid, which makes ResetSelection
                    ' public.
                    DataGrid1.ForceSelectionReset()
                    DataGrid1.CurrentCell = New DataGridCell(DataGrid1.CurrentCell.RowNumber + 1, DataGrid1.CurrentCell.ColumnNumber)
                    DataGrid1.CurrentCell = New DataGridCell(DataGrid1.CurrentCell.RowNumber - 1, DataGrid1.CurrentCell.ColumnNumber)
                    'this small code section appears to allow the marking of the row for the purpose of allowing a proper stay highlighted
                    DataGrid1.Select(hti.Row)
                    cmRowRightClickOptions.Show(DataGrid1, New Point(e.X, e.Y))
            End Select
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:DataGrid1_MouseUp", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Mono's grid adds the row behind its new-row line only when its current cell is set there,
    ''' and drops that row when the grid is left with nothing typed in it, so typing there next (as
    ''' into the first cell of an empty table) had no row to go to. The cell is set again on entry.
    ''' </summary>
    Private Sub DataGrid1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.Enter
        ' The new-row line is the row whose index equals the view count, e.g. row 0 in an empty
        ' table; setting CurrentCell to itself sets it there again.
        If Not DataGrid1.ReadOnly AndAlso DataGrid1.CurrentCell.RowNumber = tmpds.DefaultView.Count Then DataGrid1.CurrentCell = DataGrid1.CurrentCell
    End Sub

    ''' <summary>
    ''' A cols value of 0 means use the current column count, and a count of 0 is treated as 1 to
    ''' avoid dividing by zero. The width is the grid width minus the row header width, split
    ''' evenly, with a minimum of 100. Example: width 640 and header 40 give 200 for 3 columns; 8
    ''' columns give 75, which is raised to 100.
    ''' </summary>
    Private Sub fixColumnsWidths(Optional ByVal cols As Integer = 0)
        On Error GoTo errorHandler
        Dim cnt As Integer
        If cols = 0 Then
            cnt = tmpds.Columns.Count
        Else
            cnt = cols
        End If
        If cnt = 0 Then
            cnt = 1
        End If
        Dim test As Integer = (DataGrid1.Width - DataGrid1.RowHeaderWidth) \ cnt
        If test < 100 Then
            test = 100
        End If
        DataGrid1.PreferredColumnWidth = test
' Normal flow also reaches this label, and any error in this method ends it without being
' reported.
errorHandler:
    End Sub

    Private Sub frmExternalDataEditor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Reached when the form is closed some other way, such as the window's close box; only an
        ' editable grid asks whether to save.
        If Not OKorCancelPressed Then
            If DataGrid1.ReadOnly = False Then
                If MsgBox("Would you like to save changes?", MsgBoxStyle.YesNo, "Update Embedded Data") = MsgBoxResult.Yes Then
                    saveChanges()
                Else
                    rejectChanges()
                End If
            End If
            DataGrid1.EndInit()
        End If
        Me.Visible = False
        ' Requires the form to be an MDI child of frmMidaDexMain.
        CType(Me.MdiParent, frmMidaDexMain).updateContextDependentDataSetOptions()
    End Sub

    Private Sub frmExternalDataEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OKorCancelPressed = False
        ' DataGrid1.ReadOnly decides the mode: a read-only grid hides the buttons that change the
        ' table or export it.
        If DataGrid1.ReadOnly Then
            butAddColumn.Visible = False
            butRemoveColumn.Visible = False
            butExport.Visible = False
        Else
            butAddColumn.Visible = True
            butRemoveColumn.Visible = True
            butExport.Visible = True
        End If
        Me.Activate()
        CType(Me.MdiParent, frmMidaDexMain).UpdateMainMenuItemsAndToolBarButtons(False, Nothing)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo errorHandler
        ' Escape acts like Cancel, except that it never disposes a table the constructor created;
        ' it only rejects the changes.
        If e.KeyValue = 27 Then 'Escape
            OKorCancelPressed = True
            If butOK.Visible = False Then
                Me.Close()
            Else
                rejectChanges()
                Me.Close()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            HelpFile.Open()
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:OnKeyUp", False, True, 0, Nothing)
    End Sub
End Class

#Region "NewDataGrid"

''' <summary>
''' Exposes the grid's protected ResetSelection, so the form can clear the selection before it
''' highlights a right-clicked row.
''' </summary>
Public Class NewDataGrid
    Inherits DataGrid
    Public Sub ForceSelectionReset()
        MyBase.ResetSelection()
    End Sub
End Class
#End Region
