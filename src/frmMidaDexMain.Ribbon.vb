' Switches the main MDI form between a ribbon look and the classic toolbar look, and keeps the
' ribbon in step with the open MDI child documents. setRibbonTheme and setGlass set up the window
' frame, margins and glass, and the SizeChanged, Activated and Paint handlers reapply them. The
' Window tab's document combo is rebuilt from MdiChildren each time it opens, and picking an entry
' activates that child. When a document form is active, addLabelNumberControls places a
' label-number spinner and minimize, restore and close buttons on the ribbon;
' hideLabelNumberControls and showLabelNumberControls remove or reveal them. Quick-access toggles
' are saved through MidaDexApp.showQuickAccessItem under fixed string keys.
Imports System.Windows.Forms.RibbonHelpers
Imports System.Windows.Forms.RibbonHelpers.WinApi
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Security.Cryptography

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

    ''' <summary>
    ''' Sets useRibbonsTheme first, because setGlass at the end reads it to choose ribbon margins
    ''' over zero margins. Layout is suspended for the whole switch so that the toolbars, margins
    ''' and window state change without a relayout after each step.
    ''' </summary>
    Public Sub setRibbonTheme()
        'indicate that we want to use ribbons theme.
        useRibbonsTheme = True
        Me.SuspendLayout()

        ' With AllPaintingInWmPaint set, background erasing is skipped and all drawing happens in
        ' WM_PAINT, so the glass fill done in frmMidaDexMain_Paint is not drawn over.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        If Helper IsNot Nothing Then
            Helper.Ribbon = Me.Ribbon1
        End If

        ' Clearing the main menu leaves the ribbon as the only command surface.
        Me.Menu = Nothing
        'Add ribbon and toolstrips

        If Not ribbonFontsOK Then
            ' ribbonFontsOK makes fixFonts run only once per form, however many times the user
            ' switches back to the ribbon theme.
            fixFonts(Me.Ribbon1)
            Me.ribbonFontsOK = True
        End If

        tbLeftToolBar.Visible = False
        tbTopToolBar.Visible = False

        ' Replaces the renderer's color table with the black table and then overrides four entries
        ' with the same red. addLabelNumberControls reads RibbonBackground later to color its
        ' label, so the two stay matched.
        With CType(Ribbon1.Renderer, RibbonProfessionalRenderer)
            .ColorTable = New RibbonProfesionalRendererColorTableBlack

            .ColorTable.TabBorder = Color.FromArgb(204, 0, 4)
            .ColorTable.PanelTextBackground = Color.Black
            .ColorTable.PanelTextBackgroundSelected = Color.FromArgb(204, 0, 4)
            .ColorTable.RibbonBackground = Color.FromArgb(204, 0, 4)
        End With

        Me.Ribbon1.Visible = True
        Dim borderMargin As Integer = 8
        ' Top margin equals the ribbon caption bar height, and the other three sides use
        ' borderMargin (8).
        Me.Helper.SetMargins(New Padding(borderMargin, CInt(Me.Ribbon1.CaptionBarHeight), borderMargin, borderMargin))
        Me.Helper.MarginsChecked = True

        ' Maximized bounds start 8 pixels above the screen and are 16 pixels taller than the
        ' virtual screen, so the 8-pixel border falls off screen. With a 1920x1080 virtual screen
        ' this gives x 0, y -8, width 1919, height 1096.
        Me.MaximizedBounds = New Rectangle(0, -borderMargin, SystemInformation.VirtualScreen.Width - 1, SystemInformation.VirtualScreen.Height + borderMargin * 2)

        ' Switching away from the current state and back forces Windows to resize the form under
        ' the new MaximizedBounds and margins. The form still ends in the state it started in.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Maximized
            Me.WindowState = FormWindowState.Normal
        End If

        ' The status bar is dropped from the form's controls while the ribbon theme is active.
        Me.Controls.Remove(Me.StatusBar1)

        remaximizeLabels()
        Me.setGlass()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Handles both the classic menu item and the ribbon button, so either one flips the theme. The
    ''' new value is written to MidaDexApp only after the switch, so the next start uses the theme
    ''' now shown.
    ''' </summary>
    Private Sub miViewThemeChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miViewThemeChange.Click, ribButClassicView.Click

        If useRibbonsTheme Then
            Me.setClassicView()
        Else
            Me.setRibbonTheme()
        End If

        MidaDexApp.registryUseRibbonsTheme = useRibbonsTheme

    End Sub

    ''' <summary>
    ''' False until fixFonts has run on Ribbon1; setRibbonTheme sets it to True afterwards.
    ''' </summary>
    Private ribbonFontsOK As Boolean

    ''' <summary>
    ''' Starts False and is set back to True at the end of every SizeChanged. Because of that,
    ''' setGlass runs on each maximized size change except the first one the form sees.
    ''' </summary>
    Private firstResizeSinceMaximizing As Boolean

    ''' <summary>
    ''' Extends the window frame into the client area through DWM, and does nothing unless
    ''' WinApi.IsVista is true. In ribbon mode the margins follow the form padding, with the caption
    ''' bar height added to the third value. In classic mode zero margins give the frame back its
    ''' normal extent.
    ''' </summary>
    Public Sub setGlass()
        If Not WinApi.IsVista Then
            Exit Sub
        End If


        Dim m As MARGINS

        If Me.useRibbonsTheme Then
            m = New MARGINS( _
                Me.Padding.Left, _
                Me.Padding.Right, _
                Me.Padding.Bottom + Me.Ribbon1.CaptionBarHeight, _
                Me.Padding.Bottom)
        Else
            m = New MARGINS(0, 0, 0, 0)
        End If
        DwmExtendFrameIntoClientArea(Me.Handle, m)

        ' Refresh repaints at once, so the Paint handler fills the newly extended area.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Glass margins are applied again on every activation, because the frame extension may not
    ''' survive deactivation.
    ''' </summary>
    Private Sub frmMidaDexMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Me.setGlass()

    End Sub

    ''' <summary>
    ''' Rebuilds the Window tab's combo from scratch, one button per MDI child. Each title gets
    ''' three trailing spaces, and documentListItemSelected trims them off before matching. The
    ''' active child is marked with the same image that quick-access uses for a checked item.
    ''' </summary>
    Private Sub populateRibbonDocumentList()

        Me.ribWindowcmboDocuments.DropDownItems.Clear()
        Dim foundZoomedDoc As Boolean = False
        Dim activeDocumentText As String = ""

        For Each doc As System.Windows.Forms.Form In Me.MdiChildren
            Dim tmpRibbonButton As New RibbonButton(doc.Text & "   ")

            ' A handler is attached to each new button. The old buttons are only dropped by Clear,
            ' and their handlers are not removed.
            AddHandler tmpRibbonButton.MouseUp, AddressOf documentListItemSelected

            If doc Is Me.ActiveMdiChild Then
                tmpRibbonButton.SmallImage = Me.ribButDropDownQuickAccess_Open.Image
                activeDocumentText = doc.Text

                If doc.WindowState = FormWindowState.Maximized Then
                    foundZoomedDoc = True
                End If

            End If

            Me.ribWindowcmboDocuments.DropDownItems.Add(tmpRibbonButton)
        Next

        ' With no MDI children the combo text becomes an empty string.
        Me.ribWindowcmboDocuments.TextBoxText = activeDocumentText

        ' Ribbon-side label-number controls are meant for a maximized active document. If the
        ' active child is not maximized and the controls are on the ribbon, they are removed. The
        ' label and spinner references are then cleared, so a later hideLabelNumberControls call
        ' does nothing.
        If Not foundZoomedDoc Then
            If Not Me.activeDocumentLabelNumber_Label Is Nothing And Me.Ribbon1.Controls.Contains(Me.activeDocumentLabelNumber_Label) Then
                hideLabelNumberControls()
                Me.activeDocumentLabelNumber_Label = Nothing
                Me.activeDocumentLabelNumber_NumericUpDown = Nothing
            End If
        End If


    End Sub

    ''' <summary>
    ''' The list is rebuilt when the drop-down opens and when the Window tab becomes active, so
    ''' titles and the active marker are current each time they are seen.
    ''' </summary>
    Private Sub ribWindowcmboDocuments_DropDownShowing(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWindowcmboDocuments.DropDownShowing
        Me.populateRibbonDocumentList()
    End Sub

    Private Sub ribTabWindow_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribTabWindow.ActiveChanged
        Me.populateRibbonDocumentList()
    End Sub

    ''' <summary>
    ''' Matches children by exact title after trimming. If two children share a title, each one is
    ''' activated in turn and the last one stays active. Choosing the entry that is already active
    ''' returns early without changing the combo text.
    ''' </summary>
    Private Sub documentListItemSelected(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf (sender) Is RibbonButton Then
            Dim btn As RibbonButton
            btn = CType(sender, RibbonButton)
            Dim selectedText As String = btn.Text.Trim

            If Me.ActiveMdiChild.Text = selectedText Then
                Exit Sub
            End If

            For Each doc As System.Windows.Forms.Form In Me.MdiChildren
                If doc.Text = selectedText Then
                    doc.Activate()
                End If
            Next

            Me.ribWindowcmboDocuments.TextBoxText = selectedText
        Else
            ' Only RibbonButton senders are expected, because populateRibbonDocumentList only
            ' attaches this handler to those.
            MsgBox("frmRibbonComboMDISelection_Changed called by some unknowns sender: " & sender.ToString)
        End If
    End Sub

    ''' <summary>
    ''' While the ribbon is visible, the whole form area is prepared for glass before the child
    ''' controls draw.
    ''' </summary>
    Private Sub frmMidaDexMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Ribbon1.Visible Then
            WinApi.FillForGlass(e.Graphics, New Rectangle(0, 0, Width, Height))
        End If
    End Sub

    Private Sub frmMidaDexMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.MaximizeBox = True
    End Sub

    ''' <summary>
    ''' The combo's text box grows with the form and leaves 260 pixels for the rest of the ribbon.
    ''' Example: Width 1000 with the panel's left edge at 300 gives 1000 &gt; 540, so the width is
    ''' 740. Otherwise it falls back to 200.
    ''' </summary>
    Private Sub frmMidaDexMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.WindowState = FormWindowState.Maximized AndAlso firstResizeSinceMaximizing Then
            Me.setGlass()
            firstResizeSinceMaximizing = False
        End If
        firstResizeSinceMaximizing = True

        If Ribbon1.Visible Then
            If Me.Width > Me.ribPannelWindowOpenDocs.Bounds.Left + 240 Then
                Me.ribWindowcmboDocuments.TextBoxWidth = Me.Width - 260
            Else
                Me.ribWindowcmboDocuments.TextBoxWidth = 200
            End If
        End If
    End Sub

#Region "Quick Access Toolbars"
    ''' <summary>
    ''' Each handler here toggles one quick-access button and mirrors its state in the drop-down.
    ''' The Open entry's Image serves as the checked marker and the New entry's Image as the
    ''' unchecked marker. Clearing the toolbar button's SmallImage hides its icon, and its Image
    ''' still holds the icon so that it can be restored. The new state is saved under the same key
    ''' used in initializeQuickAccessToolBar.
    ''' </summary>
    Private Sub ribButDropDownQuickAccess_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_New.Click
        Me.ribButQuickAccessNew.Visible = Not Me.ribButQuickAccessNew.Visible

        If Me.ribButQuickAccessNew.Visible Then
            ribButDropDownQuickAccess_New.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessNew.SmallImage = ribButQuickAccessNew.Image
        Else
            ribButDropDownQuickAccess_New.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessNew.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("New") = ribButQuickAccessNew.Visible
    End Sub
    Private Sub ribButDropDownQuickAccess_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Open.Click
        Me.ribButQuickAccessOpen.Visible = Not Me.ribButQuickAccessOpen.Visible

        If Me.ribButQuickAccessOpen.Visible Then
            ribButDropDownQuickAccess_Open.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessOpen.SmallImage = ribButQuickAccessOpen.Image
        Else
            ribButDropDownQuickAccess_Open.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessOpen.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Open") = ribButQuickAccessOpen.Visible
    End Sub
    Private Sub ribButDropDownQuickAccess_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Save.Click
        Me.ribButQuickAccessSave.Visible = Not Me.ribButQuickAccessSave.Visible

        If Me.ribButQuickAccessSave.Visible Then
            ribButDropDownQuickAccess_Save.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessSave.SmallImage = ribButQuickAccessSave.Image
        Else
            ribButDropDownQuickAccess_Save.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessSave.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Save") = ribButQuickAccessSave.Visible
    End Sub
    Private Sub ribButDropDownQuickAccess_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_SaveAs.Click
        Me.ribButQuickAccessSaveAs.Visible = Not Me.ribButQuickAccessSaveAs.Visible

        If Me.ribButQuickAccessSaveAs.Visible Then
            ribButDropDownQuickAccess_SaveAs.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessSaveAs.SmallImage = ribButQuickAccessSaveAs.Image
        Else
            ribButDropDownQuickAccess_SaveAs.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessSaveAs.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("SaveAs") = ribButQuickAccessSaveAs.Visible
    End Sub
    Private Sub ribButDropDownQuickAccess_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Print.Click
        Me.ribButQuickAccessPrint.Visible = Not Me.ribButQuickAccessPrint.Visible

        If Me.ribButQuickAccessPrint.Visible Then
            ribButDropDownQuickAccess_Print.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessPrint.SmallImage = ribButQuickAccessPrint.Image
        Else
            ribButDropDownQuickAccess_Print.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessPrint.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Print") = ribButQuickAccessPrint.Visible
    End Sub
    Private Sub ribButDropDownQuickAccess_PrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_PrintPreview.Click
        Me.ribButQuickAccessPrintPreview.Visible = Not Me.ribButQuickAccessPrintPreview.Visible

        If Me.ribButQuickAccessPrintPreview.Visible Then
            ribButDropDownQuickAccess_PrintPreview.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessPrintPreview.SmallImage = ribButQuickAccessPrintPreview.Image
        Else
            ribButDropDownQuickAccess_PrintPreview.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessPrintPreview.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("PrintPreview") = ribButQuickAccessPrintPreview.Visible
    End Sub
    Private Sub ribButDropDownQuickAccess_Undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Undo.Click
        Me.ribButQuickAccessUndo.Visible = Not Me.ribButQuickAccessUndo.Visible

        If Me.ribButQuickAccessUndo.Visible Then
            ribButDropDownQuickAccess_Undo.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessUndo.SmallImage = ribButQuickAccessUndo.Image
        Else
            ribButDropDownQuickAccess_Undo.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessUndo.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Undo") = ribButQuickAccessUndo.Visible
    End Sub
    Private Sub ribButDropDownQuickAccess_Redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Redo.Click
        Me.ribButQuickAccessRedo.Visible = Not Me.ribButQuickAccessRedo.Visible

        If Me.ribButQuickAccessRedo.Visible Then
            ribButDropDownQuickAccess_Redo.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessRedo.SmallImage = ribButQuickAccessRedo.Image
        Else
            ribButDropDownQuickAccess_Redo.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessRedo.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Redo") = ribButQuickAccessRedo.Visible
    End Sub

#End Region

    ''' <summary>
    ''' Applies the saved quick-access choices at start. The three arrays are matched by index, so a
    ''' new button needs an entry at the same position in all three, and its key must match the one
    ''' its click handler saves.
    ''' </summary>
    Private Sub initializeQuickAccessToolBar()
        Dim classicButtons() As String = {"New", "Open", "Save", "SaveAs", "Print", "PrintPreview", "Undo", "Redo"}
        Dim ribButLargeQuickAccess() As RibbonButton = {Me.ribButQuickAccessNew, Me.ribButQuickAccessOpen, Me.ribButQuickAccessSave, Me.ribButQuickAccessSaveAs, Me.ribButQuickAccessPrint, Me.ribButQuickAccessPrintPreview, Me.ribButQuickAccessUndo, Me.ribButQuickAccessRedo}
        Dim ribButDropDownQuickAccess() As RibbonButton = {Me.ribButDropDownQuickAccess_New, Me.ribButDropDownQuickAccess_Open, Me.ribButDropDownQuickAccess_Save, Me.ribButDropDownQuickAccess_SaveAs, Me.ribButDropDownQuickAccess_Print, Me.ribButDropDownQuickAccess_PrintPreview, Me.ribButDropDownQuickAccess_Undo, Me.ribButDropDownQuickAccess_Redo}

        For i As Integer = 0 To ribButLargeQuickAccess.Length - 1
            ' Each button's icon is copied into Image before SmallImage can be cleared, so a
            ' hidden button can get its icon back later.
            ribButLargeQuickAccess(i).Image = ribButLargeQuickAccess(i).SmallImage

            If MidaDexApp.showQuickAccessItem(classicButtons(i)) Then
                ribButLargeQuickAccess(i).Visible = True
                ribButDropDownQuickAccess(i).SmallImage = ribButDropDownQuickAccess_Open.Image

            Else
                ribButLargeQuickAccess(i).Visible = False
                ribButLargeQuickAccess(i).SmallImage = Nothing
                ribButDropDownQuickAccess(i).SmallImage = ribButDropDownQuickAccess_New.Image
            End If

        Next

    End Sub

    ''' <summary>
    ''' These five controls are created together by addLabelNumberControls and replaced on each
    ''' call. hideLabelNumberControls and showLabelNumberControls assume all five are set whenever
    ''' the label is set.
    ''' </summary>
    Public activeDocumentLabelNumber_Label As System.Windows.Forms.Label
    Public activeDocumentLabelNumber_NumericUpDown As System.Windows.Forms.NumericUpDown
    Public activeDocument_Close As System.Windows.Forms.Button
    Public activeDocument_MinimizeView As System.Windows.Forms.Button
    Public activeDocument_NormalView As System.Windows.Forms.Button

    ''' <summary>
    ''' Minimizing or restoring the child takes it out of the maximized view that the ribbon-side
    ''' controls stand in for, so the controls are removed as well. If no child is active, nothing
    ''' happens.
    ''' </summary>
    Public Sub setActiveWindowToMinimize(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
        Me.hideLabelNumberControls()
    End Sub
    Public Sub setActiveWindowToNormal(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        Me.ActiveMdiChild.WindowState = FormWindowState.Normal
        Me.hideLabelNumberControls()
    End Sub

    ''' <summary>
    ''' Throws away the previous set of controls and builds new ones for doc. Layout runs right to
    ''' left from the ribbon's right edge. Example with a ribbon width of 800: close at left 778,
    ''' restore at 758 and minimize at 738. With a 50-pixel spinner the spinner sits at 800-50-2-60
    ''' = 688. With an 80-pixel label the label sits at 800-80-50-15-60 = 595.
    ''' </summary>
    Public Sub addLabelNumberControls(ByVal doc As frmMidaDexDocument)
        ' The vertical position is offset by 23 pixels from the document's own label, and the
        ' buttons and spinner then shift up a little from there.
        Dim verticalTop As Integer = 23 + doc.lblLabelNumber.Top

        Me.Ribbon1.Controls.Remove(activeDocumentLabelNumber_Label)
        Me.Ribbon1.Controls.Remove(activeDocumentLabelNumber_NumericUpDown)
        Me.Ribbon1.Controls.Remove(activeDocument_MinimizeView)
        Me.Ribbon1.Controls.Remove(activeDocument_NormalView)
        Me.Ribbon1.Controls.Remove(activeDocument_Close)
        ' Old controls are removed from the ribbon before being disposed, and null references are
        ' skipped, so the first call works with no earlier set.
        If activeDocumentLabelNumber_Label IsNot Nothing Then activeDocumentLabelNumber_Label.Dispose()
        If activeDocumentLabelNumber_NumericUpDown IsNot Nothing Then activeDocumentLabelNumber_NumericUpDown.Dispose()
        If activeDocument_MinimizeView IsNot Nothing Then activeDocument_MinimizeView.Dispose()
        If activeDocument_NormalView IsNot Nothing Then activeDocument_NormalView.Dispose()
        If activeDocument_Close IsNot Nothing Then activeDocument_Close.Dispose()

        Dim tmpButtonClose As New Button
        tmpButtonClose.Size = New Size(20, 20)
        tmpButtonClose.Left = Me.Ribbon1.Width - tmpButtonClose.Width - 2
        tmpButtonClose.Top = verticalTop - 2

        tmpButtonClose.BackColor = Color.Black
        tmpButtonClose.ForeColor = Color.White
        tmpButtonClose.Text = "X"

        ' Close reuses the File-menu handler, so it behaves like File, Close.
        AddHandler tmpButtonClose.Click, AddressOf Me.miFileClose_Click

        Dim tmpButtonNormalView As New Button
        tmpButtonNormalView.Size = New Size(20, 20)
        tmpButtonNormalView.Left = Me.Ribbon1.Width - tmpButtonNormalView.Width - tmpButtonClose.Width - 2
        tmpButtonNormalView.Top = verticalTop - 2

        tmpButtonNormalView.BackColor = Color.Black
        tmpButtonNormalView.ForeColor = Color.White
        tmpButtonNormalView.Text = ChrW(&H2750)

        AddHandler tmpButtonNormalView.Click, AddressOf Me.setActiveWindowToNormal

        Dim tmpButtonMinimizeView As New Button
        tmpButtonMinimizeView.Size = New Size(20, 20)
        tmpButtonMinimizeView.Left = Me.Ribbon1.Width - tmpButtonMinimizeView.Width - tmpButtonNormalView.Width - tmpButtonClose.Width - 2
        tmpButtonMinimizeView.Top = verticalTop - 2

        tmpButtonMinimizeView.BackColor = Color.Black
        tmpButtonMinimizeView.ForeColor = Color.White
        tmpButtonMinimizeView.Text = "_"

        AddHandler tmpButtonMinimizeView.Click, AddressOf Me.setActiveWindowToMinimize

        Dim tmpLabel As New Label
        tmpLabel.Top = verticalTop
        tmpLabel.Font = doc.lblLabelNumber.Font
        tmpLabel.AutoSize = True
        tmpLabel.TextAlign = doc.lblLabelNumber.TextAlign
        tmpLabel.Text = doc.lblLabelNumber.Text
        tmpLabel.Left = Me.Ribbon1.Width - doc.lblLabelNumber.Width - doc.nudCurrentLabelNumber.Width - 15 - tmpButtonClose.Width - tmpButtonMinimizeView.Width - tmpButtonNormalView.Width

        tmpLabel.ForeColor = Color.White
        tmpLabel.BackColor = CType(Me.Ribbon1.Renderer, RibbonProfessionalRenderer).ColorTable.RibbonBackground

        Dim tmpNumericUpDown As New NumericUpDown
        tmpNumericUpDown.Left = Me.Ribbon1.Width - doc.nudCurrentLabelNumber.Width - 2 - tmpButtonClose.Width - tmpButtonMinimizeView.Width - tmpButtonNormalView.Width
        tmpNumericUpDown.Top = verticalTop - 3
        tmpNumericUpDown.Minimum = doc.nudCurrentLabelNumber.Minimum
        tmpNumericUpDown.Maximum = doc.nudCurrentLabelNumber.Maximum
        ' Minimum and Maximum are set before Value, so Value falls within the document's range.
        ' The ValueChanged handler is attached only after Value is set, so setup does not feed a
        ' change back to the document. After that, each spin runs the document's own handler.
        tmpNumericUpDown.Value = doc.nudCurrentLabelNumber.Value
        tmpNumericUpDown.Width = doc.nudCurrentLabelNumber.Width
        tmpNumericUpDown.Text = doc.nudCurrentLabelNumber.Value.ToString
        AddHandler tmpNumericUpDown.ValueChanged, AddressOf doc.nudCurrentLabelNumber_ValueChanged

        Me.Ribbon1.Controls.Add(tmpNumericUpDown)
        Me.Ribbon1.Controls.Add(tmpLabel)
        Me.Ribbon1.Controls.Add(tmpButtonMinimizeView)
        Me.Ribbon1.Controls.Add(tmpButtonNormalView)
        Me.Ribbon1.Controls.Add(tmpButtonClose)

        activeDocumentLabelNumber_Label = tmpLabel
        activeDocumentLabelNumber_NumericUpDown = tmpNumericUpDown
        Me.activeDocument_MinimizeView = tmpButtonMinimizeView
        Me.activeDocument_NormalView = tmpButtonNormalView
        Me.activeDocument_Close = tmpButtonClose
    End Sub

    ''' <summary>
    ''' Removes the controls from the ribbon but keeps the references and does not dispose them.
    ''' addLabelNumberControls disposes them on its next run.
    ''' </summary>
    Public Sub hideLabelNumberControls()
        If Not Me.activeDocumentLabelNumber_Label Is Nothing Then
            Me.activeDocumentLabelNumber_Label.Visible = False
            Me.activeDocumentLabelNumber_NumericUpDown.Visible = False
            Me.activeDocument_MinimizeView.Visible = False
            Me.activeDocument_NormalView.Visible = False
            Me.activeDocument_Close.Visible = False

            'hide the contorls again:
            Me.Ribbon1.Controls.Remove(Me.activeDocumentLabelNumber_Label)
            Me.Ribbon1.Controls.Remove(Me.activeDocumentLabelNumber_NumericUpDown)
            Me.Ribbon1.Controls.Remove(Me.activeDocument_MinimizeView)
            Me.Ribbon1.Controls.Remove(Me.activeDocument_NormalView)
            Me.Ribbon1.Controls.Remove(Me.activeDocument_Close)
        End If
    End Sub

    ''' <summary>
    ''' Only sets Visible. Controls already removed by hideLabelNumberControls stay off the ribbon
    ''' until addLabelNumberControls adds a new set.
    ''' </summary>
    Public Sub showLabelNumberControls()
        If Not Me.activeDocumentLabelNumber_Label Is Nothing Then
            Me.activeDocumentLabelNumber_Label.Visible = True
            Me.activeDocumentLabelNumber_NumericUpDown.Visible = True
            Me.activeDocument_MinimizeView.Visible = True
            Me.activeDocument_NormalView.Visible = True
            Me.activeDocument_Close.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Handles ActiveTabChanged, not TabIndexChanged. On every tab switch it rebuilds the controls
    ''' for the active document, and does nothing when the active child is not a document form.
    ''' </summary>
    Private Sub Ribbon1_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ribbon1.ActiveTabChanged
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Me.addLabelNumberControls(CType(Me.ActiveMdiChild, frmMidaDexDocument))
        End If
    End Sub

    ''' <summary>
    ''' Deactivation repaints the ribbon, so its look matches the inactive window.
    ''' </summary>
    Private Sub frmMidaDexDocument_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Me.Ribbon1.Visible Then
            Me.Ribbon1.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' The Home tab is shown only while a document form is the active child. If Home was the
    ''' current tab when it is hidden, Tools becomes current first, so a hidden tab is never left
    ''' selected.
    ''' </summary>
    Private Sub frmMidaDexMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        If Me.Ribbon1.Visible Then
            Dim docActive As Boolean = TypeOf Me.ActiveMdiChild Is frmMidaDexDocument

            If Not docActive Then
                If Me.Ribbon1.ActiveTab Is ribTabHome Then
                    Me.Ribbon1.ActiveTab = Me.ribTabTools
                End If
                Me.ribTabHome.Visible = False
            Else
                Me.ribTabHome.Visible = True
            End If

            ' The tab-change handling is run directly with Nothing arguments after Home's
            ' visibility is settled, so it sees the final tab layout.
            Me.Ribbon1_ActiveTabChanged(Nothing, Nothing)
            Me.Ribbon1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Explicit values skip some integers, so each member is a fixed number rather than its
    ''' position. Keep the existing numbers when adding members.
    ''' </summary>
    Private Enum toolbarAlignmentButtons As Integer
        ButtonAlignLefts = 0
        ButtonAlignCenter_VerticalMiddle = 1
        ButtonAlignRight = 2
        ButtonAlignTop = 4
        ButtonAlignMiddle_HorizontalMiddle = 5
        ButtonAlignBottom = 6
        ButtonRotationClockwise90 = 8
        ButtonRotationCounterClockwise90 = 9
        ButtonSpacingHorizontal = 11
        ButtonSpacingVertical = 12
    End Enum

    ''' <summary>
    ''' As with the alignment enum, values are set one by one and have gaps, so reordering or
    ''' inserting members must not renumber the existing ones.
    ''' </summary>
    Private Enum toolbarMainButtons As Integer
        ButtonNew = 0
        ButtonOpen = 1
        ButtonSave = 2
        ButtonPrint = 4
        ButtonPrintPreview = 5
        ButtonUndo = 7
        ButtonRedo = 8
        ButtonCopy = 10
        ButtonPaste = 11
        ButtonZoomIn = 13
        ButtonZoomOut = 14
        ButtonAddText = 16
        ButtonAddImage = 17
        ButtonAddBarcode = 18
        ButtonADDBarcode_PDF417 = 19
        ButtonADDBarcode_Maxicode = 20
        ButtonADDBarcode_DataMatrix = 21
        ButtonADDBarcode_Aztec = 22
        ButtonADDBarcode_QRCode = 23
        ButtonADDBarCode_Databar = 24
        ButtonAddMICR = 25
        ButtonRFID = 26
        ButtonAddLine = 27
        ButtonAddEllipse = 28
        ButtonAddRectangle = 29
        ButtonDelete = 31
        ButtonDBRefreshSeperator = 32
        ButtonDBRefresh = 33
    End Enum

End Class
