''' <summary>
''' Property form for a DDText item: it loads the item's font, colour, justification and sizing mode
''' into controls and writes them back. ReInitializePropertyPageValues copies the item's settings
''' into the controls, and applyTextTab, reached through applyAll, copies them back into the item.
''' The preview label lblExampleText holds the working font family and style. updateExampleText
''' rebuilds it whenever the family or a style box changes, and applyTextTab reads the family and
''' style from it. The chosen colour is kept in tmpFontColor from the moment the dialog closes until
''' apply.
''' </summary>
Public Class frmDDText
    Inherits frmDDLinkedSubComponent
    ''' <summary>
    ''' Colour picked in the colour dialog. It is written to the item only by applyTextTab, so
    ''' choosing a colour and never applying leaves the item unchanged.
    ''' </summary>
    Private tmpFontColor As System.Drawing.Color
    ''' <summary>
    ''' Re-entrancy guard for updateExampleText. That method sets checkbox Checked values, which
    ''' raise CheckedChanged events that call it again. While this flag is True, those nested calls
    ''' return at once.
    ''' </summary>
    Public stopMutlipleUpdateExamplesFromFiring As Boolean = False

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Exit Sub
ErrorHandler:
        errorOut("frmDDText:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor so that InitializeComponent has built the controls
    ''' before the item is stored in myDDSubComponent.
    ''' </summary>
    Public Sub New(ByVal t As DDText)
        Me.New()
        myDDSubComponent = t
    End Sub


    ''' <summary>
    ''' Copies the DDText settings into the controls. When ParentPagesToo is True, the base class
    ''' refreshes its own pages first.
    ''' </summary>
    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        Dim t As DDText = CType(myDDSubComponent, DDText)

        tmpFontColor = t.FontColor

        'font style
        If t.mFont.Strikeout Then
            Me.ckStrikeout.Checked = True
        End If
        If t.mFont.Bold Then
            Me.ckBold.Checked = True
        End If
        If t.mFont.Underline Then
            Me.ckUnderline.Checked = True
        End If
        If t.mFont.Italic Then
            Me.ckItalics.Checked = True
        End If

        'justification
        Select Case t.Justification
            Case TextJustificationTypes.Left
                Me.rbJustificationLeft.Checked = True
            Case TextJustificationTypes.Center
                Me.rbJustificationCenter.Checked = True
            Case TextJustificationTypes.Right
                Me.rbJustificationRight.Checked = True
        End Select

        ' Setting SelectedIndex inside FillComboBoxFontName can already raise SelectedIndexChanged
        ' and refresh the preview. The explicit updateExampleText call below covers the case where
        ' the index did not change, so no event fired.
        FillComboBoxFontName(t.mFont.Name)

        updateExampleText()

        ' Sizing modes are checked in priority order. If both flags are set, auto-size
        ' horizontally wins, and if neither is set, shrink-to-text is selected.
        If t.AutoSizeHorizontally Then
            Me.rbAutoSizeHorizontally.Checked = True
        ElseIf t.AutoWordWrap Then
            Me.rbAutoWordWrap.Checked = True
        Else
            Me.rbShrinkToText.Checked = True
        End If

        Me.cmboFontSize.Items.Clear()
        Me.cmboFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        ' The current size is inserted at the top of the list so that it appears even when it is
        ' not a standard size. For example, 13 shows as the first entry above "8".
        Me.cmboFontSize.Items.Insert(0, t.mFont.Size)

        Me.cmboFontSize.Text = CStr(t.mFont.Size)

        hidePreviewWindowIfTextIsTooBig()
    End Sub

    Public ReadOnly Property get_TextTabPage() As System.Windows.Forms.TabPage

        Get
            Return Me.tpFont_Color
        End Get
    End Property

    ''' <summary>
    ''' Writes the tab's values into d. If the size box does not hold a positive number, a message
    ''' is shown and the item's existing size is kept. For example, "abc" or "-2" leaves a 10pt font
    ''' at 10pt.
    ''' </summary>
    Public Sub applyTextTab(ByRef d As DDText, Optional ByVal ApplyLinkedDDBarcodeDataToo As Boolean = False)

        Dim FontSize As Single = d.mFont.Size

        If IsNumeric(cmboFontSize.Text) Then
            If CSng(cmboFontSize.Text) > 0 Then
                FontSize = CSng(cmboFontSize.Text)
            Else
                MsgBox("Error: Bad input for Font Size, Font Size must be a number greater than 0. " & vbCr & "Font Size not changed", Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Error: Bad input for Font Size, Font Size must be a number. " & vbCr & "Font Size not changed", Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
        End If

        ' The old font is disposed before being replaced, so that d never keeps a reference to a
        ' disposed font. The family and style come from the preview label, which updateExampleText
        ' keeps in step with the combo box and checkboxes.
        d.mFont.Dispose()
        d.mFont = New Font(lblExampleText.Font.Name, FontSize, lblExampleText.Font.Style)

        d.FontColor = tmpFontColor

        If rbJustificationCenter.Checked Then
            d.Justification = TextJustificationTypes.Center
        ElseIf rbJustificationLeft.Checked Then
            d.Justification = TextJustificationTypes.Left
        ElseIf rbJustificationRight.Checked Then
            d.Justification = TextJustificationTypes.Right
        End If

        ' Both auto-size flags and both stretch flags are cleared first, so that only the mode
        ' chosen below ends up set.
        d.AutoSizeHorizontally = False
        d.AutoWordWrap = False

        d.StretchableVertically = False
        d.StretchableHorizontally = False

        If rbAutoSizeHorizontally.Checked Then
            d.AutoSizeHorizontally = True
        ElseIf rbAutoWordWrap.Checked Then
            d.AutoWordWrap = True
        Else
            d.ShrinkToText = True
        End If

        ' Passes d to applyDDLinkedSubComponentHelper only when the caller asks for it. applyAll
        ' calls this method with the default of False.
        If ApplyLinkedDDBarcodeDataToo Then applyDDLinkedSubComponentHelper(d)
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler

        ' The text tab is applied before the base class applies its own pages.
        applyTextTab(CType(myDDSubComponent, DDText))

        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDText:applyAll", False, True, 0, Nothing)
    End Sub

    Private Sub butFontColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butTextColor.Click
        On Error GoTo ErrorHandler

        ' The dialog opens on the pending colour. Cancelling leaves tmpFontColor as it was.
        Me.ColorDialog1.Color = tmpFontColor

        If Me.ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            tmpFontColor = Me.ColorDialog1.Color
        End If
        Exit Sub
ErrorHandler:
        errorOut("frmDDText:butFontColor_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Lists every installed font family and selects the one named selectFontName. If no family
    ''' matches, where stays 0 and the first family in the list is selected.
    ''' </summary>
    Private Sub FillComboBoxFontName(ByVal selectFontName As String)
        Dim where As Integer
        On Error GoTo ErrorHandler

        Me.cmboFontNames.Items.Clear()

        Dim installedFonts As New System.Drawing.Text.InstalledFontCollection()
        For Each fontFamily As System.Drawing.FontFamily In installedFonts.Families
            ' The index is captured before the Add, so it equals the position the matching name is
            ' about to take.
            If fontFamily.GetName(0) = selectFontName Then
                where = Me.cmboFontNames.Items.Count
            End If

            Me.cmboFontNames.Items.Add(fontFamily.GetName(0))
        Next fontFamily

        Me.cmboFontNames.SelectedIndex = where

        Exit Sub
ErrorHandler:
        errorOut("frmDDText:FillComboBoxFontName", False, True, 0, Nothing)
    End Sub

    Private Sub cmboFontNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmboFontNames.SelectedIndexChanged
        On Error GoTo ErrorHandler

        updateExampleText()
        Exit Sub
ErrorHandler:
        errorOut("frmDDText:cmboFontNames_SelectedIndexChanged", False, True, 0, Nothing)
    End Sub

    Private Sub ckAttribute_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckBold.CheckedChanged, ckItalics.CheckedChanged, ckUnderline.CheckedChanged, ckStrikeout.CheckedChanged
        On Error GoTo ErrorHandler

        updateExampleText()
        Exit Sub
ErrorHandler:
        errorOut("frmDDText:ckAttribute_CheckedChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds the preview font from the selected family and the style checkboxes. It hides the
    ''' checkboxes for styles the family lacks and, when the family has no Regular style, forces one
    ''' style on.
    ''' </summary>
    Private Sub updateExampleText()
        On Error GoTo ErrorHandler

        ' Setting Checked further down fires ckAttribute_CheckedChanged, which calls back into
        ' this method. The flag stops that nested call.
        If stopMutlipleUpdateExamplesFromFiring = True Then Exit Sub

        stopMutlipleUpdateExamplesFromFiring = True

        ' If no font is selected there is nothing to preview. The flag is reset so that later
        ' calls are not blocked.
        If cmboFontNames.SelectedIndex = -1 Then
            stopMutlipleUpdateExamplesFromFiring = False
            Exit Sub
        End If

        Dim fontname As String = CStr(Me.cmboFontNames.Items(Me.cmboFontNames.SelectedIndex))

        Dim fontStyle As Integer = 0
        Dim ff As System.Drawing.FontFamily = New System.Drawing.FontFamily(fontname)

        'If font disabled from checking box above then enable checkbox
        If Not ckItalics.Enabled Then
            ckItalics.Enabled = True
            lblItalics.Enabled = True
            ckItalics.Checked = False
        End If

        If Not ckBold.Enabled Then
            ckBold.Enabled = True
            lblBold.Enabled = True
            ckBold.Checked = False
        End If

        If Not ckStrikeout.Enabled Then
            ckStrikeout.Enabled = True
            lblStrikeout.Enabled = True
            ckStrikeout.Checked = False
        End If

        If Not ckUnderline.Enabled Then
            ckUnderline.Enabled = True
            lblUnderline.Enabled = True
            ckUnderline.Checked = False
        End If

        Dim bSelectEnabled, iSelectEnabled, sSelectEnabled, uSelectEnabled As Boolean

        If Not ff.IsStyleAvailable(System.Drawing.FontStyle.Bold) Then
            bSelectEnabled = False
        Else
            bSelectEnabled = True
        End If

        If Not ff.IsStyleAvailable(System.Drawing.FontStyle.Strikeout) Then
            sSelectEnabled = False
        Else
            sSelectEnabled = True
        End If

        If Not ff.IsStyleAvailable(System.Drawing.FontStyle.Italic) Then
            iSelectEnabled = False
        Else
            iSelectEnabled = True
        End If

        If Not ff.IsStyleAvailable(System.Drawing.FontStyle.Underline) Then
            uSelectEnabled = False
        Else
            uSelectEnabled = True
        End If

        ckBold.Visible = bSelectEnabled
        lblBold.Visible = bSelectEnabled
        ckItalics.Visible = iSelectEnabled
        lblItalics.Visible = iSelectEnabled
        ckStrikeout.Visible = sSelectEnabled
        lblStrikeout.Visible = sSelectEnabled
        ckUnderline.Visible = uSelectEnabled
        lblUnderline.Visible = uSelectEnabled


        ' Style bits follow System.Drawing.FontStyle: Bold 1, Italic 2, Underline 4, Strikeout 8.
        ' For example, Bold and Underline both checked give 1 + 4 = 5. A checked box for a style
        ' the family lacks adds nothing.
        If bSelectEnabled And ckBold.Checked Then
            fontStyle += 1
        End If

        If sSelectEnabled And ckStrikeout.Checked Then
            fontStyle += 8
        End If

        If iSelectEnabled And ckItalics.Checked Then
            fontStyle += 2
        End If

        If uSelectEnabled And ckUnderline.Checked Then
            fontStyle += 4
        End If

        ' When no style is chosen and the family has no Regular face, the first available style is
        ' forced on, in the order italic, bold, strikeout, underline. Its checkbox is then
        ' disabled so the user cannot clear it. For example, a family with only an italic face
        ' previews as style 2.
        If fontStyle = 0 AndAlso Not ff.IsStyleAvailable(System.Drawing.FontStyle.Regular) Then
            'Regular is not available so we force one of the other styles to be true.
            If iSelectEnabled Then
                ckItalics.Checked = True
                lblItalics.Enabled = False
                ckItalics.Enabled = False
                fontStyle += 2
            ElseIf bSelectEnabled Then
                ckBold.Checked = True
                lblBold.Enabled = False
                ckBold.Enabled = False
                fontStyle += 1
            ElseIf sSelectEnabled Then
                ckStrikeout.Checked = True
                lblStrikeout.Enabled = False
                ckStrikeout.Enabled = False
                fontStyle += 8
            ElseIf uSelectEnabled Then
                ckUnderline.Checked = True
                lblUnderline.Enabled = False
                ckUnderline.Enabled = False
                fontStyle += 4
            End If
        End If

        ' Only the family and style change. The size and unit are kept from the label's current
        ' font.
        lblExampleText.Font = New System.Drawing.Font(fontname, lblExampleText.Font.Size, CType(fontStyle, System.Drawing.FontStyle), lblExampleText.Font.Unit)

        stopMutlipleUpdateExamplesFromFiring = False

        Exit Sub
ErrorHandler:
        errorOut("frmDDText:updateExampleText", False, True, 0, Nothing)
        ' The guard is cleared on the error path too. Otherwise every later preview update would
        ' return at once.
        stopMutlipleUpdateExamplesFromFiring = False
    End Sub

    Private Sub ckAutoSizeText_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbAutoWordWrap.CheckedChanged, rbShrinkToText.CheckedChanged, rbAutoSizeHorizontally.CheckedChanged
        On Error GoTo ErrorHandler

        ' The justification group is shown only for auto-size horizontally and word wrap. It is
        ' hidden for shrink-to-text.
        gbTextAlignment.Visible = (rbAutoSizeHorizontally.Checked Or rbAutoWordWrap.Checked)
        Exit Sub
ErrorHandler:
        errorOut("frmDDText:ckAutoSizeText_CheckedChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Keeps exactly one justification button checked by clearing the other two. Clearing them
    ''' raises this handler again, but the first branch that matches does nothing new, so the calls
    ''' stop there.
    ''' </summary>
    Private Sub rbJustificationLeft_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbJustificationLeft.CheckedChanged, rbJustificationCenter.CheckedChanged, rbJustificationRight.CheckedChanged
        If rbJustificationLeft.Checked Then
            rbJustificationCenter.Checked = Not rbJustificationLeft.Checked
            rbJustificationRight.Checked = Not rbJustificationLeft.Checked
        ElseIf rbJustificationCenter.Checked Then
            rbJustificationLeft.Checked = Not rbJustificationCenter.Checked
            rbJustificationRight.Checked = Not rbJustificationCenter.Checked
        ElseIf rbJustificationRight.Checked Then
            rbJustificationLeft.Checked = Not rbJustificationRight.Checked
            rbJustificationCenter.Checked = Not rbJustificationRight.Checked
        End If

    End Sub

    ''' <summary>
    ''' Hides PictureBox1 when the text held at index 1 of the item's Value is longer than 20
    ''' characters.
    ''' </summary>
    Private Sub hidePreviewWindowIfTextIsTooBig()
        On Error GoTo ErrorHandler

        Dim t As DDText = CType(myDDSubComponent, DDText)
        If (Len(t.Value(1)) > 20) Then
            Me.PictureBox1.Visible = False
        End If
        Exit Sub
ErrorHandler:
        errorOut("frmDDText:hidePreviewWindowIfTextIsTooBig", False, True, 0, Nothing)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The layout is re-run when the font and colour tab becomes visible.
        If TabControl1.SelectedTab Is tpFont_Color Then
            frmDDText_Resize(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Lays out the font and sizing controls. This is skipped in design mode.
    ''' </summary>
    Private Sub frmDDText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If isDesignMode Then Exit Sub

        'font
        cmboFontNames.Height = Me.lblExampleText.Top - cmboFontNames.Top - 10

        MidaDexApp.alignLabelLeftWithControl(Me.lblFontName, Me.cmboFontNames)
        MidaDexApp.alignLabelLeftWithControl(Me.lblExampleText, Me.cmboFontNames)

        MidaDexApp.alignLabelRightOfControl(Me.lblBold, Me.ckBold)
        MidaDexApp.alignLabelRightOfControl(Me.lblItalics, Me.ckItalics)
        MidaDexApp.alignLabelRightOfControl(Me.lblUnderline, Me.ckUnderline)
        MidaDexApp.alignLabelRightOfControl(Me.lblStrikeout, Me.ckStrikeout)
        ' Lines the font size label up with the bold label, then places the size box to its right.
        Me.lblFontSize.Left = Me.lblBold.Left
        MidaDexApp.alignControlRightOfLabel(Me.cmboFontSize, Me.lblFontSize)

        'auto size & text alignment
        MidaDexApp.alignLabelRightOfControl(Me.lblJustificationLeft, Me.rbJustificationLeft)
        MidaDexApp.alignLabelRightOfControl(Me.lblJustificationCenter, Me.rbJustificationCenter)
        MidaDexApp.alignLabelRightOfControl(Me.lblJustificationRight, Me.rbJustificationRight)

        MidaDexApp.alignLabelRightOfControl(Me.lblAutoSizingResizeHorizontally, Me.rbAutoSizeHorizontally)
        MidaDexApp.alignLabelRightOfControl(Me.lblAutoSizingWordWrap, Me.rbAutoWordWrap)
        MidaDexApp.alignLabelRightOfControl(Me.lblAutoSizingShinkToText, Me.rbShrinkToText)

        MidaDexApp.alignLabelLeftWithControl(Me.lblExample, Me.cmboFontNames)
    End Sub
    ''' <summary>
    ''' Clicking a style label toggles its checkbox, which in turn refreshes the preview through
    ''' ckAttribute_CheckedChanged.
    ''' </summary>
    Private Sub lblBold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBold.Click
        ckBold.Checked = Not (ckBold.Checked)
    End Sub
    Private Sub lblItalics_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblItalics.Click
        ckItalics.Checked = Not (ckItalics.Checked)
    End Sub
    Private Sub lblUnderline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnderline.Click
        ckUnderline.Checked = Not (ckUnderline.Checked)
    End Sub
    Private Sub lblStrikeout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStrikeout.Click
        ckStrikeout.Checked = Not (ckStrikeout.Checked)
    End Sub
    ''' <summary>
    ''' Clicking a sizing or justification label selects its radio button, which raises that
    ''' button's CheckedChanged handler.
    ''' </summary>
    Private Sub lblAutoSizingShinkToText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAutoSizingShinkToText.Click
        rbShrinkToText.Checked = True
    End Sub
    Private Sub lblAutoSizingResizeHorizontally_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAutoSizingResizeHorizontally.Click
        rbAutoSizeHorizontally.Checked = True
    End Sub
    Private Sub lblAutoSizingWordWrap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAutoSizingWordWrap.Click
        rbAutoWordWrap.Checked = True
    End Sub
    Private Sub lblJustificationCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJustificationCenter.Click
        rbJustificationCenter.Checked = True
    End Sub
    Private Sub lblJustificationLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJustificationLeft.Click
        rbJustificationLeft.Checked = True
    End Sub
    Private Sub lblJustificationRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJustificationRight.Click
        rbJustificationRight.Checked = True
    End Sub
End Class
