Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.LinearBarCode.PropertyPage

    ''' <summary>
    ''' Editor for a linear barcode control's own settings. Its tab pages are taken into the item's
    ''' property dialog; ReInitializePropertyPageValues fills them from the control and the
    ''' apply_ methods write them back to it.
    ''' </summary>
    Public Class frmBarcodeProperties

        ''' <summary>
        ''' The control being edited. The apply_ methods write into it directly, so each apply_ call
        ''' changes the control at once.
        ''' </summary>
        Private mBarcode As Barcode
        ''' <summary>
        ''' Holds the units from the last ReInitializePropertyPageValues call. The apply_ methods
        ''' turn lengths back to centimetres with it, so that call must come first; otherwise
        ''' lengths are read in the enum's default unit.
        ''' </summary>
        Private mUnits As supportedUnits

        Public Sub New(ByVal barcode As Barcode)
            MyBase.New()
            InitializeComponent()
            mBarcode = barcode
            ' The font list holds installed family names only. ReInitializePropertyPageValues
            ' selects the control's font by family name, and apply_TextProperites rebuilds the
            ' font only when a name is selected.
            For Each family As FontFamily In New System.Drawing.Text.InstalledFontCollection().Families
                cmbFont.Items.Add(family.Name)
            Next
        End Sub

        Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
            mUnits = units
            Dim unitName As String = " (" & UnitsName(units) & "):"
            lblBarHeight.Text = "Bar height" & unitName
            lblXDimension.Text = "X dimension" & unitName
            lblLeftMargin.Text = "Left margin" & unitName
            lblTopMargin.Text = "Top margin" & unitName
            lblTextMargin.Text = "Gap between bars and text" & unitName
            With mBarcode
                ' The control stores lengths in centimetres. ShowLength shows them in the chosen
                ' units, and LengthCM in the apply_ methods turns them back using the same units.
                ShowLength(nudBarHeight, .BarHeightCM, units)
                ShowLength(nudXDimension, .XDimensionCM, units)
                ' Ratio, bar increase and bearer bar values have no unit, so they go through
                ' ShowNumber without conversion.
                ShowNumber(nudNarrowToWideRatio, CDec(.NarrowToWideRatio))
                ShowLength(nudLeftMargin, .LeftMarginCM, units)
                ShowLength(nudTopMargin, .TopMarginCM, units)
                ShowNumber(nudWhiteBarIncrease, CDec(.WhiteBarIncrease))
                ShowNumber(nudBearerBarHorizontal, .BearerBarHorizontal)
                ShowNumber(nudBearerBarVertical, .BearerBarVertical)

                ' Symbologies are listed by name. The control's own name and ID lookups map
                ' between them, here and in apply_EncodingProperites.
                cmbSymbology.SelectedItem = .symbologyNamefromID(.SymbologyID)
                chkCheckCharacter.Checked = .CheckCharacter
                ' The combo index is the enum's integer value, so the list order must match
                ' Code128CharacterSets. The same holds for the text location list and
                ' HRTextPositions.
                cmbCode128Set.SelectedIndex = CInt(.Code128Set)
                chkApplyTilde.Checked = .ApplyTilde
                cmbUPCESystem.SelectedItem = .UPCESystem

                chkShowText.Checked = .ShowText
                cmbTextLocation.SelectedIndex = CInt(.ShowTextLocation)
                chkCheckCharacterInText.Checked = .CheckCharacterInText
                cmbFont.SelectedItem = .Font.FontFamily.Name
                ShowNumber(nudFontSize, CDec(.Font.SizeInPoints))
                ShowLength(nudTextMargin, .TextMarginCM, units)
                ShowNumber(nudCharacterGrouping, .CharacterGrouping)

                ' Colors are held in the buttons' BackColor until apply_ColorProperites copies
                ' them to the control.
                butBarColor.BackColor = .ForeColor
                butBackColor.BackColor = .BackColor
                butTextColor.BackColor = .TextFontColor
            End With
        End Sub

        Public Sub apply_SizeProperites()
            With mBarcode
                .BarHeightCM = LengthCM(nudBarHeight, mUnits)
                .XDimensionCM = LengthCM(nudXDimension, mUnits)
                .NarrowToWideRatio = CSng(nudNarrowToWideRatio.Value)
                .LeftMarginCM = LengthCM(nudLeftMargin, mUnits)
                .TopMarginCM = LengthCM(nudTopMargin, mUnits)
                .WhiteBarIncrease = CSng(nudWhiteBarIncrease.Value)
                .BearerBarHorizontal = CInt(nudBearerBarHorizontal.Value)
                .BearerBarVertical = CInt(nudBearerBarVertical.Value)
            End With
        End Sub

        Public Sub apply_EncodingProperites()
            With mBarcode
                ' With no symbology or UPC-E system selected, the control keeps its current value.
                If cmbSymbology.SelectedItem IsNot Nothing Then .SymbologyID = .sybologyIDfromName(CStr(cmbSymbology.SelectedItem))
                .CheckCharacter = chkCheckCharacter.Checked
                .Code128Set = CType(cmbCode128Set.SelectedIndex, Code128CharacterSets)
                .ApplyTilde = chkApplyTilde.Checked
                If cmbUPCESystem.SelectedItem IsNot Nothing Then .UPCESystem = CStr(cmbUPCESystem.SelectedItem)
            End With
        End Sub

        Public Sub apply_TextProperites()
            With mBarcode
                .ShowText = chkShowText.Checked
                .ShowTextLocation = CType(cmbTextLocation.SelectedIndex, HRTextPositions)
                .CheckCharacterInText = chkCheckCharacterInText.Checked
                ' Font family and size come from the editors, while the existing style (bold,
                ' italic) is kept. The size is read as points.
                If cmbFont.SelectedItem IsNot Nothing Then .Font = New Font(CStr(cmbFont.SelectedItem), CSng(nudFontSize.Value), .Font.Style, GraphicsUnit.Point)
                .TextMarginCM = LengthCM(nudTextMargin, mUnits)
                .CharacterGrouping = CInt(nudCharacterGrouping.Value)
            End With
        End Sub

        Public Sub apply_ColorProperites()
            mBarcode.ForeColor = butBarColor.BackColor
            mBarcode.BackColor = butBackColor.BackColor
            mBarcode.TextFontColor = butTextColor.BackColor
        End Sub

        ''' <summary>
        ''' One handler serves all three color buttons. The clicked button is passed to PickColor
        ''' along with the shared dialog.
        ''' </summary>
        Private Sub butColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butBarColor.Click, butBackColor.Click, butTextColor.Click
            PickColor(CType(sender, Button), ColorDialog1)
        End Sub

    End Class

End Namespace
