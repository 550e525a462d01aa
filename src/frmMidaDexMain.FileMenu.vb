' These are the main window's handlers for the File menu, the ribbon orb and the quick-access
' toolbar, plus the Edit menu's insert commands and the routine that sets which menu items and
' toolbar buttons are usable. Nearly every handler acts on the active MDI child, and only when
' that child is a frmMidaDexDocument. From that child it reaches DesignSpace1.LabelComponent1,
' using PrintingLayout for print work and DDCanvas1 for selection and insertion. The recent-files
' entries and the printer-dependent items are rebuilt each time the File menu or orb opens. Errors
' go through On Error labels to Debugger.errorOut with a routine tag.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Deployment
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Deployment.Application
Imports System.IO
Imports System.Resources
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports MidaDex.Windows.Forms
Imports MidaDex.Windows.Forms.LinearBarCode
Imports MidaDex.Windows.Forms.DataMatrix
Imports MidaDex.Windows.Forms.PDF417
Imports MidaDex.Windows.Forms.MICR
Imports MidaDex.Windows.Forms.QRCode
Imports MidaDex.Windows.Forms.Databar
Imports MidaDex.Windows.Forms.Aztec
Imports MidaDex.Windows.Forms.Maxicode

#End Region

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

    ''' <summary>
    ''' The classic menu item, the quick-access button and the orb entry share this handler, so all
    ''' three open a new document the same way.
    ''' </summary>
    Private Sub miFileNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileNew.Click, ribButQuickAccessNew.Click, ribOrbMenuItemNew.Click
        OpenNewDocument()
    End Sub

    ''' <summary>
    ''' Creates a document child, runs the new-document wizard on it and, if the wizard leaves the
    ''' child visible, maximizes it and switches the ribbon to its Home tab.
    ''' </summary>
    Public Sub OpenNewDocument()
        ' Any runtime error jumps to the ErrorMsg label below and is reported under this routine's
        ' tag, so nothing is thrown back to the caller.
        On Error GoTo ErrorMsg
        'Open a new document
        Dim isFirstWindow As Boolean = True
        Dim newChildForm As frmMidaDexDocument
        'If we are in the Ribbon bar, set all other windows to normal view before opening
        'the new window.
        If Ribbon1.Visible Then
            ' With the ribbon showing, an existing active child is restored to Normal before the
            ' new one appears, and isFirstWindow records that another window was already open.
            If Not Me.ActiveMdiChild Is Nothing Then
                Me.ActiveMdiChild.WindowState = FormWindowState.Normal
                isFirstWindow = False
            End If
        End If
        ' MdiParent is set before the wizard runs, so any display the wizard triggers happens
        ' inside the main window.
        newChildForm = New frmMidaDexDocument()
        newChildForm.MdiParent = Me
        ' The wizard takes the child in its constructor and is not used after this, so its effect
        ' can only be read from the child's state afterwards.
        Dim aWizard As New NewDocumentWizard(newChildForm)
        ' Visible is used as the outcome: if the wizard did not leave the child shown, nothing
        ' further is done to it here.
        If newChildForm.Visible Then
            ' When other windows were already open, the child is set to Normal first, so the
            ' Maximized assignment below is always a change from Normal.
            If Not isFirstWindow Then
                newChildForm.WindowState = FormWindowState.Normal
            End If
            newChildForm.WindowState = FormWindowState.Maximized
            If Ribbon1.Visible Then
                newChildForm.updateLabelControls()
                Ribbon1.ActiveTab = ribTabHome
            End If
        End If
        ' Exit Sub stops normal flow from falling into the error label.
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:OpenNewDocument", False, True, 0, Nothing)
    End Sub

    Private Sub miFileOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileOpen.Click, ribOrbMenuItemOpen.Click, ribButQuickAccessOpen.Click
        OpenExistingDocument()
    End Sub

    ''' <summary>
    ''' Asks a fresh document child to load a file through its open method; on success the child is
    ''' shown maximized, otherwise it is closed and disposed.
    ''' </summary>
    Public Sub OpenExistingDocument()
        On Error GoTo ErrorMsg
        Dim newChildForm As New frmMidaDexDocument()
        newChildForm.MdiParent = Me
        ' open() returns True only when a document was loaded; any other result takes the
        ' close-and-dispose branch.
        Dim aWizard As Boolean = newChildForm.open()
        If (aWizard) Then
            'If we are in the Ribbon bar, set all other windows to normal view before opening
            'the new window.
            If Ribbon1.Visible Then
                ' As in OpenNewDocument, the current active child is restored to Normal before the
                ' new child is shown.
                If Not Me.ActiveMdiChild Is Nothing Then
                    Me.ActiveMdiChild.WindowState = FormWindowState.Normal
                End If
            End If
            ' Show comes before the maximizing steps because window-state changes here are meant
            ' to apply to a displayed MDI child.
            newChildForm.Show()
            If Ribbon1.Visible Then
                ' Once shown, the new child normally becomes the active MDI child, so with the
                ' ribbon visible this maximizes it; the next statement maximizes it again in every
                ' case.
                Me.ActiveMdiChild.WindowState = FormWindowState.Maximized
            End If
            newChildForm.WindowState = FormWindowState.Maximized
        Else
            ' A child whose load did not succeed is closed and disposed, so no hidden window
            ' remains under the MDI parent.
            newChildForm.Close()
            newChildForm.Dispose()
        End If

        updateDB_RefreshIcon(newChildForm)
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:OpenExistingDocument", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The orb's Exit entry closes the main window exactly as the File &gt; Exit item does.
    ''' </summary>
    Private Sub ribOrbButExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribOrbButExit.Click
        On Error GoTo ErrorMsg
        ' As File > Exit: closing the main window asks each open label to save.
        Me.Close()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFileClose_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Closes only the active child; the main window and other children stay open.
    ''' </summary>
    Private Sub miFileClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileClose.Click
        On Error GoTo ErrorMsg
        ' With no child open there is nothing to close, so the handler returns quietly.
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        Me.ActiveMdiChild.Close()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFileClose_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Save is passed to the active document. Any other kind of child, such as a print preview or
    ''' the external data editor, is ignored.
    ''' </summary>
    Private Sub miFileSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileSave.Click, ribButQuickAccessSave.Click, ribOrbMenuItemSave.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ' The TypeOf check guards the CType below, which would fail for any child that is not a
        ' document form.
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            CType(Me.ActiveMdiChild, frmMidaDexDocument).save()
        End If
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFileSave_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miFileSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileSaveAs.Click, ribOrbMenuItemSaveAs.Click, ribButQuickAccessSaveAs.Click
        On Error GoTo ErrorMsg
        ' Same guards as Save: nothing happens without an active document child.
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            CType(Me.ActiveMdiChild, frmMidaDexDocument).saveAs()
        End If
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFileSaveAs_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the label-stock definition dialog of the active document's printing layout, from
    ''' either the classic menu or the orb's label-layout entry.
    ''' </summary>
    Private Sub miFileLabelStockProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileLabelStockProperties.Click, ribOrbMenuItemLabelLayoutDropDown.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            ' The print settings belong to each document's LabelComponent1, so every open label
            ' keeps its own stock and printer choices.
            Dim aPrintOptions As PrintOptions = CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout
            ' The dialog is opened with inches as the unit and an empty string for the last
            ' argument.
            aPrintOptions.LabelStockDefinition.ShowDialog(True, supportedUnits.inch, "")
            aPrintOptions = Nothing
        End If
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFileLabelStockProperties_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the printer options of the active document's printing layout; both flags are passed as
    ''' False.
    ''' </summary>
    Private Sub miFilePrinterSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFilePrinterSelection.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim aPrintOptions As PrintOptions = CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout
            aPrintOptions.showPrintOptions(False, False)
            aPrintOptions = Nothing
        End If
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFilePrinterSelection_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Print preview comes from the active document's own printing layout, so the preview reflects
    ''' that label's stock and printer settings.
    ''' </summary>
    Private Sub miFilePrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFilePrintPreview.Click, ribButQuickAccessPrintPreview.Click, ribOrbMenuItemPrintPreview.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout.showPrintPreview()
        End If
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFilePrintPreview_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miFilePrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFilePrint.Click, ribOrbMenuItemPrint.Click, ribButQuickAccessPrint.Click
        PrintActiveChild()
    End Sub

    ''' <summary>
    ''' Prints the active document through its printing layout; the classic menu, orb and
    ''' quick-access print commands all call this.
    ''' </summary>
    Public Sub PrintActiveChild()
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ' A document child prints with Print(False); the preview-dialog branch uses Print(True).
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout.Print(False)
        ElseIf TypeOf Me.ActiveMdiChild Is PrintPreviewDialog Then
            CType(Me.ActiveMdiChild, PrintPreviewDialog).Close()
            CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout.Print(True)
        End If
        Exit Sub
ErrorMsg:
        ' Err number 5 is what Visual Basic reports for an invalid procedure call or argument.
        ' Here it is taken to mean the print server could not be reached, and the user is asked to
        ' pick another printer. Every other error goes to the shared error reporter.
        If (Err().Number = 5) Then
            MsgBox("The print server is unavailable. Pick a different printer." & vbCr & "[" & Err().Description & "]", MsgBoxStyle.Critical, "ERROR - frmMidaDexMain:miFilePrint_Click")
        Else
            Debugger.errorOut("frmMidaDexMain:PrintActiveChild", False, True, 0, Nothing)
        End If
    End Sub

    Private Sub Ribbon1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ribbon1.MouseWheel

    End Sub

    ''' <summary>
    ''' Runs when the classic File menu is selected or the ribbon orb is clicked. It rebuilds the
    ''' recent-file entries, enables label layout and printing items from current conditions, then
    ''' copies the menu's states to any shown copy of the menu.
    ''' </summary>
    Private Sub miFile_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFile.Select, Ribbon1.OrbClicked
        ' Every slot is first hidden or disabled, so slots left over from a longer earlier list do
        ' not stay visible when the list has shrunk.
        miFileRecentFiles1.Visible = False
        miFileRecentFiles2.Visible = False
        miFileRecentFiles3.Visible = False
        miFileRecentFiles4.Visible = False
        miFileRecentFiles5.Visible = False
        miFileRecentFiles6.Visible = False
        miFileRecentFiles7.Visible = False
        miFileRecentFiles8.Visible = False
        miFileRecentFiles9.Visible = False
        miFileRecentFiles10.Visible = False
        ribOrbRecentItem1.Enabled = False
        ribOrbRecentItem2.Enabled = False
        ribOrbRecentItem3.Enabled = False
        ribOrbRecentItem4.Enabled = False
        ribOrbRecentItem5.Enabled = False
        ribOrbRecentItem6.Enabled = False
        ribOrbRecentItem7.Enabled = False
        ribOrbRecentItem8.Enabled = False
        ribOrbRecentItem9.Enabled = False
        ribOrbRecentItem10.Enabled = False

        ' Ribbon entry texts are blanked, while the classic items only get hidden; a classic
        ' item's text is overwritten whenever its slot is used again.
        ribOrbRecentItem1.Text = ""
        ribOrbRecentItem2.Text = ""
        ribOrbRecentItem3.Text = ""
        ribOrbRecentItem4.Text = ""
        ribOrbRecentItem5.Text = ""
        ribOrbRecentItem6.Text = ""
        ribOrbRecentItem7.Text = ""
        ribOrbRecentItem8.Text = ""
        ribOrbRecentItem9.Text = ""
        ribOrbRecentItem10.Text = ""


        ' The file list is a 1-based VB Collection of full paths. A Nothing result leaves every
        ' slot hidden or disabled.
        Dim aFileList As Collection = RecentFiles.getRecentFiles()
        If Not aFileList Is Nothing Then
            Dim lstSorted As New Collection
            ' Entry n fills slot n in both menus, with its path as the text and the ribbon
            ' tooltip. For example, three paths show classic items 1 to 3 and enable ribbon items
            ' 1 to 3, while slots 4 to 10 stay off.
            For iCount As Integer = 1 To aFileList.Count
                If iCount = 1 Then
                    miFileRecentFiles1.Text = aFileList.Item(iCount)
                    ribOrbRecentItem1.Text = aFileList.Item(iCount)
                    ribOrbRecentItem1.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles1.Visible = True
                    ribOrbRecentItem1.Enabled = True
                ElseIf iCount = 2 Then
                    miFileRecentFiles2.Text = aFileList.Item(iCount)
                    ribOrbRecentItem2.Text = aFileList.Item(iCount)
                    ribOrbRecentItem2.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles2.Visible = True
                    ribOrbRecentItem2.Enabled = True
                ElseIf iCount = 3 Then
                    miFileRecentFiles3.Text = aFileList.Item(iCount)
                    ribOrbRecentItem3.Text = aFileList.Item(iCount)
                    ribOrbRecentItem3.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles3.Visible = True
                    ribOrbRecentItem3.Enabled = True
                ElseIf iCount = 4 Then
                    miFileRecentFiles4.Text = aFileList.Item(iCount)
                    ribOrbRecentItem4.Text = aFileList.Item(iCount)
                    ribOrbRecentItem4.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles4.Visible = True
                    ribOrbRecentItem4.Enabled = True
                ElseIf iCount = 5 Then
                    miFileRecentFiles5.Text = aFileList.Item(iCount)
                    ribOrbRecentItem5.Text = aFileList.Item(iCount)
                    ribOrbRecentItem5.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles5.Visible = True
                    ribOrbRecentItem5.Enabled = True
                ElseIf iCount = 6 Then
                    miFileRecentFiles6.Text = aFileList.Item(iCount)
                    ribOrbRecentItem6.Text = aFileList.Item(iCount)
                    ribOrbRecentItem6.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles6.Visible = True
                    ribOrbRecentItem6.Enabled = True
                ElseIf iCount = 7 Then
                    miFileRecentFiles7.Text = aFileList.Item(iCount)
                    ribOrbRecentItem7.Text = aFileList.Item(iCount)
                    ribOrbRecentItem7.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles7.Visible = True
                    ribOrbRecentItem7.Enabled = True
                ElseIf iCount = 8 Then
                    miFileRecentFiles8.Text = aFileList.Item(iCount)
                    ribOrbRecentItem8.Text = aFileList.Item(iCount)
                    ribOrbRecentItem8.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles8.Visible = True
                    ribOrbRecentItem8.Enabled = True
                ElseIf iCount = 9 Then
                    miFileRecentFiles9.Text = aFileList.Item(iCount)
                    ribOrbRecentItem9.Text = aFileList.Item(iCount)
                    ribOrbRecentItem9.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles9.Visible = True
                    ribOrbRecentItem9.Enabled = True
                ElseIf iCount = 10 Then
                    miFileRecentFiles10.Text = aFileList.Item(iCount)
                    ribOrbRecentItem10.Text = aFileList.Item(iCount)
                    ribOrbRecentItem10.ToolTip = aFileList.Item(iCount)
                    miFileRecentFiles10.Visible = True
                    ribOrbRecentItem10.Enabled = True
                ElseIf iCount = 11 Then
                    MsgBox("miFile_Click  does not support more than " & RecentFiles.maxSavedRecentDocuments & "key values")
                End If
            Next
        End If

        ' The label-layout entry works only on a document child, so it is enabled just when one is
        ' active.
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            ribOrbMenuItemLabelLayoutDropDown.Enabled = True
        Else
            ribOrbMenuItemLabelLayoutDropDown.Enabled = False
        End If

        ' Printing items are enabled only when WMIFunctions reports the spooler running and at
        ' least one printer is installed. Both are checked again each time the menu opens, so
        ' starting the spooler or adding a printer shows up without a restart.
        If WMIFunctions.isSpoolerRuning = True And System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            miFilePrint.Enabled = True
            miFilePrintPreview.Enabled = True
            miFilePrinterSelection.Enabled = True
            ribOrbMenuItemPrint.Enabled = True
            ribButQuickAccessPrint.Enabled = True
            ribButQuickAccessPrintPreview.Enabled = True
        Else
            miFilePrint.Enabled = False
            miFilePrintPreview.Enabled = False
            miFilePrinterSelection.Enabled = False
            ribOrbMenuItemPrint.Enabled = False
            ribButQuickAccessPrint.Enabled = False
            ribButQuickAccessPrintPreview.Enabled = False
        End If
        ' This runs after every state above has been set, because the copy routine reads the
        ' finished states from miFile's items.
        showMenuStates(sender, miFile)
    End Sub

    ''' <summary>
    ''' All twenty recent-file entries share this handler. The clicked entry's Text is used as the
    ''' path to open, so it must hold the full path that miFile_Select put there.
    ''' </summary>
    Private Sub miFileRecentFilesX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileRecentFiles1.Click, miFileRecentFiles2.Click, miFileRecentFiles3.Click, miFileRecentFiles4.Click, miFileRecentFiles5.Click, miFileRecentFiles6.Click, miFileRecentFiles7.Click, miFileRecentFiles8.Click, miFileRecentFiles9.Click, miFileRecentFiles10.Click, ribOrbRecentItem1.Click, ribOrbRecentItem2.Click, ribOrbRecentItem3.Click, ribOrbRecentItem4.Click, ribOrbRecentItem5.Click, ribOrbRecentItem6.Click, ribOrbRecentItem7.Click, ribOrbRecentItem8.Click, ribOrbRecentItem9.Click, ribOrbRecentItem10.Click
        Dim lsFile As String = ""
        ' The sender's type decides how its text is read; any other sender type gets a message and
        ' nothing is opened.
        If TypeOf (sender) Is MenuItem Then
            lsFile = CType(sender, MenuItem).Text
        ElseIf TypeOf (sender) Is RibbonOrbRecentItem Then
            lsFile = CType(sender, RibbonOrbRecentItem).Text
        Else
            MsgBox("miFileRecentFilesX_Click was called with an unknown sender type of: " & sender.ToString)
            Exit Sub
        End If

        ' A path that no longer exists on disk gives an information message and opens nothing. The
        ' entry itself stays in the recent list.
        If Not File.Exists(lsFile) Then
            MsgBox("The file previously located at '" & lsFile & "' has been moved or deleted, and therefore cannot be openned.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Each click opens a new document child even if that file is already open in another
        ' window.
        Dim aChild As New frmMidaDexDocument()
        aChild.MdiParent = Me
        aChild.openFromFile(lsFile)
        aChild.WindowState = FormWindowState.Maximized
        aChild.Show()
        'If we are in the ribbon MUST BE DONE AFTER child is Visible=true
        If Ribbon1.Visible = True Then aChild.updateLabelControls()
    End Sub

    ''' <summary>
    ''' Closing the main window lets its closing logic run for the open children. Anything that
    ''' cancels the close leaves the application running.
    ''' </summary>
    Private Sub miFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileExit.Click
        On Error GoTo ErrorMsg
        Me.Close()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miFileExit_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Sets the enabled state of Edit and File items and toolbar buttons from the active child. Two
    ''' GoTo paths are used. For a document (or overrideAllOn) it enables items from the canvas's
    ''' selection, clipboard, undo/redo and zoom state. For any other case it disables the editing
    ''' tools.
    ''' </summary>
    Public Sub UpdateMainMenuItemsAndToolBarButtons(Optional ByVal overrideAllOn As Boolean = False, Optional ByVal aChild As frmMidaDexDocument = Nothing)
        ' overrideAllOn skips every active-child check and uses aChild as the document, so callers
        ' passing True must also pass a non-Nothing aChild.
        If overrideAllOn = True Then GoTo UpdateToolBarForExistingWindow
        ' The close-preview button is hidden whenever some child is active; the preview branch
        ' below shows it again. With no child active the button keeps its previous visibility.
        If Me.ActiveMdiChild IsNot Nothing Then
            butClosePreview.Visible = False
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                GoTo UpdateToolBarForExistingWindow
            End If
        End If
        ' A print preview child allows no saving, and it shows the button that closes the preview.
        If TypeOf Me.ActiveMdiChild Is PrintPreviewDialog Then
            miFileSave.Enabled = False
            miFileSaveAs.Enabled = False
            tbSave.Enabled = False
            butClosePreview.Visible = True
        End If
        ' The external data editor child cannot export, save or print, so those items are turned
        ' off for it.
        If TypeOf Me.ActiveMdiChild Is frmExternalDataEditor Then
            miToolsExportLabel.Enabled = False
            miFileSave.Enabled = False
            miFileSaveAs.Enabled = False
            tbSave.Enabled = False
            tbPrint.Enabled = False
            tbPrintPreview.Enabled = False
        End If
        ' The editing tools below are disabled for every non-document case. Save items keep their
        ' earlier state unless one of the two branches above changed them.
        miEditAddItem.Enabled = False
        miEditAlign.Enabled = False
        miEditSpacing.Enabled = False
        miEditCopy.Enabled = False
        miEditPaste.Enabled = False
        miEditOrder.Enabled = False
        miEditDelete.Enabled = False
        miEditRotate.Enabled = False

        tbPrintPreview.Enabled = False
        tbUndo.Enabled = False
        tbRedo.Enabled = False
        tbCopy.Enabled = False
        tbPaste.Enabled = False
        tbZoomIn.Enabled = False
        tbZoomOut.Enabled = False
        tbAddText.Enabled = False
        tbAddImage.Enabled = False
        tbAddBarcode.Enabled = False
        tbAddBarcode_Aztec.Enabled = False
        tbAddBarcode_QRCode.Enabled = False
        tbAddBarcode_PDF417.Enabled = False
        tbAddBarcode_Maxicode.Enabled = False
        tbAddBarcode_DataMatrix.Enabled = False
        tbADDBarCode_Databar.Enabled = False
        tbAddMicr.Enabled = False
        tbAddLine.Enabled = False
        tbAddShapeEllipse.Enabled = False
        tbAddShapeRectangle.Enabled = False
        tbDelete.Enabled = False
        ' The database refresh button is hidden here. On the document path its state is set by
        ' updateDB_RefreshIcon at the end instead.
        tbDBRefresh.Visible = False
        tbAlignBottoms.Enabled = False
        tbAlignCenters.Enabled = False
        tbAlignLefts.Enabled = False
        tbAlignMiddles.Enabled = False
        tbAlignRights.Enabled = False
        tbAlignTops.Enabled = False
        tbSpacingHorizontal.Enabled = False
        tbSpacingVertical.Enabled = False
        tbRotationRotateClockwise.Enabled = False
        tbRotationRotateCounterCLockwise.Enabled = False

        Exit Sub
' Reached only by GoTo, for a document child or when overrideAllOn is set; the non-document path
' ends with the Exit Sub above.
UpdateToolBarForExistingWindow:
        miFileSave.Enabled = True
        miFileSaveAs.Enabled = True
        tbSave.Enabled = True
        miToolsExportLabel.Enabled = True

        ' The toolbar print buttons use the same spooler-and-printer test as the File menu, so the
        ' two stay consistent.
        If WMIFunctions.isSpoolerRuning = True And System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            tbPrint.Enabled = True
            tbPrintPreview.Enabled = True
        Else
            tbPrint.Enabled = False
            tbPrintPreview.Enabled = False
        End If

        ' aDesignSpace comes from aChild when overrideAllOn is set, else from the active child,
        ' which the earlier check has already shown to be a document.
        Dim aDesignSpace As DesignSpace
        If overrideAllOn = True Then
            aDesignSpace = aChild.DesignSpace1
        Else
            aDesignSpace = CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1
        End If

        miEditAddItem.Enabled = True
        ' Align, order and rotate need more than one selected component. For example, two selected
        ' shapes on a canvas holding five enable align, rotate and order, while spacing depends on
        ' the canvas's own test.
        If aDesignSpace.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 1 Then
            miEditAlign.Enabled = True
            ' Order is enabled only when the canvas holds more than one component.
            If (aDesignSpace.LabelComponent1.DDCanvas1.containedDDComponents.Count > 1) Then
                miEditOrder.Enabled = True
            Else
                miEditOrder.Enabled = False
            End If
            tbAlignBottoms.Enabled = True
            tbAlignCenters.Enabled = True
            tbAlignLefts.Enabled = True
            tbAlignMiddles.Enabled = True
            tbAlignRights.Enabled = True
            tbAlignTops.Enabled = True
            ' canExecuteAnEvenSpacingOperation decides spacing. The same test is repeated in the
            ' multi-selection branch below, so both places agree.
            If aDesignSpace.LabelComponent1.DDCanvas1.canExecuteAnEvenSpacingOperation = True Then
                miEditSpacing.Enabled = True
                tbSpacingHorizontal.Enabled = True
                tbSpacingVertical.Enabled = True
            Else
                miEditSpacing.Enabled = False
                tbSpacingHorizontal.Enabled = False
                tbSpacingVertical.Enabled = False
            End If
            tbRotationRotateClockwise.Enabled = True
            tbRotationRotateCounterCLockwise.Enabled = True
        Else
            miEditAlign.Enabled = False
            miEditSpacing.Enabled = False
            miEditOrder.Enabled = False
            tbAlignBottoms.Enabled = False
            tbAlignCenters.Enabled = False
            tbAlignLefts.Enabled = False
            tbAlignMiddles.Enabled = False
            tbAlignRights.Enabled = False
            tbAlignTops.Enabled = False
            tbSpacingHorizontal.Enabled = False
            tbSpacingVertical.Enabled = False
        End If
        ' Copy, delete and rotate depend on the selection count: zero turns them off, and more
        ' than one turns them on.
        If aDesignSpace.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            ' With exactly one selection, spacing is always off, because there is nothing to space
            ' against.
            If aDesignSpace.LabelComponent1.DDCanvas1.selectedDDComponents.Count = 1 Then
                miEditSpacing.Enabled = False
                tbSpacingHorizontal.Enabled = False
                tbSpacingVertical.Enabled = False
                ' If the single selected component's DdSubComponent1 is the canvas itself, copy,
                ' delete and rotate are disabled. Any other single selection enables them.
                If aDesignSpace.LabelComponent1.DDCanvas1 Is CType(aDesignSpace.LabelComponent1.DDCanvas1.selectedDDComponents.Item(1), DDComponent).DdSubComponent1 Then
                    miEditCopy.Enabled = False
                    tbCopy.Enabled = False
                    miEditDelete.Enabled = False
                    tbDelete.Enabled = False
                    miEditRotate.Enabled = False
                    tbRotationRotateClockwise.Enabled = False
                    tbRotationRotateCounterCLockwise.Enabled = False
                Else
                    miEditCopy.Enabled = True
                    tbCopy.Enabled = True
                    miEditDelete.Enabled = True
                    tbDelete.Enabled = True
                    miEditRotate.Enabled = True
                    tbRotationRotateClockwise.Enabled = True
                    tbRotationRotateCounterCLockwise.Enabled = True
                End If
            Else
                ' With several components selected, spacing is set again by the canvas test, after
                ' the single-selection rule has been ruled out.
                If aDesignSpace.LabelComponent1.DDCanvas1.canExecuteAnEvenSpacingOperation = True Then
                    miEditSpacing.Enabled = True
                    tbSpacingHorizontal.Enabled = True
                    tbSpacingVertical.Enabled = True
                Else
                    miEditSpacing.Enabled = False
                    tbSpacingHorizontal.Enabled = False
                    tbSpacingVertical.Enabled = False
                End If
                miEditCopy.Enabled = True
                tbCopy.Enabled = True
                miEditDelete.Enabled = True
                tbDelete.Enabled = True
                miEditRotate.Enabled = True
                tbRotationRotateClockwise.Enabled = True
                tbRotationRotateCounterCLockwise.Enabled = True
            End If
        Else
            miEditCopy.Enabled = False
            tbCopy.Enabled = False
            miEditDelete.Enabled = False
            tbDelete.Enabled = False
            miEditRotate.Enabled = False
            tbRotationRotateClockwise.Enabled = False
            tbRotationRotateCounterCLockwise.Enabled = False
        End If
        ' Select All is available whenever the canvas contains at least one component, whether or
        ' not anything is selected.
        If (aDesignSpace.LabelComponent1.DDCanvas1.containedDDComponents.Count > 0) Then
            miEditSelectAll.Enabled = True
        Else
            miEditSelectAll.Enabled = False
        End If
        ' Paste follows the canvas's isClipboardFull result, not the system clipboard contents as
        ' such.
        If aDesignSpace.LabelComponent1.DDCanvas1.isClipboardFull() Then
            miEditPaste.Enabled = True
            tbPaste.Enabled = True
        Else
            miEditPaste.Enabled = False
            tbPaste.Enabled = False
        End If

        tbZoomIn.Enabled = True
        tbZoomOut.Enabled = True
        tbAddText.Enabled = True
        tbAddImage.Enabled = True
        tbAddBarcode.Enabled = True
        tbAddBarcode_Aztec.Enabled = True
        tbAddBarcode_QRCode.Enabled = True
        tbAddBarcode_PDF417.Enabled = True
        tbAddBarcode_Maxicode.Enabled = True
        tbAddBarcode_DataMatrix.Enabled = True
        tbADDBarCode_Databar.Enabled = True
        tbAddMicr.Enabled = True
        tbAddLine.Enabled = True
        tbAddShapeEllipse.Enabled = True
        tbAddShapeRectangle.Enabled = True

        ' Undo and redo are set through the form's undoEnabled and redoEnabled properties from the
        ' design space's list counts: an empty list disables the matching command.
        If aDesignSpace.undoListCount = 0 Then
            Me.undoEnabled = False
        Else
            Me.undoEnabled = True
        End If
        If aDesignSpace.redoListCount = 0 Then
            Me.redoEnabled = False
        Else
            Me.redoEnabled = True
        End If
        ' Zoom limits are tested by exact equality. Zoom in stops only when Zoom equals
        ' MaxZoomRatio, and zoom out only when it equals MinZoomRatio.
        If aDesignSpace.Zoom = DesignSpace.MaxZoomRatio Then
            Me.zoomInEnabled = False
        Else
            Me.zoomInEnabled = True
        End If
        If aDesignSpace.Zoom = DesignSpace.MinZoomRatio Then
            Me.zoomOutEnabled = False
        Else
            Me.zoomOutEnabled = True
        End If
        ' The refresh icon is updated from the same form that supplied the design space: aChild
        ' when overrideAllOn is set, else the active child.
        If overrideAllOn = True Then
            updateDB_RefreshIcon(aChild)
        Else
            updateDB_RefreshIcon(Me.ActiveMdiChild)
        End If

    End Sub

    ''' <summary>
    ''' Under Mono a maximized document's window shows copies of the main menu's items, and the
    ''' states set on the originals do not reach them: the copy that opens takes them over.
    ''' </summary>
    Private Sub showMenuStates(ByVal sender As Object, ByVal original As MenuItem)
        ' Recursively copies Enabled, Visible, Checked and Text from each item of original to the
        ' item at the same index in the shown copy. The two menus must list their items in the
        ' same order.
        Dim shown As MenuItem = TryCast(sender, MenuItem)
        ' It returns at once when the sender is not a MenuItem (for example the ribbon on an orb
        ' click) or is the original itself. So only a separate copy gets updated.
        If shown Is Nothing OrElse shown Is original Then Exit Sub
        ' Only indexes present in both menus are synced. For example, a copy with 12 items and an
        ' original with 10 gets its first 10 updated.
        For i As Integer = 0 To Math.Min(shown.MenuItems.Count, original.MenuItems.Count) - 1
            shown.MenuItems(i).Enabled = original.MenuItems(i).Enabled
            shown.MenuItems(i).Visible = original.MenuItems(i).Visible
            shown.MenuItems(i).Checked = original.MenuItems(i).Checked
            shown.MenuItems(i).Text = original.MenuItems(i).Text
            ' The recursion carries states into submenus to any depth, pairing children by index
            ' as well.
            showMenuStates(shown.MenuItems(i), original.MenuItems(i))
        Next
    End Sub

    ''' <summary>
    ''' When the Edit menu opens, its item states are recomputed before they are copied.
    ''' </summary>
    Private Sub miEdit_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEdit.Select
        On Error GoTo ErrorMsg
        ' The recomputation must come first, because showMenuStates copies whatever states
        ' miEdit's items hold at that moment.
        UpdateMainMenuItemsAndToolBarButtons()
        showMenuStates(sender, miEdit)
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemMICR_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Each insert handler below does nothing unless a document is the active child; the new item
    ''' is then added to that document's canvas.
    ''' </summary>
    Private Sub miEditAddItemMICR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemMICR.Click, ribButInsertMICR.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addMICR()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemMICR_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemText.Click, ribButInsertText.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addText()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemText_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemImage.Click, ribButInsertImage.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addImage()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemImage_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Three sources share this handler: the parent barcode menu item, the ribbon button and the
    ''' Linear sub-item.
    ''' </summary>
    Private Sub miEditAddItemBarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemBarcode.Click, ribButInsertBarcode.Click, miEditAddItemBarcodeLinear.Click
        On Error GoTo ErrorMsg
        ' A click on the parent barcode item is ignored, so a linear barcode is added only from
        ' the ribbon button or the Linear sub-item.
        If sender Is miEditAddItemBarcode Then Exit Sub
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_Linear()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcode_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Adds an Aztec barcode to the active document's canvas, with the same active-document guards
    ''' as the other insert handlers.
    ''' </summary>
    Private Sub miEditAddItemBarcodeAztec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemBarcodeAztec.Click, ribButInsertAztecBarcode.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_Aztec()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodeAztec_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodeQRCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemBarcodeQRCode.Click, ribButInsertQRCodeBarcode.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_QRCode()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodeQRCode_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodePDF417_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemBarcodePDF417.Click, ribButInsertPDF417Barcode.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_PDF417()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodePDF417_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodeMaxicode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemBarcodeMaxicode.Click, ribButInsertMaxicodeBarcode.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_Maxicode()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodeMaxicode_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Adds a DataMatrix barcode to the active document's canvas, with the same guards. Errors are
    ''' reported under this handler's own tag.
    ''' </summary>
    Private Sub miEditAddItemBarcodeDataMatrix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAddItemBarcodeDataMatrix.Click, ribButInsertDatamatrixBarcode.Click
        On Error GoTo ErrorMsg
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_DataMatrix()
        Exit Sub
ErrorMsg:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcode_DataMatrix_Click", False, True, 0, Nothing)
    End Sub

End Class 'frmMidaDexMain
