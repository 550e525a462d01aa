Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.DataMatrixBarcode.PropertyPage

    ''' <summary>
    ''' Editor for a Data Matrix control's own settings. Its tab pages are taken into the item's
    ''' property dialog; ReInitializePropertyPageValues fills them from the control and the
    ''' apply_ methods write them back to it.
    ''' </summary>
    Public Class frmBarcodeProperties

        ''' <summary>
        ''' The control whose settings the tab pages show and, through the apply_ methods, change
        ''' directly.
        ''' </summary>
        Private mBarcode As DataMatrixBarcode
        ''' <summary>
        ''' ReInitializePropertyPageValues sets this and apply_SizeProperites uses it to read the
        ''' lengths back, so the pages must be filled before sizes are applied.
        ''' </summary>
        Private mUnits As supportedUnits

        Public Sub New(ByVal barcode As DataMatrixBarcode)
            MyBase.New()
            InitializeComponent()
            mBarcode = barcode
            ' The combo items are the enum member names, which is why the selection is set from
            ' ToString and read back with Enum.Parse.
            cmbEncodingMode.Items.AddRange([Enum].GetNames(GetType(EncodingModes)))
            cmbPreferredFormat.Items.AddRange([Enum].GetNames(GetType(PreferredFormats)))
        End Sub

        Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
            mUnits = units
            ' Each of the three length labels gets the same suffix: the unit name in brackets,
            ' then a colon.
            Dim unitName As String = " (" & UnitsName(units) & "):"
            lblXDimension.Text = "X dimension" & unitName
            lblLeftMargin.Text = "Left margin" & unitName
            lblTopMargin.Text = "Top margin" & unitName
            With mBarcode
                ' Lengths are kept in cm on the control and shown in the chosen units; LengthCM in
                ' apply_SizeProperites reverses this with the same mUnits.
                ShowLength(nudXDimension, .XDimensionCM, units)
                ShowLength(nudLeftMargin, .LeftMarginCM, units)
                ShowLength(nudTopMargin, .TopMarginCM, units)

                cmbEncodingMode.SelectedItem = .EncodingMode.ToString()
                cmbPreferredFormat.SelectedItem = .PreferredFormat.ToString()
                chkApplyTilde.Checked = .ApplyTilde
                txtCaptionAbove.Text = .CaptionAbove
                ' The alignment combos are indexed by StringAlignment's value (Near 0, Center 1,
                ' Far 2), so their items must stay in that order.
                cmbCaptionTopAlignment.SelectedIndex = CInt(.CaptionTopAlignment)
                txtCaptionBelow.Text = .CaptionBelow
                cmbCaptionBottomAlignment.SelectedIndex = CInt(.CaptionBottomAlignment)

                ' Each colour button holds its colour in BackColor until apply_ColorProperites
                ' copies it back to the control.
                butForeColor.BackColor = .ForeColor
                butBackColor.BackColor = .BackColor
                butCaptionTopColor.BackColor = .CaptionTopColor
                butCaptionBottomColor.BackColor = .CaptionBottomColor
            End With
        End Sub

        Public Sub apply_SizeProperites()
            mBarcode.XDimensionCM = LengthCM(nudXDimension, mUnits)
            mBarcode.LeftMarginCM = LengthCM(nudLeftMargin, mUnits)
            mBarcode.TopMarginCM = LengthCM(nudTopMargin, mUnits)
        End Sub

        Public Sub apply_ColorProperites()
            mBarcode.ForeColor = butForeColor.BackColor
            mBarcode.BackColor = butBackColor.BackColor
            mBarcode.CaptionTopColor = butCaptionTopColor.BackColor
            mBarcode.CaptionBottomColor = butCaptionBottomColor.BackColor
        End Sub

        Public Sub apply_DM_Properties()
            With mBarcode
                ' An item must be selected in each combo: with no selection CStr gives an empty
                ' string, which Enum.Parse rejects with an exception.
                .EncodingMode = CType([Enum].Parse(GetType(EncodingModes), CStr(cmbEncodingMode.SelectedItem)), EncodingModes)
                .PreferredFormat = CType([Enum].Parse(GetType(PreferredFormats), CStr(cmbPreferredFormat.SelectedItem)), PreferredFormats)
                .ApplyTilde = chkApplyTilde.Checked
                .CaptionAbove = txtCaptionAbove.Text
                .CaptionTopAlignment = CType(cmbCaptionTopAlignment.SelectedIndex, StringAlignment)
                .CaptionBelow = txtCaptionBelow.Text
                .CaptionBottomAlignment = CType(cmbCaptionBottomAlignment.SelectedIndex, StringAlignment)
            End With
        End Sub

        ''' <summary>
        ''' One handler serves all four colour buttons; the clicked button, taken from sender, is
        ''' passed to PickColor with the shared ColorDialog1.
        ''' </summary>
        Private Sub butColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butForeColor.Click, butBackColor.Click, butCaptionTopColor.Click, butCaptionBottomColor.Click
            PickColor(CType(sender, Button), ColorDialog1)
        End Sub

    End Class

End Namespace
