''' <summary>
''' Property dialog of a PDF417 barcode: the value page, the symbol's own settings on tpBarcode,
''' the captions on tpCaptions, and the position pages; frmDDBarcodeControlBase holds the settings
''' every barcode control has.
''' </summary>
Public Class frmDDBarcode_PDF417

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fillEnum(cmbPDFMode, GetType(MidaDex.Windows.Forms.PDF417Barcode.PDF417Modes))
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarcode_PDF417:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal item As DDBarcode_PDF417)
        Me.New()
        myDDSubComponent = item
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        Dim bc As MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode = CType(myDDSubComponent, DDBarcode_PDF417).Barcode
        cmbPDFMode.SelectedItem = bc.PDFMode
        nudPDFErrorCorrectionLevel.Value = bc.PDFErrorCorrectionLevel
        nudPDFColumns.Value = bc.PDFColumns
        nudPDFRows.Value = bc.PDFRows
        nbXtoYRatio.Text = CStr(bc.XtoYRatio)
        ckTruncated.Checked = bc.Truncated
        showBarcodeSettings(bc)
    End Sub

    ''' <summary>
    ''' The symbol's settings are written with painting held off, as when the item is loaded, so
    ''' the symbol is rebuilt once.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler
        Dim bc As MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode = CType(myDDSubComponent, DDBarcode_PDF417).Barcode
        bc.DoPaint = False
        If cmbPDFMode.SelectedIndex <> -1 Then bc.PDFMode = cmbPDFMode.SelectedItem
        bc.PDFErrorCorrectionLevel = CInt(nudPDFErrorCorrectionLevel.Value)
        bc.PDFColumns = CInt(nudPDFColumns.Value)
        bc.PDFRows = CInt(nudPDFRows.Value)
        bc.XtoYRatio = CDbl(nbXtoYRatio.Text)
        bc.Truncated = ckTruncated.Checked
        applyBarcodeSettings(bc)
        bc.DoPaint = True

        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarcode_PDF417:applyAll", False, True, 0, Nothing)
    End Sub
End Class
