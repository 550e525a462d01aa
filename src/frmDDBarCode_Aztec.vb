''' <summary>
''' Property dialog of an Aztec barcode: the value page, the symbol's own settings on tpBarcode,
''' the captions on tpCaptions, and the position pages; frmDDBarcodeControlBase holds the settings
''' every barcode control has.
''' </summary>
Public Class frmDDBarCode_Aztec

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarCode_Aztec:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal item As DDBarCode_Aztec)
        Me.New()
        myDDSubComponent = item
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        Dim bc As MidaDex.Windows.Forms.AztecBarcode.AztecBarcode = CType(myDDSubComponent, DDBarCode_Aztec).Barcode
        nudErrorCorrectionLevel.Value = bc.ErrorCorrectionLevel
        nudNumberOfSymbols.Value = bc.NumberOfSymbols
        txMessageAppend.Text = bc.MessageAppend
        ckReaderInitialization.Checked = bc.readerInitialization
        showBarcodeSettings(bc)
    End Sub

    ''' <summary>
    ''' The symbol's settings are written with painting held off, as when the item is loaded, so
    ''' the symbol is rebuilt once.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler
        Dim bc As MidaDex.Windows.Forms.AztecBarcode.AztecBarcode = CType(myDDSubComponent, DDBarCode_Aztec).Barcode
        bc.DoPaint = False
        bc.ErrorCorrectionLevel = CInt(nudErrorCorrectionLevel.Value)
        bc.NumberOfSymbols = CInt(nudNumberOfSymbols.Value)
        bc.MessageAppend = txMessageAppend.Text
        bc.readerInitialization = ckReaderInitialization.Checked
        applyBarcodeSettings(bc)
        bc.DoPaint = True

        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarCode_Aztec:applyAll", False, True, 0, Nothing)
    End Sub
End Class
