' Handles the Tools, Window and Help commands of the main MDI form, each wired to both a classic
' menu item and a ribbon button, along with the toolbar dispatch and the switch back to the
' classic view. Data-set commands work on the active document's LabelComponent1 and its
' ExternalDataSet: they open an editor or manager form, attach any editor to the document, and
' then update the sync button's visibility through updateDB_RefreshIcon. The two toolbar handlers
' map a clicked button's index to the matching menu handler. The enable properties keep a menu
' item and its toolbar button in step. setClassicView and WndProc share useRibbonsTheme and
' Ribbon1.Visible to decide whether Helper sees window messages. Most handlers send failures
' through On Error to Debugger.errorOut, tagged with a name.
Imports MidaDex.sets
Imports State = System.Windows.Forms.FormWindowState
Imports System.Runtime.InteropServices
Imports MidaDex.sideMenu
Imports System.IO

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

    ''' <summary>
    ''' Read by WndProc while the ribbon is visible: when False, Helper sees each message and the
    ''' base form also handles it; when True, the base form handles only the messages Helper returns
    ''' False for. setClassicView sets it to False.
    ''' </summary>
    Public useRibbonsTheme As Boolean

    ''' <summary>
    ''' Opens an editor for one linked item of the active document's data set. With no document
    ''' active, it opens an empty editor and stops. The set is indexed from 1, so a set with exactly
    ''' one item edits item 1 directly, and any other count, including zero, asks the user to pick
    ''' an item first.
    ''' </summary>
    Private Sub miToolsDataSetsEditExternalData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsDataSetsEditDataSet.Click, ribButDataSetsEdit.Click
        On Error GoTo errorhandler
        Dim eID As frmExternalDataEditor
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then
            'no parent form
            eID = New frmExternalDataEditor()
            eID.MdiParent = Me
            eID.Show()
            Exit Sub
        End If
        Dim f As frmMidaDexDocument = DirectCast(ActiveMdiChild, frmMidaDexDocument)
        ' Everything below reads the data set through the active document's label component, so
        ' the document must be a frmMidaDexDocument, which the check above ensures.
        With f.DesignSpace1.LabelComponent1 'get the active doc
            If .ExternalDataSet Is Nothing Then
                Dim errOut As frmErrorDisplay = New frmErrorDisplay("miToolsDataSetsEditExternalData_Click", "Attempt to edit external dataset when ExternalDataSet is Nothing.", "miToolsDataSetsEditExternalData should be hidden by miToolsDataSets_Select when ExternalDataSet is Nothing." & vbNewLine & "Contact: " & Application.CompanyName)
                errOut.ShowDialog(Me)
                errOut.Dispose()
            Else

                ' While the ribbon is shown, the document is restored to Normal before the picker
                ' and editor open, and it is maximized again together with the editor further
                ' down. A cancelled pick exits before that point and leaves the document in
                ' Normal.
                If DirectCast(f.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
                    f.WindowState = State.Normal
                End If

                Dim thisEditor As Integer = 1
                If .ExternalDataSet.AllLinkedData.Count <> 1 Then  'get item to edit
                    ' The third argument True opens the manager so the user can choose an item;
                    ' the manage command passes False.
                    Dim dsM As frmDataSetManager = New frmDataSetManager(.ExternalDataSet, f, True)
                    dsM.ShowDialog(Me)
                    ' The chosen index is read after ShowDialog returns but before Dispose. A
                    ' value of -1 means no item was chosen.
                    thisEditor = dsM.selectedselectedLinkedDataIndex
                    dsM.Dispose()
                    If thisEditor = -1 Then Exit Sub
                End If

                ' Two separate checks, for a missing item and then for an item with no table, lead
                ' to the same error form, so linkedDataTable is never read from a missing item.
                If .ExternalDataSet(thisEditor) Is Nothing Then
                    Dim errOut As frmErrorDisplay = New frmErrorDisplay("miToolsDataSetsEditExternalData_Click", "Error editing external embedded data set.", "Attempt to edit external dataset when Table(1).linkedTable is Nothing." & vbNewLine & "miToolsDataSetsEditExternalData should be hidden by miToolsDataSets_Select when Table(tableIndex).linkedTable is Nothing.." & vbNewLine & "Contact: " & Application.CompanyName)
                    errOut.ShowDialog(Me)
                    errOut.Dispose()

                ElseIf .ExternalDataSet(thisEditor).linkedDataTable Is Nothing Then
                    Dim errOut As frmErrorDisplay = New frmErrorDisplay("miToolsDataSetsEditExternalData_Click", "Error editing external embedded data set.", "Attempt to edit external dataset when Table(1).linkedTable is Nothing." & vbNewLine & "miToolsDataSetsEditExternalData should be hidden by miToolsDataSets_Select when Table(tableIndex).linkedTable is Nothing.." & vbNewLine & "Contact: " & Application.CompanyName)
                    errOut.ShowDialog(Me)
                    errOut.Dispose()
                Else

                    ' Linked data that is not embedded is still opened, but with the grid set to
                    ' read-only after the user is told so.
                    If .ExternalDataSet(thisEditor).ExternalDataType <> LinkedData.ExternalDataTypes.Embedded Then
                        MsgBox("The external data used by this document is not embedded into the document" & Chr(13) & "Linked information can not be edited and will be displayed Read-Only.", MsgBoxStyle.OkOnly, "External Data Read-Only")
                        eID = New frmExternalDataEditor(.ExternalDataSet(thisEditor))
                        eID.MdiParent = Me
                        eID.DataGrid1.ReadOnly = True
                        eID.Show()
                        ' The editor is handed to the document through AttachASpawedForm before
                        ' the window states are set.
                        f.AttachASpawedForm(eID)
                        If DirectCast(f.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
                            f.WindowState = State.Maximized
                            eID.WindowState = State.Maximized
                        End If

                    ' This test is the exact opposite of the one above, so one of the two branches
                    ' runs whenever the item has a table.
                    ElseIf .ExternalDataSet(thisEditor).ExternalDataType = LinkedData.ExternalDataTypes.Embedded Then
                        eID = New frmExternalDataEditor(.ExternalDataSet(thisEditor))
                        eID.MdiParent = Me
                        eID.Show()
                        f.AttachASpawedForm(eID)
                        If DirectCast(f.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
                            f.WindowState = State.Maximized
                            eID.WindowState = State.Maximized
                        End If

                    End If
                End If
            End If
        End With
        ' Reached on every path that does not exit early, including after an error form is shown,
        ' so the sync button's visibility follows the document's data set.
        updateDB_RefreshIcon(f)
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miToolsDataSetsEditExternalData_Click")
    End Sub

    ''' <summary>
    ''' Three cases decide which item the new editor opens. With no set, a new LinkedDataSet is made
    ''' and item 1 is edited. If the last item, at index Count, has no table yet, that item gets an
    ''' internal table instead of a new item being added. Otherwise a new internal table is added
    ''' and the item at index Count after the add is edited. For example, a set of 2 items whose
    ''' item 2 has a table adds one and opens the item at the new Count.
    ''' </summary>
    Private Sub miToolsDataSetCreateExternalData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsDataSetsCreateExternalData.Click, ribButDataSetsCreate.Click
        'opens the ExternalDataEditor and automatically adds a new DataTable
        On Error GoTo errorhandler
        Dim eID As frmExternalDataEditor
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then 'there is no parent form
            eID = New frmExternalDataEditor()
            eID.MdiParent = Me
            eID.Show()
            Exit Sub
        End If
        Dim f As frmMidaDexDocument = DirectCast(ActiveMdiChild, frmMidaDexDocument)
        ' Restored to Normal while the editor is built and maximized again below, as in the edit
        ' handler.
        If DirectCast(f.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
            f.WindowState = State.Normal
        End If
        With f.DesignSpace1.LabelComponent1
            Dim newWindowIndex As Integer = 1
            If .ExternalDataSet Is Nothing Then
                .ExternalDataSet = New LinkedDataSet
                eID = New frmExternalDataEditor(.ExternalDataSet(1))
                ' RemoveIfCanceled is given the set and the index, so the editor can take the new
                ' item back out if the user cancels.
                eID.RemoveIfCanceled(.ExternalDataSet, 1)
                eID.MdiParent = Me
                eID.Show()

            ElseIf .ExternalDataSet.AllLinkedData.Count > 0 Then
                If .ExternalDataSet(.ExternalDataSet.AllLinkedData.Count).linkedDataTable Is Nothing Then 'there are currently no data tables
                    .ExternalDataSet(.ExternalDataSet.AllLinkedData.Count).makeInternalDataTable()
                    eID = New frmExternalDataEditor(.ExternalDataSet(.ExternalDataSet.AllLinkedData.Count))
                    eID.RemoveIfCanceled(.ExternalDataSet, .ExternalDataSet.AllLinkedData.Count)
                    eID.MdiParent = Me
                    eID.Show()

                Else
                    .ExternalDataSet.addNewInternalDataTable()
                    eID = New frmExternalDataEditor(.ExternalDataSet(.ExternalDataSet.AllLinkedData.Count))
                    eID.RemoveIfCanceled(.ExternalDataSet, .ExternalDataSet.AllLinkedData.Count)
                    eID.MdiParent = Me
                    eID.Show()

                End If
            Else
                .ExternalDataSet.addNewInternalDataTable()
                eID = New frmExternalDataEditor(.ExternalDataSet(.ExternalDataSet.AllLinkedData.Count))
                eID.RemoveIfCanceled(.ExternalDataSet, .ExternalDataSet.AllLinkedData.Count)
                eID.MdiParent = Me
                eID.Show()
            End If
        End With
        ' Runs for every branch above, so each newly created editor is tied to the document and
        ' maximized with it when the ribbon is shown.
        f.AttachASpawedForm(eID)
        If DirectCast(f.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
            f.WindowState = State.Maximized
            eID.WindowState = State.Maximized
        End If
        ' The data-set options are refreshed first, and then the sync button's visibility for this
        ' document.
        updateContextDependentDataSetOptions()
        updateDB_RefreshIcon(f)
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miToolsDataSetCreateExternalData_Click")
    End Sub

    ''' <summary>
    ''' Hands linking to the document's design space, then resets the document's current label
    ''' number to 1 after the set of linked items may have changed.
    ''' </summary>
    Private Sub miToolsLinkExternalData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsDataSetsLinkExternalData.Click, ribButDataSetsLink.Click
        On Error GoTo errorhandler
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        DirectCast(ActiveMdiChild, frmMidaDexDocument).DesignSpace1.linkMoreExternalData()
        DirectCast(ActiveMdiChild, frmMidaDexDocument).nudCurrentLabelNumber.Value = 1
        updateContextDependentDataSetOptions()
        updateDB_RefreshIcon(DirectCast(ActiveMdiChild, frmMidaDexDocument))
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miToolsLinkExternalData_Click")
    End Sub

    Private Sub miToolsDataSetsManageDataSets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsDataSetsManageDataSets.Click, ribButDataSetsManage.Click
        On Error GoTo errorhandler
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        With DirectCast(ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1
            ' Passing False opens the manager for general management rather than for picking one
            ' item. The set is passed as it stands, which may be Nothing.
            Dim dsM As frmDataSetManager = New frmDataSetManager(.ExternalDataSet, DirectCast(ActiveMdiChild, frmMidaDexDocument), False)
            dsM.ShowDialog()
            dsM.Dispose()
        End With
        updateContextDependentDataSetOptions()
        ' The active child is checked again after the modal dialog before it is cast for the
        ' refresh.
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        updateDB_RefreshIcon(DirectCast(ActiveMdiChild, frmMidaDexDocument))
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miToolsDataSetsManageDataSets_Click")
    End Sub

    ''' <summary>
    ''' Export goes entirely through the active document's design space.
    ''' </summary>
    Private Sub miToolsExportLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsExportLabel.Click, ribButAdvancedToolsExportLabel.Click
        On Error GoTo errorhandler
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        DirectCast(ActiveMdiChild, frmMidaDexDocument).DesignSpace1.exportImage()
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miToolsLinkExternalData_Click")
    End Sub

    ''' <summary>
    ''' With no document active, the printer configuration opens in inches with an empty printer
    ''' name. Otherwise it opens with the document's units and the printer named in its print
    ''' settings.
    ''' </summary>
    Private Sub miToolsConfigurePrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsConfigurePrinter.Click, ribButAdvancedToolsConfigurePrinter.Click
        On Error GoTo errorhandler
        Dim pC As frmPrinterConfig
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then
            pC = New frmPrinterConfig(supportedUnits.inch, "")

        Else
            pC = New frmPrinterConfig(DirectCast(ActiveMdiChild, frmMidaDexDocument).DesignSpace1.units, DirectCast(ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout.getPrintSettings().PrinterName)

        End If
        ' On OK every open document reloads its list of known printers, not just the active one,
        ' so all of them see the new configuration.
        If pC.ShowDialog(Me) = DialogResult.OK Then
            For Each f As Form In MdiChildren
                If TypeOf f Is frmMidaDexDocument Then
                    DirectCast(f, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout.KnownPrinterSpecs.loadKnownPrinters()
                End If
            Next
        End If
        pC.Dispose()
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miToolsConfigurePrinter_Click")
    End Sub

    Private Sub miToolsAdvancedRenderingOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsAdvancedRenderingOptions.Click, ribButAdvancedToolsRenderingOptions.Click
        'for some reason when the application restarts, and the main form is the place 1 form 
        'of the application to be rendered,
        'the process crashes, this appears to be a C# bug
        On Error GoTo errorhandler
        ' Nothing happens while the main form is hidden.
        If Not Visible Then Exit Sub

        Dim rO As frmRenderingOptions = New frmRenderingOptions
        ' On OK the chosen rendering method is applied to the canvas of every open document.
        If rO.ShowDialog(Me) = DialogResult.OK Then
            For Each f As Form In MdiChildren
                If TypeOf f Is frmMidaDexDocument Then
                    DirectCast(f, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.RenderingMethod = rO.SelectedRenderingMethod
                End If
            Next
        End If
        rO.Dispose()
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miToolsAdvancedRenderingOptions")
    End Sub

    ''' <summary>
    ''' The three window handlers only call LayoutMdi with cascade, vertical tiling or horizontal
    ''' tiling for the MDI children.
    ''' </summary>
    Private Sub miWindowCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWindowCascade.Click, ribButWindowCascade.Click
        On Error GoTo errorhandler
        LayoutMdi(MdiLayout.Cascade)
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miWindowCascade_Click")
    End Sub

    Private Sub miWindowTileVertically_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWindowTileVertically.Click, ribButWindowTileVertically.Click
        On Error GoTo errorhandler
        LayoutMdi(MdiLayout.TileVertical)
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miWindowTileVertically_Click")
    End Sub

    Private Sub miWindowTileHorizontally_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWindowTileHoritonally.Click, ribButWindowTileHorizontally.Click
        On Error GoTo errorhandler
        LayoutMdi(MdiLayout.TileHorizontal)
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miWindowTileHorizontally_Click")
    End Sub

    ''' <summary>
    ''' Looks for the manual in three places in order. First it checks the startup folder. Next it
    ''' checks the helpfiles_bak copy, which is first restored by makeHelpFilesFromBackup and then
    ''' opened from the folder named by createHelpFilesDirectoryName. Finally it falls back to the
    ''' online manual. Any exception during the restore or the open also falls back to the online
    ''' page. This handler has no On Error, so a failure outside the Try is not passed to
    ''' Debugger.errorOut.
    ''' </summary>
    Private Sub miHelpPrintableUserManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelpPrintableUserManual.Click, ribButHelpManual.Click

        If File.Exists(IO.Path.Combine(Application.StartupPath, "LabelSoftwareManual.html")) Then 'open local manual
            Browser.Open(IO.Path.Combine(Application.StartupPath, "LabelSoftwareManual.html"), "for the Printable User Manual")
        ElseIf File.Exists(IO.Path.Combine(Application.StartupPath, "helpfiles_bak", "LabelSoftwareManual.html")) Then 'open extract local manual then open it.
            Try
                HelpFile.makeHelpFilesFromBackup()
                Browser.Open(IO.Path.Combine(Application.StartupPath, HelpFile.createHelpFilesDirectoryName, "LabelSoftwareManual.html"), "for the Printable User Manual")
            Catch ex As Exception
                Browser.Open("http://www.vendor.example/label-software/user-manual.html", "for the Printable User Manual")
            End Try

        Else
            Browser.Open("http://www.vendor.example/label-software/user-manual.html", "for the Printable User Manual")
        End If

    End Sub

    ''' <summary>
    ''' Each of the web handlers passes Browser.Open a fixed address and a phrase saying what the
    ''' page is for.
    ''' </summary>
    Private Sub miHelpOnlineHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelpOnlineHelp.Click, ribButHelpOnline.Click
        On Error GoTo errorhandler
        Browser.Open("http://www.vendor.example/label-software/user-manual.html#Support", "for Online Help")
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miHelpOnlineHelp_Click")
    End Sub

    Private Sub miHelpOrderCopies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelpOrderCopies.Click, ribButHelpOrder.Click
        On Error GoTo errorhandler
        Browser.Open("http://www.vendor.example/cart/label-software-professional.aspx", "to order the professional version")
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miHelpOrderCopies_Click")
    End Sub

    Private Sub miHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelpAbout.Click, ribButHelpAbout.Click
        On Error GoTo errorhandler
        Dim up As frmAbout = New frmAbout
        up.ShowDialog()
        up.Dispose()
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miHelpAbout_Click")
    End Sub

    Private Sub miHelpReportABug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelpReportABug.Click, ribButHelpReportBug.Click
        On Error GoTo errorhandler
        Browser.Open("http://www.vendor.example/label-software/reportbug.html", "to report a bug")
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miHelpReportABug_Click")
    End Sub

    Private Sub miHelpRequestAFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelpRequestAFeature.Click, ribButHelpRequestFeature.Click
        On Error GoTo errorhandler
        Browser.Open("http://www.vendor.example/label-software/reqfeature.html", "to request a feature")
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:miHelpRequestAFeature_Click")
    End Sub

    ''' <summary>
    ''' Shows the separator, the classic refresh button and the ribbon sync button together when the
    ''' set has any non-external data sets, and hides all three otherwise. If the document, its
    ''' design space, its label component or its set is Nothing, the visibility is left as it was.
    ''' </summary>
    Private Sub updateDB_RefreshIcon(ByVal f As frmMidaDexDocument)
        On Error GoTo errorhandler
        'disallow if no dBs are embedded.
        If f Is Nothing Then Exit Sub
        If f.DesignSpace1 Is Nothing Then Exit Sub
        If f.DesignSpace1.LabelComponent1 Is Nothing Then Exit Sub
        If f.DesignSpace1.LabelComponent1.ExternalDataSet Is Nothing Then Exit Sub
        If f.DesignSpace1.LabelComponent1.ExternalDataSet.AnyNonExternalDataSets Then
            tbSeparator7.Visible = True
            tbDBRefresh.Visible = True
            ribButDataSetsSync.Visible = True
        Else
            tbSeparator7.Visible = False
            tbDBRefresh.Visible = False
            ribButDataSetsSync.Visible = False
        End If
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:updateDB_RefreshIcon")
    End Sub

    ''' <summary>
    ''' Reached from the ribbon sync button and from the ButtonDBRefresh case of the top toolbar.
    ''' The wait cursor is reset on the normal path and on the error path.
    ''' </summary>
    Private Sub toolbarDBRefesh() Handles ribButDataSetsSync.Click
        On Error GoTo errorhandler
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Cursor = Cursors.WaitCursor
        With DirectCast(ActiveMdiChild, frmMidaDexDocument)
            .DesignSpace1.LabelComponent1.ExternalDataSet.refreshAllLinkedData()
        End With
        Cursor = Cursors.Default
        Exit Sub
errorhandler:
        Cursor = Cursors.Default
        Debugger.errorOut("frmMidaDexMain:miEditProperties_Click")
    End Sub

    ''' <summary>
    ''' Dispatch relies on the button's position in tbTopToolBar.Buttons matching the
    ''' toolbarMainButtons values, so adding or reordering buttons without updating that enumeration
    ''' sends clicks to the wrong handler. An index with no matching case does nothing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbTopToolBar.ButtonClick
        On Error GoTo errorhandler
        'for click and for state update

        Select Case tbTopToolBar.Buttons.IndexOf(e.Button)
            'For Standard Buttons
            Case toolbarMainButtons.ButtonNew
                miFileNew_Click(sender, e)
            Case toolbarMainButtons.ButtonOpen
                miFileOpen_Click(sender, e)
            Case toolbarMainButtons.ButtonSave
                miFileSave_Click(sender, e)
            Case toolbarMainButtons.ButtonPrint
                miFilePrint_Click(sender, e)
            Case toolbarMainButtons.ButtonPrintPreview
                miFilePrintPreview_Click(sender, e)
            Case toolbarMainButtons.ButtonUndo
                miEditUndo_Click(sender, e)
            Case toolbarMainButtons.ButtonRedo
                miEditRedo_Click(sender, e)
            Case toolbarMainButtons.ButtonCopy
                miEditCopy_Click(sender, e)
            Case toolbarMainButtons.ButtonPaste
                miEditPaste_Click(sender, e)
            Case toolbarMainButtons.ButtonZoomIn
                miViewZoomIn_Click(sender, e)
            Case toolbarMainButtons.ButtonZoomOut
                miViewZoomOut_Click(sender, e)
            Case toolbarMainButtons.ButtonAddText
                miEditAddItemText_Click(sender, e)
            Case toolbarMainButtons.ButtonAddImage
                miEditAddItemImage_Click(sender, e)
            Case toolbarMainButtons.ButtonAddBarcode
                miEditAddItemBarcode_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_PDF417
                miEditAddItemBarcodePDF417_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_Maxicode
                miEditAddItemBarcodeMaxicode_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_DataMatrix
                miEditAddItemBarcodeDataMatrix_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_Aztec
                miEditAddItemBarcodeAztec_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_QRCode
                miEditAddItemBarcodeQRCode_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarCode_Databar
                miEditAddItemBarcodeRSS_Click(sender, e)
            Case toolbarMainButtons.ButtonAddMICR
                miEditAddItemMICR_Click(sender, e)
            Case toolbarMainButtons.ButtonAddLine
                miEditAddItemLine_Click(sender, e)
            Case toolbarMainButtons.ButtonAddEllipse
                miEditAddItemShapeEllipse_Click(sender, e)
            Case toolbarMainButtons.ButtonAddRectangle
                miEditAddItemShapeRectangle_Click(sender, e)
            Case toolbarMainButtons.ButtonDelete
                miEditDelete_Click(sender, e)
            Case toolbarMainButtons.ButtonDBRefresh
                toolbarDBRefesh()

        End Select
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:ToolBar1_ButtonClick")
    End Sub

    ''' <summary>
    ''' Same dispatch by position as the top toolbar, matched against toolbarAlignmentButtons, so
    ''' the left toolbar's button order and that enumeration must stay in step.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbLeftToolBar.ButtonClick
        On Error GoTo errorhandler
        'for click and for state update
        Select Case tbLeftToolBar.Buttons.IndexOf(e.Button)
            Case toolbarAlignmentButtons.ButtonAlignLefts
                miEditAlignVerticalLeft_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignCenter_VerticalMiddle
                miEditAlignVerticalMiddle_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignRight
                miEditAlignVerticalRight_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignTop
                miEditAlignHorizontalTop_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignMiddle_HorizontalMiddle
                miEditAlignHorizontalMiddle_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignBottom
                miEditAlignHorizontalBottom_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonRotationClockwise90
                miEditRotateClockwise_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonRotationCounterClockwise90
                miEditRotateCounterClockwise_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonSpacingHorizontal
                miEditSpacingHorizontal_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonSpacingVertical
                miEditSpacingVertical_Click(sender, e)
        End Select
        Exit Sub
errorhandler:
        Debugger.errorOut("frmMidaDexMain:ToolBar2_ButtonClick")
    End Sub

    ''' <summary>
    ''' In each of the four enable properties, the setter sets the menu item and the toolbar button
    ''' together, while the getter reads only the toolbar button.
    ''' </summary>
    Public Property redoEnabled() As Boolean
        Get
            Return tbRedo.Enabled
        End Get
        Set(ByVal val As Boolean)
            miEditRedo.Enabled = val
            tbRedo.Enabled = val
        End Set
    End Property

    Public Property undoEnabled() As Boolean
        Get
            Return tbUndo.Enabled
        End Get
        Set(ByVal val As Boolean)
            miEditUndo.Enabled = val
            tbUndo.Enabled = val
        End Set
    End Property

    Public Property zoomInEnabled() As Boolean
        Get
            Return tbZoomIn.Enabled
        End Get
        Set(ByVal val As Boolean)
            miViewZoomIn.Enabled = val
            tbZoomIn.Enabled = val
        End Set
    End Property

    Public Property zoomOutEnabled() As Boolean
        Get
            Return tbZoomOut.Enabled
        End Get
        Set(ByVal val As Boolean)
            miViewZoomOut.Enabled = val
            tbZoomOut.Enabled = val
        End Set
    End Property

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick forces a full garbage collection.
        GC.Collect()
    End Sub

    Private Sub StatusBar1_PanelClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick
        ' Opens the web page only for StatusBarPanel4, and only while that panel shows some text.
        If e.StatusBarPanel Is StatusBarPanel4 And e.StatusBarPanel.Text <> "" Then Browser.Open("http://www.vendor.example/labeldesign/", "to order the standard version")
    End Sub

    Private Sub butClosePreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClosePreview.Click
        ' Closes whichever MDI child is active when the preview's close button is pressed.
        Me.ActiveMdiChild.Close()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' With no Helper, or with the ribbon hidden, messages go only to the base form.
        If Helper Is Nothing Or Ribbon1.Visible = False Then
            MyBase.WndProc(m)
        Else
            If useRibbonsTheme = False Then
                Helper.WndProc(m) 'override my base
                MyBase.WndProc(m)
            Else
                If Helper.WndProc(m) = False Then MyBase.WndProc(m)
            End If
        End If
    End Sub

    Public Sub setClassicView()
        ' Switches from the ribbon to the classic menu, toolbars and status bar. The Helper is
        ' detached from the ribbon, its margins are set to zero and marked as checked, and
        ' MaximizedBounds is cleared.
        Me.SuspendLayout() 'most of the shifting is expensive, and causes bugs consuming a lot of memory we suppres until the layout is finnished.
        useRibbonsTheme = False
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, False)
        Me.Menu = MainMenu1
        Ribbon1.Visible = False
        tbTopToolBar.Visible = True
        tbTopToolBar.Dock = DockStyle.Top
        Helper.Ribbon = Nothing
        tbLeftToolBar.Visible = True
        Me.Controls.Add(Me.StatusBar1)
        Helper.SetMargins(New Padding(0))
        Helper.MarginsChecked = True
        MaximizedBounds = Nothing
        ' Toggling to Normal and back to Maximized makes a maximized main form lay out again with
        ' the cleared bounds, the zero margins and the new menu.
        If WindowState = State.Maximized Then
            WindowState = State.Normal
            WindowState = State.Maximized
        End If
        ' The children are re-maximized before setGlass runs and before layout resumes.
        remaximizeLabels()
        setGlass()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Under Mono a maximized label shows a copy of the main window's menu that is made when the
    ''' label is first maximized, and kept: the copy is dropped, and a maximized label maximized
    ''' again, so that each label shows the menu just set, or none.
    ''' </summary>
    Private Sub remaximizeLabels()
        ' Both fields are private members of Form's implementation and are looked up by name. Each
        ' ?. step gives Nothing when a field is not present, so on a runtime without them only the
        ' re-maximizing below takes effect.
        Const fields As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each child As Form In MdiChildren
            Dim manager As Object = GetType(Form).GetField("window_manager", fields)?.GetValue(child)
            manager?.GetType().GetField("maximized_menu", fields)?.SetValue(manager, Nothing)
            If child.WindowState = State.Maximized Then
                child.WindowState = State.Normal
                child.WindowState = State.Maximized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rescales fonts by 96/72 and switches their unit to pixels, so a 9-size font becomes 12
    ''' pixels. The code descends only into Panel, GroupBox, TabControl and TabPage, rescaling their
    ''' children before the container itself. Controls inside other kinds of controls are not
    ''' rescaled, and cA's own font is left alone unless it is a Ribbon.
    ''' </summary>
    Public Sub fixFonts(ByVal cA As Control)
        For Each c As Control In cA.Controls
            If TypeOf c Is Panel Or TypeOf c Is GroupBox Or TypeOf c Is TabControl Or TypeOf c Is TabPage Then
                fixFonts(c)
            End If
            c.Font = New Font(c.Font.FontFamily, c.Font.Size * 96.0F / 72.0F, c.Font.Style, GraphicsUnit.Pixel)
        Next
        ' For a Ribbon, the new size comes from Ribbon1's font, while the family and style come
        ' from cA.
        If TypeOf cA Is Ribbon Then
            cA.Font = New Font(cA.Font.FontFamily, Ribbon1.Font.Size * 96.0F / 72.0F, cA.Font.Style, GraphicsUnit.Pixel)
        End If
    End Sub
#Region "Designer Code"
#End Region

End Class
