Public Class frmDDBarcode_Linear
    Dim mBarcodeForm As MidaDex.Windows.Forms.LinearBarCode.PropertyPage.frmBarcodeProperties
    Sub New()
        MyBase.New()
        On Error GoTo catchError
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        mBarcodeForm = Nothing
        Exit Sub
catchError:
        Debugger.errorOut("frmDDBarcode_Linear:New", False, True, 0, Nothing)

    End Sub

    Sub New(ByVal item As DDBarcode_Linear)
        Me.New()
        myDDSubComponent = item
        mBarcodeForm = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.frmBarcodeProperties(item.Barcode)
        ' The property form's pages are shown in this dialog.
        For Each tc As TabControl In mBarcodeForm.Controls.OfType(Of TabControl)().ToArray()
            Do While tc.TabPages.Count > 0
                TabControl1.TabPages.Add(tc.TabPages(0))
            Loop
        Next
    End Sub
    'This performs additional initialization when a property page has a parent property page (single tabbed dialog box)

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        ' mBarcodeForm must be assigned first. Nothing here checks for Nothing or catches errors.
        mBarcodeForm.ReInitializePropertyPageValues(myDDSubComponent.Units)
        TabControl1.SelectedTab = tpValue
    End Sub
    Protected Overrides Sub applyAll()
        On Error GoTo catchError
        Dim objBarcode As DDBarcode_Linear = myDDSubComponent
        ' An error at any step jumps to the handler and skips every later step, including
        ' MyBase.applyAll.
        If Not mBarcodeForm Is Nothing Then
            mBarcodeForm.apply_SizeProperites()
            mBarcodeForm.apply_EncodingProperites()
            mBarcodeForm.apply_TextProperites()
            mBarcodeForm.apply_ColorProperites()
        End If
        ' Runs even when no barcode form is attached. Values are pulled after the form's settings
        ' are applied.
        objBarcode.pullAllValuesFromSourceControl()
        MyBase.applyAll()
        Exit Sub
catchError:
        Debugger.errorOut("frmDDBarcode_Linear:applyAll", False, True, 0, Nothing)

    End Sub
End Class
