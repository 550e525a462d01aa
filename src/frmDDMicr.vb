' Property page that loads a DDMicr subcomponent's text settings into controls, lets the user pick
' either the fixed "MICR: E-13" entry or an installed font family, and writes the choices back.
' ReInitializePropertyPageValues fills the controls, and FillComboBoxFontName rebuilds the font
' list. Selecting an entry drives updateExampleText, which switches between MICR controls
' (intensity, spacing, rendered image preview) and ordinary font controls (size trackbar,
' justification, sizing mode, text preview). Edits stay in the controls, tmpFontColor and the
' form's own MICR control until applyAll calls applyTextTab. applyTextTab takes the font name and
' style from lblExampleText, so updateExampleText must have run for the current selection first.
Imports MidaDex.Windows.Forms.MICRControl
Imports MidaDex.MidaDexApp

Public Class frmDDMicr
    Inherits frmDDLinkedSubComponent

    ''' <summary>
    ''' Color chosen on the page but not yet applied: ReInitializePropertyPageValues loads it from
    ''' the subcomponent, butFontColor_Click replaces it only on OK, and applyTextTab copies it to
    ''' FontColor.
    ''' </summary>
    Private tmpFontColor As Color
    ''' <summary>
    ''' The form's own MICR control, used only to render the preview in pbExampleMicr. It is
    ''' separate from the subcomponent's MICRControl1, so preview changes reach the subcomponent
    ''' only when applyTextTab sets that control from the same page values.
    ''' </summary>
    Friend WithEvents myMICRControl1 As New MidaDex.Windows.Forms.MICRControl.MICRControl

    Public Sub New()
        MyBase.New()
        ' Any error during designer setup jumps to L0 and is reported through Debugger.errorOut
        ' instead of escaping the constructor.
        On Error GoTo L0
        Debugger.traceOut("IN-frmDDText:New")

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:New", False, True, 0, Nothing)
        Debugger.traceOut("OUT-frmDDText:New")
    End Sub

    Public Sub New(ByVal m As DDMicr)
        Me.New()
        ' The subcomponent is stored only after InitializeComponent has built the controls; this
        ' constructor doesn't copy its values into them, ReInitializePropertyPageValues does.
        myDDSubComponent = m
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        ' Base pages are refreshed first, and only when asked, before this page reads the DDMicr
        ' fields.
        If ParentPagesToo Then
            MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        End If

        Dim m As DDMicr = myDDSubComponent
        tmpFontColor = m.FontColor
        ' A justification outside the three cases leaves all three radio buttons as they were.
        Select Case m.Justification
            Case TextJustificationTypes.Left
                rbJustificationLeft.Checked = True
            Case TextJustificationTypes.Center
                rbJustificationCenter.Checked = True
            Case TextJustificationTypes.Right
                rbJustificationRight.Checked = True
        End Select
        ' With UseFonts off an empty name is passed, so no listed family matches and the first
        ' entry, "MICR: E-13", stays selected; a family that isn't in the list ends the same way.
        If m.UseFonts Then
            FillComboBoxFontName(m.mFont.Name)
        Else
            FillComboBoxFontName("")
        End If

        nbCharacterSpacing.Text = CType(myDDSubComponent, DDMicr).MICRControl1.CharacterSpacing.ToString
        ' Only Maximum and Minimum map to their own entries; any other intensity is shown as
        ' "Nominal".
        If CType(myDDSubComponent, DDMicr).MICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Maximum Then
            cmboIntensity.Text = "Maximum"
        ElseIf CType(myDDSubComponent, DDMicr).MICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Minimum Then
            cmboIntensity.Text = "Minimum"
        Else
            cmboIntensity.Text = "Nominal"
        End If

        ' Setting the list's index inside FillComboBoxFontName already ran the preview once,
        ' before spacing and intensity were loaded, so it runs again here with all values in
        ' place.
        updateExampleText()

        ' Any value other than True selects shrink-to-text.
        If m.AutoSizeHorizontally = True Then
            rbAutoSizeHorizontally.Checked = True
        Else
            rbShrinkToText.Checked = True
        End If
        ' The trackbar holds hundredths of a point. 12.5 pt becomes 1250, and its range of 1100 to
        ' 1300 covers 11 to 13 pt. A size outside it is shown at the nearer end.
        TrackBarSize.Value = Math.Min(Math.Max(CType(CType(myDDSubComponent, DDMicr).mFont.Size * 100, Integer), TrackBarSize.Minimum), TrackBarSize.Maximum)
        ' Unlike the trackbar, the size box shows the font size unclamped.
        nbFontSize.Text = CType(myDDSubComponent, DDMicr).mFont.Size

        hidePreviewWindowIfTextIsTooBig()

        'Disable certain componentes that we decided won't be necessary to display, but rather than remove them from this script (incase we ever decide to not turn them off),
        'we will just disable them initially.
        ckAutoSizeText_CheckedChanged(Nothing, Nothing)

    End Sub

    Public ReadOnly Property get_TextTabPage() As TabPage
        Get
            Return tpFont_Color
        End Get
    End Property
    ''' <summary>
    ''' The selected entry decides the mode: one starting with "MICR:" turns fonts off and sets only
    ''' intensity and spacing on d's MICR control, while any other entry rebuilds d's font and sets
    ''' justification and sizing, which MICR mode leaves untouched. The color is written in both
    ''' modes. There is no local error handler, so a failing conversion such as CSng on non-numeric
    ''' spacing goes to the caller.
    ''' </summary>
    Public Overloads Sub applyTextTab(ByRef d As DDMicr, Optional ByVal ApplyLinkedDDBarcodeDataToo As Boolean = False)
        d.FontColor = tmpFontColor

        Dim fontname As String = ""
        ' With nothing selected the name stays empty, which doesn't start with "MICR:", so the
        ' font branch runs.
        If cmboFontNames.SelectedIndex <> -1 Then fontname = CStr(cmboFontNames.Items.Item(cmboFontNames.SelectedIndex))

        If fontname.StartsWith("MICR:") Then
            'MICR Fonts
            d.UseFonts = False
            If cmboIntensity.Text = "Maximum" Then
                d.MICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Maximum
            ElseIf cmboIntensity.Text = "Minimum" Then
                d.MICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Minimum
            Else
                d.MICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Nominal
            End If
            d.MICRControl1.CharacterSpacing = CSng(nbCharacterSpacing.Text)
        Else
            d.UseFonts = True

            ' The size comes from the trackbar, e.g. 1250 gives 12.5 pt; nbFontSize isn't read.
            Dim tmpSize As Single = d.mFont.Size
            tmpSize = CSng(TrackBarSize.Value / 100)
            ' The old font is disposed before its reference is replaced, releasing its resources.
            ' The name and style come from lblExampleText, which updateExampleText set from the
            ' selected entry.
            d.mFont.Dispose()
            d.mFont = New Font(lblExampleText.Font.Name, tmpSize, lblExampleText.Font.Style)

            If rbJustificationCenter.Checked = True Then
                d.Justification = TextJustificationTypes.Center
            ElseIf rbJustificationLeft.Checked = True Then
                d.Justification = TextJustificationTypes.Left
            ElseIf rbJustificationRight.Checked = True Then
                d.Justification = TextJustificationTypes.Right
            End If

            ' The four flags are cleared, then one of AutoSizeHorizontally or ShrinkToText is set
            ' from the radio buttons.
            d.AutoSizeHorizontally = False
            d.AutoWordWrap = False
            d.StretchableVertically = False
            d.StretchableHorizontally = False

            If rbAutoSizeHorizontally.Checked = True Then
                d.AutoSizeHorizontally = True
            Else
                d.ShrinkToText = True
            End If

        End If

        ' Linked data is applied only on request; applyAll calls this with the default False.
        If ApplyLinkedDDBarcodeDataToo Then
            applyDDLinkedSubComponentHelper(d)
        End If

    End Sub
    ''' <summary>
    ''' Applies this page first, then the base class's pages. An error raised inside applyTextTab
    ''' also lands at L0 here, which skips MyBase.applyAll.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo L0

        applyTextTab(CType(myDDSubComponent, DDMicr))
        MyBase.applyAll()

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:applyAll", False, True, 0, Nothing)
    End Sub

    Private Sub butFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFontColor.Click
        On Error GoTo L0
        Debugger.traceOut("IN-frmDDText:butFontColor_Click")
        ' Seeded with the pending color, so cancelling leaves it unchanged.
        ColorDialog1.Color = tmpFontColor
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            tmpFontColor = ColorDialog1.Color
        End If

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:butFontColor_Click", False, True, 0, Nothing)
        Debugger.traceOut("OUT-frmDDText:butFontColor_Click")
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch with the fixed "MICR: E-13" entry first as the default
    ''' selection. An installed family is listed only if its uppercased first 15 or 16 characters
    ''' equal one of two fixed strings, and a listed family whose name equals selectFontName becomes
    ''' the selection. Setting SelectedIndex at the end raises SelectedIndexChanged when the index
    ''' changes, which refreshes the preview.
    ''' </summary>
    Private Sub FillComboBoxFontName(ByVal selectFontName As String)

        Dim includeStandardMICRE_13 As Boolean = False

        On Error GoTo L0
        Debugger.traceOut("IN-frmDDMicr:FillComboBoxFontName")

        ' Clearing drops the selection to -1; updateExampleText ignores that state.
        cmboFontNames.Items.Clear()
        Dim tmpFontName As System.Drawing.FontFamily
        Dim defaultFontName As String
        Dim myInstalledFontCollection As New System.Drawing.Text.InstalledFontCollection

        Dim loadE13 As Boolean
        Dim selectedItem As Integer = -1

        cmboFontNames.Items.Add("MICR: E-13")
        ' Index 0 stays selected unless a listed family matches selectFontName below.
        selectedItem = 0

        'Load other fonts
        loadE13 = False
        defaultFontName = ""
        Dim ExactlyMatchedFont As Boolean = False
        For Each tmpFontName In myInstalledFontCollection.Families
            ' The first installed family's name is kept as a fallback.
            If defaultFontName = "" Then defaultFontName = tmpFontName.GetName(0)

            ' GetName(0) reads the family name for language id 0. Left returns the whole name when
            ' it is shorter than the count, so the comparison uses either the full uppercased name
            ' or its first 15 or 16 characters.
            If UCase(Strings.Left(tmpFontName.GetName(0), 15)) = "MIDADEXMIC" Or UCase(Strings.Left(tmpFontName.GetName(0), 16)) = "MIDADEXSMIC" Then
                cmboFontNames.Items.Add(tmpFontName.GetName(0))
                If tmpFontName.GetName(0) = selectFontName Then selectedItem = cmboFontNames.Items.Count - 1
                ' Records that at least one family passed the filter.
                loadE13 = True
            End If

            ' Exact matches are tracked across all families, listed or not.
            If tmpFontName.GetName(0) = selectFontName Then ExactlyMatchedFont = True

        Next

        If includeStandardMICRE_13 And loadE13 AndAlso Not CType(myDDSubComponent, DDMicr).UseFonts Then
            selectedItem = cmboFontNames.Items.Count
            cmboFontNames.Items.Add("MICR: E-13")
        End If

        'Check to see if the font is found on the local system and alert the user.
        If 0 And loadE13 = False And Not promptedToGetFonts Then
            Dim frm As New Form
            Dim lbl1 As New LinkLabel
            Dim lbl2 As New LinkLabel

            frm.Controls.Add(lbl1)
            frm.Controls.Add(lbl2)

            lbl1.AutoSize = True
            lbl2.AutoSize = True
            lbl1.Text = "No MidaDex MICR fonts were detected on this PC, therefore this software will be unable to create proper MICR symbols."
            lbl2.Text = "To enable MICR, install the MidaDex MICR fonts."

            lbl1.Left = 10
            lbl1.Top = 10

            lbl2.Left = 10
            lbl2.Top = lbl1.Top + lbl1.Height + 5

            lbl1.LinkArea = New LinkArea(3, 23)
            lbl2.LinkArea = New LinkArea(28, 23)

            AddHandler lbl1.LinkClicked, AddressOf getFonts
            AddHandler lbl2.LinkClicked, AddressOf getFonts

            frm.ClientSize = New Size(lbl1.Width + 20, lbl2.Top + lbl2.Height + 25)
            frm.ShowInTaskbar = False
            frm.StartPosition = FormStartPosition.CenterParent
            frm.FormBorderStyle = FormBorderStyle.FixedToolWindow
            frm.ShowDialog(Me)
            promptedToGetFonts = True

        End If

        If selectedItem = -1 Then
            If cmboFontNames.Items.Count > 0 Then
                If UCase(selectFontName).IndexOf("MIDADEX") = 0 Then MsgBox(selectFontName & " not found on this system. Defaulting to " & cmboFontNames.Items(0).ToString)
                selectedItem = 0
            Else
                If ExactlyMatchedFont Then
                    cmboFontNames.Items.Add(selectFontName)
                Else
                    cmboFontNames.Items.Add(defaultFontName)
                End If
                selectedItem = 0
            End If
        End If

        cmboFontNames.SelectedIndex = selectedItem


        ' A count of 1 means no installed family passed the filter and only the MICR entry is
        ' listed. The list is then disabled and stretched across the tab control with equal
        ' margins, and the intensity and spacing controls move to x 200 with matching widths.
        If cmboFontNames.Items.Count = 1 Then
            cmboIntensity.Left = 200
            nbCharacterSpacing.Left = 200
            nbCharacterSpacing.Width = cmboIntensity.Width

            cmboFontNames.Height = 22

            cmboFontNames.Enabled = False
            cmboFontNames.Width = Me.TabControl1.Width - (2 * cmboFontNames.Left)
            cmboFontNames.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        Else
            ' This height is overridden in frmDDMicr_Resize whenever the size trackbar is visible.
            cmboFontNames.Height = 152
            cmboFontNames.Visible = True
            lblFontName.Visible = True
        End If


        Exit Sub
L0:
        Debugger.errorOut("frmDDMicr:FillComboBoxFontName", False, True, 0, Nothing)
        Debugger.traceOut("OUT-frmDDMicr:FillComboBoxFontName")
    End Sub
    ''' <summary>
    ''' Opens a web page in a browser, then closes the form that hosts the clicked link label; the
    ''' sender must be a control whose parent is a Form.
    ''' </summary>
    Public Sub getFonts(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Browser.Open("http://www.fonts-vendor.example/micr-fonts/e13b/", "")
        CType(CType(sender, Control).Parent, Form).Close()
    End Sub
    Private Sub cmboFontNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboFontNames.SelectedIndexChanged
        On Error GoTo L0
        Debugger.traceOut("IN-frmDDText:cmboFontNames_SelectedIndexChanged")
        ' Each selection change switches the visible controls and refreshes the preview.
        updateExampleText()

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:cmboFontNames_SelectedIndexChanged", False, True, 0, Nothing)
        Debugger.traceOut("OUT-frmDDText:cmboFontNames_SelectedIndexChanged")
    End Sub
    ''' <summary>
    ''' monospacefont below is True for any entry not starting with "MICR:" and selects which set of
    ''' controls and which preview is shown.
    ''' </summary>
    Private Sub updateExampleText()
        On Error GoTo L0
        Debugger.traceOut("IN-frmDDText:updateExampleText")

        ' Index -1 occurs while the list is cleared and rebuilt, so nothing is done then.
        If cmboFontNames.SelectedIndex = -1 Then Exit Sub

        ' Spacing is capped at 1: a value of 1.5 is rewritten as "1.000", while values at or below
        ' 1 are kept.
        If CSng(nbCharacterSpacing.Text) > 1 Then nbCharacterSpacing.Text = "1.000"

        Dim fontname As String = CStr(cmboFontNames.Items.Item(cmboFontNames.SelectedIndex))
        Dim monospacefont As Boolean = False

        If fontname.StartsWith("MICR:") Then
            monospacefont = False
        Else
            monospacefont = True
        End If
        ' Font-mode controls show for ordinary families and MICR controls for "MICR:" entries, so
        ' only one of the two previews, the label or the picture box, is visible.
        lblExampleText.Visible = monospacefont
        TrackBarSize.Visible = monospacefont
        GroupBox2.Visible = monospacefont

        gbTextAlignment.Visible = monospacefont

        nbFontSize.Visible = monospacefont
        lblFontSize.Visible = monospacefont
        lbl11.Visible = monospacefont
        lbl13.Visible = monospacefont

        cmboIntensity.Visible = Not monospacefont
        lblPrintIntensity.Visible = Not monospacefont
        lblCharacterSpacing.Visible = Not monospacefont
        nbCharacterSpacing.Visible = Not monospacefont
        pbExampleMicr.Visible = Not monospacefont
        ' In font mode the size box and its label move up by the box's distance from the font
        ' list, leaving the box level with the list; tops of 120 and 20 give a shift of 100. Later
        ' calls find a distance of 0, so repeats leave them in place.
        If Not cmboIntensity.Visible Then
            Dim ydiff As Integer = nbFontSize.Top - cmboFontNames.Top
            nbFontSize.Top = nbFontSize.Top - ydiff
            lblFontSize.Top = lblFontSize.Top - ydiff
        End If

        If monospacefont Then
            Dim tmpFontStyle As Integer = 0
            ' Style 0 is Regular; the size follows the trackbar, 1250 giving 12.5 pt, and the
            ' label's unit is kept. applyTextTab later copies this font's name and style.
            lblExampleText.Font = New Font(fontname, CSng(TrackBarSize.Value / 100), CType(tmpFontStyle, System.Drawing.FontStyle), lblExampleText.Font.Unit)
        Else
            'Check for MICR and update example text
            If cmboIntensity.Text = "Maximum" Then
                ' Only the preview control is set here; the subcomponent's control is set in
                ' applyTextTab from the same fields.
                myMICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Maximum
            ElseIf cmboIntensity.Text = "Minimum" Then
                myMICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Minimum
            Else
                myMICRControl1.PrintIntensity = Windows.Forms.MICRControl.PrintCharacterIntensities.Nominal
            End If
            myMICRControl1.CharacterSpacing = CSng(nbCharacterSpacing.Text)

            ' Refresh repaints pbExampleMicr, whose Paint handler draws the updated image.
            pbExampleMicr.Refresh()
        End If

        ' Visibility may have changed, so the layout is recomputed.
        frmDDMicr_Resize(Nothing, Nothing)

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:updateExampleText", False, True, 0, Nothing)
        Debugger.traceOut("OUT-frmDDText:updateExampleText")
    End Sub

    Private Sub pbExampleMicr_Paint(sender As Object, e As PaintEventArgs) Handles pbExampleMicr.Paint
        ' The image is stretched to the picture box's full size, whatever its aspect ratio.
        e.Graphics.DrawImage(myMICRControl1.MICRImage, 0, 0, pbExampleMicr.Width, pbExampleMicr.Height)
    End Sub
    ''' <summary>
    ''' Handles both sizing radio buttons and is also called directly from
    ''' ReInitializePropertyPageValues, so the alignment group matches the loaded state even when no
    ''' radio changed. updateExampleText also sets this group's visibility; the later of the two
    ''' calls wins.
    ''' </summary>
    Private Sub ckAutoSizeText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbShrinkToText.CheckedChanged, rbAutoSizeHorizontally.CheckedChanged
        On Error GoTo L0
        Debugger.traceOut("IN-frmDDText:ckAutoSizeText_CheckedChanged")

        gbTextAlignment.Visible = rbAutoSizeHorizontally.Checked

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:ckAutoSizeText_CheckedChanged", False, True, 0, Nothing)
        Debugger.traceOut("OUT-frmDDText:ckAutoSizeText_CheckedChanged")
    End Sub
    Private Sub hidePreviewWindowIfTextIsTooBig()
        On Error GoTo L0

        ' Reads the subcomponent's Value(1) as text; more than 20 characters hides PictureBox1,
        ' which nothing here shows again. A failing cast or call goes to L0.
        If Len(CType(myDDSubComponent, DDText).Value(1)) > 20 Then PictureBox1.Visible = False

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:hidePreviewWindowIfTextIsTooBig", False, True, 0, Nothing)
    End Sub


    Private Sub TrackBarSize_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarSize.Scroll
        ' The tooltip shows the size in points, e.g. 1250 reads "12.5 pts", and the preview
        ' follows every scroll step.
        ToolTip1.SetToolTip(TrackBarSize, CType((TrackBarSize.Value / 100), String) & " pts")
        updateExampleText()
    End Sub
    Private Sub TrackBarSize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBarSize.MouseUp
        ' The size box updates only when the mouse is released, so scrolling by keyboard leaves it
        ' unchanged.
        nbFontSize.Text = CStr(TrackBarSize.Value / 100)
    End Sub
    ''' <summary>
    ''' Either MICR setting re-renders the preview; nbCharacterSpacing_Load below handles
    ''' ValueChanged despite its name.
    ''' </summary>
    Private Sub cmboIntensity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboIntensity.SelectedIndexChanged
        updateExampleText()
    End Sub
    Private Sub nbCharacterSpacing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nbCharacterSpacing.ValueChanged
        updateExampleText()
    End Sub

    ''' <summary>
    ''' Keeps both previews on the same bounds 10 pixels below the trackbar, then, outside design
    ''' mode, lets the font list fill the gap above the trackbar and aligns each label with its
    ''' control.
    ''' </summary>
    Private Sub frmDDMicr_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        pbExampleMicr.Top = Me.TrackBarSize.Top + Me.TrackBarSize.Height + 10
        Me.lblExampleText.Location = pbExampleMicr.Location
        Me.lblExampleText.Size = pbExampleMicr.Size

        If Me.isDesignMode Then Exit Sub

        If TrackBarSize.Visible Then
            ' A trackbar top of 200 and a list top of 40 give a list height of 150.
            cmboFontNames.Height = TrackBarSize.Top - cmboFontNames.Top - 10
        End If

        alignLabelLeftWithControl(lblFontName, Me.cmboFontNames)
        alignLabelLeftWithControl(lbl11, Me.TrackBarSize)
        ' lbl11 is nudged 6 pixels right after alignment.
        lbl11.Left = lbl11.Left + 6

        alignLabelRightOfControl(Me.lblShrinkToText, Me.rbShrinkToText)
        alignLabelRightOfControl(Me.lblResizeHorizontally, Me.rbAutoSizeHorizontally)

        alignLabelRightOfControl(Me.lblJustificationLeft, Me.rbJustificationLeft)
        alignLabelRightOfControl(Me.lblJustificationCenter, Me.rbJustificationCenter)
        alignLabelRightOfControl(Me.lblJustificationRight, Me.rbJustificationRight)

        alignLabelLeftOfControl(Me.lblCharacterSpacing, nbCharacterSpacing)
        alignLabelLeftOfControl(Me.lblPrintIntensity, Me.cmboIntensity)

        alignLabelLeftOfControl(lblFontSize, Me.nbFontSize)
        alignLabelLeftWithControl(lblFontName, Me.cmboFontNames)

    End Sub

    ''' <summary>
    ''' The justification and sizing captions are separate labels; clicking one checks its radio
    ''' button.
    ''' </summary>
    Private Sub lblJustificationRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJustificationRight.Click
        Me.rbJustificationRight.Checked = True
    End Sub
    Private Sub lblJustificationCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJustificationCenter.Click
        Me.rbJustificationCenter.Checked = True
    End Sub
    Private Sub lblJustificationLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJustificationLeft.Click
        Me.rbJustificationLeft.Checked = True
    End Sub

    Private Sub lblResizeHorizontally_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblResizeHorizontally.Click
        Me.rbAutoSizeHorizontally.Checked = True
    End Sub
    Private Sub lblShrinkToText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShrinkToText.Click
        Me.rbShrinkToText.Checked = True
    End Sub


    ''' <summary>
    ''' Cleared on every visibility change and set after the font prompt in FillComboBoxFontName.
    ''' </summary>
    Private promptedToGetFonts As Boolean = False

    ''' <summary>
    ''' Each show or hide resets the prompt flag and re-syncs the preview and layout with the
    ''' current selection.
    ''' </summary>
    Private Sub frmDDMicr_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        promptedToGetFonts = False
        updateExampleText()
        frmDDMicr_Resize(Nothing, Nothing)
    End Sub
End Class
