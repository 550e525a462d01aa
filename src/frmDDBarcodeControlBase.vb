Imports MidaDex.Windows.Forms.BarcodeDrawing

''' <summary>
''' What the property dialogs of the barcodes drawn by a BarcodeControlBase share: the X dimension,
''' margins, tilde and colours on tpBarcode, the captions on tpCaptions, and the position pages.
''' Each dialog adds its symbol's own settings; it shows and applies these with its own through
''' showBarcodeSettings and applyBarcodeSettings. Lengths are shown in the document's units and kept
''' in centimetres by the control. The size follows the symbol.
''' </summary>
Public Class frmDDBarcodeControlBase

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fillEnum(cmbCaptionAlignmentAbove, GetType(StringAlignment))
        fillEnum(cmbCaptionAlignmentBelow, GetType(StringAlignment))
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarcodeControlBase:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the shared settings of the control, names the units beside their lengths and opens
    ''' the dialog on the value page.
    ''' </summary>
    Protected Sub showBarcodeSettings(ByVal bc As BarcodeControlBase)
        nbXDimension.Text = CStr(cmToUnits(bc.XDimensionCM))
        nbLeftMargin.Text = CStr(cmToUnits(bc.LeftMarginCM))
        nbTopMargin.Text = CStr(cmToUnits(bc.TopMarginCM))
        ckApplyTilde.Checked = bc.ApplyTilde
        butForeColor.BackColor = bc.ForeColor
        butBackColor.BackColor = bc.BackColor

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

        For Each l As Label In New Label() {lblXDimensionUnits, lblLeftMarginUnits, lblTopMarginUnits, lblCaptionSpaceAboveUnits, lblCaptionSpaceBelowUnits}
            l.Text = myDDSubComponent.UnitsName
        Next
        TabControl1.SelectedTab = tpValue
    End Sub

    ''' <summary>
    ''' Writes the shared settings into the control; the dialog holds its painting off around this
    ''' and its own settings, so the symbol is rebuilt once.
    ''' </summary>
    Protected Sub applyBarcodeSettings(ByVal bc As BarcodeControlBase)
        bc.XDimensionCM = unitsToCm(CSng(nbXDimension.Text))
        bc.LeftMarginCM = unitsToCm(CSng(nbLeftMargin.Text))
        bc.TopMarginCM = unitsToCm(CSng(nbTopMargin.Text))
        bc.ApplyTilde = ckApplyTilde.Checked
        bc.ForeColor = butForeColor.BackColor
        bc.BackColor = butBackColor.BackColor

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
    End Sub

    Protected Function cmToUnits(ByVal cm As Single) As Single
        Return myDDSubComponent.PointsToUnits(RulerConverter.UnitsToPoints(cm, supportedUnits.cm))
    End Function

    Protected Function unitsToCm(ByVal value As Single) As Single
        Return RulerConverter.PointsToUnits(myDDSubComponent.UnitsToPoints(value), supportedUnits.cm)
    End Function

    Protected Shared Sub fillEnum(ByVal c As ComboBox, ByVal t As Type)
        For Each v As Object In [Enum].GetValues(t)
            c.Items.Add(v)
        Next
    End Sub

    ''' <summary>
    ''' A font button keeps its pending font in Tag and names it in its text.
    ''' </summary>
    Protected Sub showFont(ByVal b As Button, ByVal f As Font)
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
    Private Sub color_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butForeColor.Click, butBackColor.Click, butCaptionColorAbove.Click, butCaptionColorBelow.Click
        PickColor(CType(sender, Button), ColorDialog1)
    End Sub
End Class
