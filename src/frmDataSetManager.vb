''' <summary>
''' Lists the document's data sets. In select mode (the Edit command) it only picks one and
''' returns its 1-based index in selectedselectedLinkedDataIndex, or -1. Otherwise it creates,
''' edits, links and removes data sets through the data set, the document and the data editor.
''' </summary>
Public Class frmDataSetManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The chosen entry's index into the data set (1-based), or -1 when nothing was chosen.
    ''' </summary>
    Public selectedselectedLinkedDataIndex As Integer = -1

    Private mDataSet As LinkedDataSet
    Private mDocument As frmMidaDexDocument
    Private mSelectMode As Boolean

    Public Sub New(ByVal dataSet As LinkedDataSet, ByVal document As frmMidaDexDocument, ByVal selectMode As Boolean)
        MyBase.New()
        InitializeComponent()
        mDataSet = dataSet
        mDocument = document
        mSelectMode = selectMode
        If selectMode Then
            Me.Text = "Choose Data Set"
            butCreate.Visible = False
            butEdit.Visible = False
            butLink.Visible = False
            butRemove.Visible = False
        Else
            butOK.Visible = False
            butCancel.Text = "Close"
        End If
        fillList()
    End Sub

    ''' <summary>
    ''' List positions follow the data set's order, so list index i is data set index i + 1.
    ''' </summary>
    Private Sub fillList()
        lbDataSets.Items.Clear()
        For i As Integer = 1 To mDataSet.AllLinkedData.Count
            lbDataSets.Items.Add(mDataSet(i).FriendlyName)
        Next
        If lbDataSets.Items.Count > 0 Then lbDataSets.SelectedIndex = 0
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        If lbDataSets.SelectedIndex >= 0 Then selectedselectedLinkedDataIndex = lbDataSets.SelectedIndex + 1
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        selectedselectedLinkedDataIndex = -1
        Me.Close()
    End Sub

    Private Sub lbDataSets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDataSets.DoubleClick
        If mSelectMode Then butOK.PerformClick()
    End Sub

    ''' <summary>
    ''' The editor is a modeless MDI child of the main window, attached to the document, so
    ''' this modal dialog closes to let it be used. Linked (non-embedded) data opens read-only.
    ''' </summary>
    Private Sub openEditor(ByVal index As Integer, ByVal removeIfCanceled As Boolean)
        Dim eID As New frmExternalDataEditor(mDataSet(index))
        If removeIfCanceled Then eID.RemoveIfCanceled(mDataSet, index)
        If mDataSet(index).ExternalDataType <> LinkedData.ExternalDataTypes.Embedded Then eID.DataGrid1.ReadOnly = True
        eID.MdiParent = mDocument.MdiParent
        Me.Close()
        eID.Show()
        mDocument.AttachASpawedForm(eID)
    End Sub

    Private Sub butCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCreate.Click
        On Error GoTo errorHandler
        ' As with the Create command, a last entry with no table (a new label's default entry)
        ' takes the table; otherwise a new entry is added.
        If mDataSet.AllLinkedData.Count > 0 AndAlso mDataSet(mDataSet.AllLinkedData.Count).linkedDataTable Is Nothing Then
            mDataSet(mDataSet.AllLinkedData.Count).makeInternalDataTable()
        Else
            mDataSet.addNewInternalDataTable()
        End If
        ' A new table the editor cancels is taken out of the set again.
        openEditor(mDataSet.AllLinkedData.Count, True)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmDataSetManager:butCreate_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEdit.Click
        On Error GoTo errorHandler
        If lbDataSets.SelectedIndex < 0 Then Exit Sub
        openEditor(lbDataSets.SelectedIndex + 1, False)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmDataSetManager:butEdit_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLink.Click
        On Error GoTo errorHandler
        mDocument.DesignSpace1.linkMoreExternalData()
        ' As after the Link command, the document's label number goes back to 1.
        mDocument.nudCurrentLabelNumber.Value = 1
        fillList()
        Exit Sub
errorHandler:
        Debugger.errorOut("frmDataSetManager:butLink_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Removing unlinks the entry and broadcasts the change, so items linked to it fall back to
    ''' their standard value.
    ''' </summary>
    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click
        On Error GoTo errorHandler
        If lbDataSets.SelectedIndex < 0 Then Exit Sub
        mDataSet.Remove(lbDataSets.SelectedIndex + 1)
        fillList()
        Exit Sub
errorHandler:
        Debugger.errorOut("frmDataSetManager:butRemove_Click", False, True, 0, Nothing)
    End Sub
End Class
