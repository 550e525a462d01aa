''' <summary>
''' Property dialog of a GS1 DataBar barcode: the value page, the symbology and size on tpBarcode,
''' the human readable text on tpText, the 2D composite component on tpComposite, the captions on
''' tpCaptions, and the position pages; frmDDBarcodeControlBase holds the settings every barcode
''' control has. The item has two linked values, the bar data and the composite data;
''' cmboEditedValue picks the one that the value page shows.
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

        For Each l As Label In New Label() {lblSuppSeparationUnits, lblBarHeightUnits, lblTextMarginUnits}
            l.Text = myDDSubComponent.UnitsName
        Next
        showBarcodeSettings(bc)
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
        applyBarcodeSettings(bc)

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

    Private Sub textColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butTextColor.Click
        MidaDex.Windows.Forms.BarcodeDrawing.PickColor(butTextColor, ColorDialog1)
    End Sub
End Class
