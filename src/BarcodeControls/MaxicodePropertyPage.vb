Namespace Windows.Forms.Maxicode.PropertyPage

    ''' <summary>
    ''' Editors for a Maxicode control's own settings, on two tab pages (MaxiCode and Colors) that
    ''' the item's property dialog takes into its own tab control. The apply_ methods write the
    ''' edited values straight into the control.
    ''' </summary>
    Public Class frmBarcodeProperties
        Inherits Form

        ''' <summary>
        ''' The control edited here. It is set before InitializeComponent and never replaced, and
        ''' the apply_ methods write into it directly.
        ''' </summary>
        Private ReadOnly mBarcode As Maxicode

        Friend WithEvents TabControl1 As TabControl
        Friend WithEvents tpMaxicode As TabPage
        Friend WithEvents tpColors As TabPage
        Friend WithEvents cmbMode As ComboBox
        Friend WithEvents txZipCode As TextBox
        Friend WithEvents txCountryCode As TextBox
        Friend WithEvents txServiceClass As TextBox
        Friend WithEvents nudNumberOfCodes As NumericUpDown
        Friend WithEvents nudPositionOfCode As NumericUpDown
        Friend WithEvents txCaptionAbove As TextBox
        Friend WithEvents txCaptionBelow As TextBox
        Friend WithEvents pnForeColor As Panel
        Friend WithEvents pnBackColor As Panel
        Friend WithEvents pnCaptionTopColor As Panel
        Friend WithEvents pnCaptionBottomColor As Panel
        Friend WithEvents ColorDialog1 As ColorDialog

        Public Sub New(ByVal barcode As Maxicode)
            MyBase.New()
            mBarcode = barcode
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            TabControl1 = New TabControl()
            tpMaxicode = New TabPage("MaxiCode")
            tpColors = New TabPage("Colors")
            cmbMode = New ComboBox()
            txZipCode = New TextBox()
            txCountryCode = New TextBox()
            txServiceClass = New TextBox()
            nudNumberOfCodes = New NumericUpDown()
            nudPositionOfCode = New NumericUpDown()
            txCaptionAbove = New TextBox()
            txCaptionBelow = New TextBox()
            pnForeColor = New Panel()
            pnBackColor = New Panel()
            pnCaptionTopColor = New Panel()
            pnCaptionBottomColor = New Panel()
            ColorDialog1 = New ColorDialog()

            cmbMode.DropDownStyle = ComboBoxStyle.DropDownList
            cmbMode.Items.AddRange(New Object() {"Mode 2: carrier message, numeric postal code",
                                                 "Mode 3: carrier message, alphanumeric postal code",
                                                 "Mode 4: standard symbol",
                                                 "Mode 5: full error correction",
                                                 "Mode 6: reader programming"})
            AddRow(tpMaxicode, 0, "Mode:", cmbMode, 230)
            AddRow(tpMaxicode, 1, "Postal code:", txZipCode, 120)
            AddRow(tpMaxicode, 2, "Country code:", txCountryCode, 60)
            AddRow(tpMaxicode, 3, "Service class:", txServiceClass, 60)
            txZipCode.MaxLength = 9
            txCountryCode.MaxLength = 3
            txServiceClass.MaxLength = 3
            nudNumberOfCodes.Minimum = 1
            nudNumberOfCodes.Maximum = 8
            nudPositionOfCode.Minimum = 1
            nudPositionOfCode.Maximum = 8
            AddRow(tpMaxicode, 4, "Number of symbols:", nudNumberOfCodes, 60)
            AddRow(tpMaxicode, 5, "Position of this symbol:", nudPositionOfCode, 60)
            AddRow(tpMaxicode, 6, "Caption above:", txCaptionAbove, 230)
            AddRow(tpMaxicode, 7, "Caption below:", txCaptionBelow, 230)

            For Each p As Panel In New Panel() {pnForeColor, pnBackColor, pnCaptionTopColor, pnCaptionBottomColor}
                p.BorderStyle = BorderStyle.FixedSingle
                p.Cursor = Cursors.Hand
            Next
            AddRow(tpColors, 0, "Symbol color:", pnForeColor, 60)
            AddRow(tpColors, 1, "Background color:", pnBackColor, 60)
            AddRow(tpColors, 2, "Caption above color:", pnCaptionTopColor, 60)
            AddRow(tpColors, 3, "Caption below color:", pnCaptionBottomColor, 60)

            TabControl1.TabPages.Add(tpMaxicode)
            TabControl1.TabPages.Add(tpColors)
            TabControl1.Dock = DockStyle.Fill
            Controls.Add(TabControl1)
            ClientSize = New Size(400, 330)
            Text = "MaxiCode Properties"
        End Sub

        ''' <summary>A label and its editor on row n of a page.</summary>
        Private Shared Sub AddRow(ByVal page As TabPage, ByVal n As Integer, ByVal caption As String, ByVal editor As Control, ByVal width As Integer)
            ' Rows are 34 pixels apart, and each label sits 3 pixels lower than its editor so the
            ' text lines up. For example, row 2 puts the label at y 85 and the editor at y 82.
            Dim lbl As New Label()
            lbl.Text = caption
            lbl.AutoSize = True
            lbl.Location = New Point(12, 17 + n * 34)
            editor.Location = New Point(160, 14 + n * 34)
            editor.Size = New Size(width, 23)
            page.Controls.Add(lbl)
            page.Controls.Add(editor)
        End Sub

        ''' <summary>Fills the editors from the control; units are those of the label (no lengths are edited here).</summary>
        Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
            ' Mode numbers start at 2, so index = mode − 2 (Mode2 → 0, Mode6 → 4). The mode list
            ' must stay in enum order, and apply_MX_Properties adds the 2 back. When the index
            ' changes, SelectedIndexChanged fires and enables or disables the postal boxes.
            cmbMode.SelectedIndex = CInt(mBarcode.EncodingMode) - 2
            txZipCode.Text = mBarcode.ZipCode
            txCountryCode.Text = mBarcode.CountryCode
            txServiceClass.Text = mBarcode.ServiceClass
            ' NumericUpDown.Value throws outside its Minimum..Maximum range of 1 to 8, so the
            ' control's counts are clamped first; a stored 0 shows as 1 and 12 shows as 8.
            nudNumberOfCodes.Value = Math.Min(8, Math.Max(1, mBarcode.NumberOfCodes))
            nudPositionOfCode.Value = Math.Min(8, Math.Max(1, mBarcode.PositionOfCode))
            txCaptionAbove.Text = mBarcode.CaptionAbove
            txCaptionBelow.Text = mBarcode.CaptionBelow
            pnForeColor.BackColor = mBarcode.ForeColor
            pnBackColor.BackColor = mBarcode.BackColor
            pnCaptionTopColor.BackColor = mBarcode.CaptionTopColor
            pnCaptionBottomColor.BackColor = mBarcode.CaptionBottomColor
        End Sub

        ''' <summary>
        ''' Each Maxicode setter calls SymbolChanged, so the symbol is rebuilt. Settings that cannot
        ''' be encoded are not checked here; they are reported in red when the control paints.
        ''' </summary>
        Public Sub apply_MX_Properties()
            mBarcode.EncodingMode = CType(cmbMode.SelectedIndex + 2, EncodingModes)
            mBarcode.ZipCode = txZipCode.Text
            mBarcode.CountryCode = txCountryCode.Text
            mBarcode.ServiceClass = txServiceClass.Text
            mBarcode.NumberOfCodes = CInt(nudNumberOfCodes.Value)
            mBarcode.PositionOfCode = CInt(nudPositionOfCode.Value)
            mBarcode.CaptionAbove = txCaptionAbove.Text
            mBarcode.CaptionBelow = txCaptionBelow.Text
        End Sub

        ''' <summary>
        ''' Copies all four panel colors in one step, caption colors included.
        ''' </summary>
        Public Sub apply_ColorProperites()
            mBarcode.ForeColor = pnForeColor.BackColor
            mBarcode.BackColor = pnBackColor.BackColor
            mBarcode.CaptionTopColor = pnCaptionTopColor.BackColor
            mBarcode.CaptionBottomColor = pnCaptionBottomColor.BackColor
        End Sub

        ''' <summary>The postal data belongs to modes 2 and 3 only.</summary>
        Private Sub cmbMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbMode.SelectedIndexChanged
            ' Indices 0 and 1 are modes 2 and 3. Disabled boxes keep their text, and
            ' apply_MX_Properties still writes it.
            Dim carrier As Boolean = cmbMode.SelectedIndex <= 1
            txZipCode.Enabled = carrier
            txCountryCode.Enabled = carrier
            txServiceClass.Enabled = carrier
        End Sub

        Private Sub colorPanel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pnForeColor.Click, pnBackColor.Click, pnCaptionTopColor.Click, pnCaptionBottomColor.Click
            ' The dialog opens on the panel's current color, and only OK changes the panel. The
            ' control gets the new color when apply_ColorProperites runs.
            Dim p As Panel = CType(sender, Panel)
            ColorDialog1.Color = p.BackColor
            If ColorDialog1.ShowDialog(p.FindForm()) = DialogResult.OK Then p.BackColor = ColorDialog1.Color
        End Sub
    End Class
End Namespace
