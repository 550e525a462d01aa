''' <summary>
''' Property dialog of a GS1 DataBar barcode: the value page, the symbology and size on tpBarcode,
''' the human readable text on tpText, the 2D composite component on tpComposite, the captions on
''' tpCaptions, and the position pages. The item has two linked values, the bar data and the
''' composite data; cmboEditedValue picks the one that the value page shows. Lengths are shown in
''' the document's units and kept in centimetres by the control. The size follows the symbol.
''' </summary>
Public Class frmDDBarCode_Databar
    ''' <summary>
    ''' Working copies of the two linked values, indexed like LinkedDataValues. The value page edits
    ''' one of them at a time; the item receives both on Apply.
    ''' </summary>
    Private pendingValues(2) As LinkedDataValue
    Private fillingEditedValue As Boolean = False

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fillEnum(cmbSymbology, GetType(MidaDex.Windows.Forms.Databar_Barcode.Databar.Symbologies))
        fillEnum(cmbCode128Set, GetType(MidaDex.Windows.Forms.Databar_Barcode.Databar.Code128CharacterSets))
        fillEnum(cmbShowTextLocation, GetType(MidaDex.Windows.Forms.Databar_Barcode.Databar.HRTextPositions))
        fillEnum(cmbCompositeMode, GetType(MidaDex.Windows.Forms.Databar_Barcode.MicroPDF417.MicroPDF417_CompactionModes))
        fillEnum(cmbCompositeErrorCorrection, GetType(MidaDex.Windows.Forms.Databar_Barcode.PDF417.ErrorCorrectionLevels))
        fillEnum(cmbCaptionAlignmentAbove, GetType(StringAlignment))
        fillEnum(cmbCaptionAlignmentBelow, GetType(StringAlignment))
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarCode_Databar:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal item As DDBarCode_Databar)
        Me.New()
        myDDSubComponent = item
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        Dim item As DDBarCode_Databar = CType(myDDSubComponent, DDBarCode_Databar)
        ' The value page starts on the bar data.
        valueIndex = DDBarCode_Databar.LinkedDataValuesReferences.DataSource
        fillingEditedValue = True
        cmboEditedValue.SelectedIndex = 0
        fillingEditedValue = False
        For i As Integer = DDBarCode_Databar.LinkedDataValuesReferences.DataSource To DDBarCode_Databar.LinkedDataValuesReferences.CompositeData
            pendingValues(i) = New LinkedDataValue(item)
            copyLinkedDataValue(item.LinkedDataValues(i), pendingValues(i))
        Next
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        Dim bc As MidaDex.Windows.Forms.Databar_Barcode.Databar = item.Barcode
        cmbSymbology.SelectedItem = bc.SymbologyID
        cmbCode128Set.SelectedItem = bc.Code128Set
        txUPCESystem.Text = bc.UPCESystem
        nbSuppSeparation.Text = CStr(cmToUnits(bc.SuppSeparationCM))
        nbBarHeight.Text = CStr(cmToUnits(bc.BarHeightCM))
        ckDataBarSuggestedHeight.Checked = bc.DataBarSuggestedHeight
        nudExpandedStackedSegments.Value = bc.ExpandedStackedSegments

        nbXDimension.Text = CStr(cmToUnits(bc.XDimensionCM))
        nbLeftMargin.Text = CStr(cmToUnits(bc.LeftMarginCM))
        nbTopMargin.Text = CStr(cmToUnits(bc.TopMarginCM))
        ckApplyTilde.Checked = bc.ApplyTilde
        butForeColor.BackColor = bc.ForeColor
        butBackColor.BackColor = bc.BackColor

        ckShowText.Checked = bc.ShowText
        cmbShowTextLocation.SelectedItem = bc.ShowTextLocation
        ckIncludeAIinHRText.Checked = bc.IncludeAIinHRText
        ckIncludeLinkageFlaginHRText.Checked = bc.IncludeLinkageFlaginHRText
        showFont(butTextFont, item.BarcodeFont)
        butTextColor.BackColor = bc.TextFontColor
        ' The item keeps its text margin in points.
        nbTextMargin.Text = CStr(myDDSubComponent.PointsToUnits(item.BarcodeTextMargins))
        nudCharacterGrouping.Value = bc.CharacterGrouping

        ckIsComposite.Checked = bc.IsComposite
        cmbCompositeMode.SelectedItem = bc.PDFMode
        cmbCompositeErrorCorrection.SelectedItem = bc.PDFErrorCorrectionLevel
        nudCompositeColumns.Value = bc.PDFColumns
        nudCompositeRows.Value = bc.PDFRows
        nudCompositeXtoYRatio.Value = bc.XtoYRatio
        ckTruncatePDF417.Checked = bc.TruncatePDF417

        txCaptionAbove.Text = bc.CaptionAbove
        showFont(butCaptionFontAbove, bc.CaptionFontAbove)
        butCaptionColorAbove.BackColor = bc.CaptionTopColor
        cmbCaptionAlignmentAbove.SelectedItem = bc.CaptionTopAlignment
        nbCaptionSpaceAbove.Text = CStr(cmToUnits(bc.CaptionTopSpace))
        txCaptionBelow.Text = bc.CaptionBelow
        showFont(butCaptionFontBelow, bc.CaptionFontBelow)
        butCaptionColorBelow.BackColor = bc.CaptionBottomColor
        cmbCaptionAlignmentBelow.SelectedItem = bc.CaptionBottomAlignment
        nbCaptionSpaceBelow.Text = CStr(cmToUnits(bc.CaptionBottomSpace))

        For Each l As Label In New Label() {lblSuppSeparationUnits, lblBarHeightUnits, lblXDimensionUnits, lblLeftMarginUnits, lblTopMarginUnits, lblTextMarginUnits, lblCaptionSpaceAboveUnits, lblCaptionSpaceBelowUnits}
            l.Text = myDDSubComponent.UnitsName
        Next
        TabControl1.SelectedTab = tpValue
    End Sub

    ''' <summary>
    ''' The symbol's settings are written with painting held off, as when the item is loaded, so
    ''' the symbol is rebuilt once. The linked value that the value page is not showing is copied
    ''' from its working copy; the base page then applies the one it shows.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler
        Dim item As DDBarCode_Databar = CType(myDDSubComponent, DDBarCode_Databar)
        For i As Integer = DDBarCode_Databar.LinkedDataValuesReferences.DataSource To DDBarCode_Databar.LinkedDataValuesReferences.CompositeData
            If i <> valueIndex Then copyLinkedDataValue(pendingValues(i), item.LinkedDataValues(i))
        Next

        Dim bc As MidaDex.Windows.Forms.Databar_Barcode.Databar = item.Barcode
        bc.DoPaint = False
        If cmbSymbology.SelectedIndex <> -1 Then bc.SymbologyID = cmbSymbology.SelectedItem
        If cmbCode128Set.SelectedIndex <> -1 Then bc.Code128Set = cmbCode128Set.SelectedItem
        bc.UPCESystem = txUPCESystem.Text
        bc.SuppSeparationCM = unitsToCm(CSng(nbSuppSeparation.Text))
        bc.BarHeightCM = unitsToCm(CSng(nbBarHeight.Text))
        bc.DataBarSuggestedHeight = ckDataBarSuggestedHeight.Checked
        bc.ExpandedStackedSegments = CInt(nudExpandedStackedSegments.Value)

        bc.XDimensionCM = unitsToCm(CSng(nbXDimension.Text))
        bc.LeftMarginCM = unitsToCm(CSng(nbLeftMargin.Text))
        bc.TopMarginCM = unitsToCm(CSng(nbTopMargin.Text))
        bc.ApplyTilde = ckApplyTilde.Checked
        bc.ForeColor = butForeColor.BackColor
        bc.BackColor = butBackColor.BackColor

        bc.ShowText = ckShowText.Checked
        If cmbShowTextLocation.SelectedIndex <> -1 Then bc.ShowTextLocation = cmbShowTextLocation.SelectedItem
        bc.IncludeAIinHRText = ckIncludeAIinHRText.Checked
        bc.IncludeLinkageFlaginHRText = ckIncludeLinkageFlaginHRText.Checked
        item.BarcodeFont = CType(butTextFont.Tag, Font)
        bc.TextFontColor = butTextColor.BackColor
        item.BarcodeTextMargins = myDDSubComponent.UnitsToPoints(CSng(nbTextMargin.Text))
        bc.CharacterGrouping = CInt(nudCharacterGrouping.Value)

        bc.IsComposite = ckIsComposite.Checked
        If cmbCompositeMode.SelectedIndex <> -1 Then bc.PDFMode = cmbCompositeMode.SelectedItem
        If cmbCompositeErrorCorrection.SelectedIndex <> -1 Then bc.PDFErrorCorrectionLevel = cmbCompositeErrorCorrection.SelectedItem
        bc.PDFColumns = CInt(nudCompositeColumns.Value)
        bc.PDFRows = CInt(nudCompositeRows.Value)
        bc.XtoYRatio = CInt(nudCompositeXtoYRatio.Value)
        bc.TruncatePDF417 = ckTruncatePDF417.Checked

        bc.CaptionAbove = txCaptionAbove.Text
        bc.CaptionFontAbove = CType(butCaptionFontAbove.Tag, Font)
        bc.CaptionTopColor = butCaptionColorAbove.BackColor
        If cmbCaptionAlignmentAbove.SelectedIndex <> -1 Then bc.CaptionTopAlignment = cmbCaptionAlignmentAbove.SelectedItem
        bc.CaptionTopSpace = unitsToCm(CSng(nbCaptionSpaceAbove.Text))
        bc.CaptionBelow = txCaptionBelow.Text
        bc.CaptionFontBelow = CType(butCaptionFontBelow.Tag, Font)
        bc.CaptionBottomColor = butCaptionColorBelow.BackColor
        If cmbCaptionAlignmentBelow.SelectedIndex <> -1 Then bc.CaptionBottomAlignment = cmbCaptionAlignmentBelow.SelectedItem
        bc.CaptionBottomSpace = unitsToCm(CSng(nbCaptionSpaceBelow.Text))
        bc.DoPaint = True

        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarCode_Databar:applyAll", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Switching the edited value keeps the page's entries in the working copy of the value it
    ''' leaves.
    ''' </summary>
    Private Sub cmboEditedValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboEditedValue.SelectedIndexChanged
        If fillingEditedValue Or pendingValues(valueIndex) Is Nothing Then Exit Sub
        storeLinkedDataValue(pendingValues(valueIndex))
        valueIndex = cmboEditedValue.SelectedIndex + 1
        showLinkedDataValue(pendingValues(valueIndex))
    End Sub

    Private Shared Sub copyLinkedDataValue(ByVal source As LinkedDataValue, ByVal target As LinkedDataValue)
        target.mStandardValue = source.mStandardValue
        target.mFormulaValue = source.mFormulaValue
        target.mFormulaValueStart = New precisionNumber(source.mFormulaValueStart.Value)
        target.mFormulaValueStep = New precisionNumber(source.mFormulaValueStep.Value)
        target.tableKey = source.tableKey
        target.mLinkedValueColumn = source.mLinkedValueColumn
        target.mLinkedValueStart = source.mLinkedValueStart
        target.mLinkedValueLength = source.mLinkedValueLength
        target.mLinkedValueFullCell = source.mLinkedValueFullCell
        target.mAppendPrefix = source.mAppendPrefix
        target.mAppendSuffix = source.mAppendSuffix
        target.valueType = source.valueType
        target.forceReloadValue = True
    End Sub

    ''' <summary>
    ''' The text under the bars is kept in points, as the item saves it.
    ''' </summary>
    Private Sub textFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butTextFont.Click
        FontDialog1.Font = CType(butTextFont.Tag, Font)
        If FontDialog1.ShowDialog(Me) = DialogResult.OK Then showFont(butTextFont, FontDialog1.Font)
    End Sub

    Private Function cmToUnits(ByVal cm As Single) As Single
        Return myDDSubComponent.PointsToUnits(RulerConverter.UnitsToPoints(cm, supportedUnits.cm))
    End Function

    Private Function unitsToCm(ByVal value As Single) As Single
        Return RulerConverter.PointsToUnits(myDDSubComponent.UnitsToPoints(value), supportedUnits.cm)
    End Function

    Private Shared Sub fillEnum(ByVal c As ComboBox, ByVal t As Type)
        For Each v As Object In [Enum].GetValues(t)
            c.Items.Add(v)
        Next
    End Sub

    ''' <summary>
    ''' A font button keeps its pending font in Tag and names it in its text.
    ''' </summary>
    Private Sub showFont(ByVal b As Button, ByVal f As Font)
        b.Tag = f
        b.Text = f.Name & ", " & Math.Round(f.SizeInPoints, 1) & " pt"
    End Sub

    ''' <summary>
    ''' The caption fonts are kept in pixels, the unit the item saves and loads them in.
    ''' </summary>
    Private Sub captionFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCaptionFontAbove.Click, butCaptionFontBelow.Click
        Dim b As Button = CType(sender, Button)
        FontDialog1.Font = CType(b.Tag, Font)
        If FontDialog1.ShowDialog(Me) = DialogResult.OK Then
            Dim g As Graphics = Me.CreateGraphics
            showFont(b, New Font(FontDialog1.Font.FontFamily, FontDialog1.Font.SizeInPoints * g.DpiY / 72, FontDialog1.Font.Style, GraphicsUnit.Pixel))
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' A colour button shows its pending colour as its own background.
    ''' </summary>
    Private Sub color_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butForeColor.Click, butBackColor.Click, butCaptionColorAbove.Click, butCaptionColorBelow.Click, butTextColor.Click
        Dim b As Button = CType(sender, Button)
        ColorDialog1.Color = b.BackColor
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then b.BackColor = ColorDialog1.Color
    End Sub
End Class
