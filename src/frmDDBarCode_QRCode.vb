''' <summary>
''' Property dialog of a QR Code barcode: the value page, the symbol's own settings on tpBarcode,
''' the captions on tpCaptions, and the position pages; frmDDBarcodeControlBase holds the settings
''' every barcode control has.
''' </summary>
Public Class frmDDBarCode_QRCode

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fillEnum(cmbEncodingMode, GetType(MidaDex.Windows.Forms.QRCodeBarcode.EncodingModes))
        fillEnum(cmbErrorCorrection, GetType(MidaDex.Windows.Forms.QRCodeBarcode.ErrorCorrectionLevels))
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
        showBarcodeSettings(bc)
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
        applyBarcodeSettings(bc)
        bc.DoPaint = True

        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarCode_QRCode:applyAll", False, True, 0, Nothing)
    End Sub
End Class
