Public Class frmDDBarcode_DataMatrix
    Dim mBarcodeForm As MidaDex.Windows.Forms.DataMatrixBarcode.PropertyPage.frmBarcodeProperties
    Sub New()
        MyBase.New()
        On Error GoTo catchError

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mBarcodeForm = Nothing
        Exit Sub
catchError:
        Debugger.errorOut("frmDDBarcode_DataMatrix:New", False, True, 0, Nothing)
    End Sub

    Sub New(ByVal item As DDBarcode_DataMatrix)
        Me.New()
        myDDSubComponent = item
        mBarcodeForm = New MidaDex.Windows.Forms.DataMatrixBarcode.PropertyPage.frmBarcodeProperties(item.Barcode)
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
        ' mBarcodeForm must be assigned before this runs. Nothing here checks for Nothing or
        ' catches errors, so a failure reaches the caller.
        mBarcodeForm.ReInitializePropertyPageValues(myDDSubComponent.Units)
        TabControl1.SelectedTab = tpValue
    End Sub
    Protected Overrides Sub applyAll()
        On Error GoTo catchError
        Dim DM As DDBarcode_DataMatrix = myDDSubComponent
        ' Barcode settings reach the component before the base apply. Any error skips the
        ' remaining steps, including MyBase.applyAll.
        If Not mBarcodeForm Is Nothing Then
            mBarcodeForm.apply_SizeProperites()
            mBarcodeForm.apply_ColorProperites()
            mBarcodeForm.apply_DM_Properties()
        End If
        MyBase.applyAll()
        Exit Sub
catchError:
        Debugger.errorOut("frmDDBarcode_DataMatrix:applyAll", False, True, 0, Nothing)
    End Sub

End Class
