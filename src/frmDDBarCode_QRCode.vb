''' <summary>
''' Property dialog of a QR Code barcode: the value page, the symbol's own settings on tpBarcode,
''' the captions on tpCaptions, and the position pages. Lengths are shown in the document's units
''' and kept in centimetres by the control. The size follows the symbol.
''' </summary>
Public Class frmDDBarCode_QRCode

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fillEnum(cmbEncodingMode, GetType(MidaDex.Windows.Forms.QRCodeBarcode.EncodingModes))
        fillEnum(cmbErrorCorrection, GetType(MidaDex.Windows.Forms.QRCodeBarcode.ErrorCorrectionLevels))
        fillEnum(cmbCaptionAlignmentAbove, GetType(StringAlignment))
        fillEnum(cmbCaptionAlignmentBelow, GetType(StringAlignment))
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarCode_QRCode:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal item As DDBarCode_QRCode)
        Me.New()
        myDDSubComponent = item
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        Dim bc As MidaDex.Windows.Forms.QRCodeBarcode.QRCodeBarcode = CType(myDDSubComponent, DDBarCode_QRCode).Barcode
        cmbEncodingMode.SelectedItem = bc.EncodingMode
        cmbErrorCorrection.SelectedItem = bc.ErrorCorrection
        nudVersion.Value = bc.Version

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
    ''' The symbol's settings are written with painting held off, as when the item is loaded, so
    ''' the symbol is rebuilt once.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler
        Dim bc As MidaDex.Windows.Forms.QRCodeBarcode.QRCodeBarcode = CType(myDDSubComponent, DDBarCode_QRCode).Barcode
        bc.DoPaint = False
        If cmbEncodingMode.SelectedIndex <> -1 Then bc.EncodingMode = cmbEncodingMode.SelectedItem
        If cmbErrorCorrection.SelectedIndex <> -1 Then bc.ErrorCorrection = cmbErrorCorrection.SelectedItem
        bc.Version = CInt(nudVersion.Value)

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
        bc.DoPaint = True

        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarCode_QRCode:applyAll", False, True, 0, Nothing)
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
    Private Sub color_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butForeColor.Click, butBackColor.Click, butCaptionColorAbove.Click, butCaptionColorBelow.Click
        Dim b As Button = CType(sender, Button)
        ColorDialog1.Color = b.BackColor
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then b.BackColor = ColorDialog1.Color
    End Sub
End Class
