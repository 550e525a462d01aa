' A dialog for picking an installed printer and viewing or editing its minimum margins and
' printable area, shown in the caller's units. Choosing a printer points the shared PrintDocument
' and the PrinterSpecs object at that printer, then copies its values into the numeric boxes.
' Edits to the boxes flow back into the PrinterSpecs, stored in thousandths of an inch. The
' printerChanging flag stops those write-backs while the boxes are being filled. Only OK saves the
' known-printer data; Cancel or Escape closes without saving.
Imports System.Drawing.Printing

Public Class frmPrinterConfig : Inherits frmRoundedDialog

    Dim units As supportedUnits
    Dim mDefaultPrinterNameToShow As String = ""

    Private mPrintDocument As New PrintDocument
    ''' <summary>
    ''' ps is built around mPrintDocument when the form is created. Changing that document's printer
    ''' name in setValueofCurrentPrinter therefore affects the same object ps holds.
    ''' </summary>
    Private ps As New PrinterSpecs(mPrintDocument)
    ''' <summary>
    ''' Set only while setValueofCurrentPrinter fills the boxes. It makes updatecollection return
    ''' early, so a half-filled set of boxes is never written back into ps.
    ''' </summary>
    Private printerChanging As Boolean

    Sub New(ByVal munits As supportedUnits, initialPrinterName As String)
        units = munits
        InitializeComponent()
        ' Read by populatePrinters during Load, so it only has to be assigned before the form is
        ' shown.
        mDefaultPrinterNameToShow = initialPrinterName
    End Sub

    Private Sub cmboPrinter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboPrinter.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        setValueofCurrentPrinter()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub setValueofCurrentPrinter()

        printerChanging = True
        mPrintDocument.DefaultPageSettings.PrinterSettings.PrinterName = cmboPrinter.GetItemText(cmboPrinter.SelectedItem)
        ' The spec reads below come after the printer name is recorded in ps.
        ps.cachedPrinterName = mPrintDocument.DefaultPageSettings.PrinterSettings.PrinterName

        ' Stored values are thousandths of an inch. They go through points into the display units,
        ' then are divided by 1000. With inch units, a stored 250 shows as 0.25.
        nbLeftMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minLeftMargin, supportedUnits.inch), units) / 1000
        nbRightMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minRightMargin, supportedUnits.inch), units) / 1000
        nbTopMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minTopMargin, supportedUnits.inch), units) / 1000
        nbBottomMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minBottomMargin, supportedUnits.inch), units) / 1000

        nbPrintableAreaHorizontal.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.PrintableAreaWidth, supportedUnits.inch), units) / 1000
        nbPrintableAreaVertical.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.PrintableAreaHeight, supportedUnits.inch), units) / 1000

        ' The flag is cleared first, then updatecollection runs once by hand. This writes the
        ' freshly shown values back into ps in one pass, instead of once per box change that was
        ' suppressed above.
        printerChanging = False

        updatecollection(Nothing, Nothing)
    End Sub

    Private Sub populatePrinters(ByRef mCmboPrinter As ComboBox)
        ' If listing printers fails, the error is reported and the combo keeps whatever names were
        ' added before the failure.
        On Error GoTo L0
        Dim myPrinterName As String
        With mCmboPrinter
            For Each myPrinterName In Drawing.Printing.PrinterSettings.InstalledPrinters
                .Items.Add(myPrinterName)
                ' The preferred name is shown only if it exactly matches an installed printer;
                ' otherwise the combo text stays unchanged.
                If myPrinterName = mDefaultPrinterNameToShow Then .Text = myPrinterName
            Next
        End With
        Exit Sub
L0:
        Debugger.errorOut("frmPrinterConfig:populatePrinters", False, True, 0, Nothing)

    End Sub

    Private Sub frmPrinterConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Give the proper unit names then start the ps 
        lblMarginBottomUnits.Text = RulerConverter.UnitsName(units)
        lblMarginLeftUnits.Text = RulerConverter.UnitsName(units)
        lblMarginRightUnits.Text = RulerConverter.UnitsName(units)
        lblMarginTopUnits.Text = RulerConverter.UnitsName(units)
        lblPrintableAreaHorizontalUnits.Text = RulerConverter.UnitsName(units)
        lblPrintableAreaVerticalUnits.Text = RulerConverter.UnitsName(units)

        ' The known-printer data is checked on PrinterSpecs itself, so it is loaded only when that
        ' shared data has not been loaded yet.
        If PrinterSpecs.knownPrinters Is Nothing Then
            ps.loadKnownPrinters()
        End If

        ' The unit labels are already set at this point, so the boxes filled when a printer is
        ' selected appear next to the correct unit names.
        Call populatePrinters(cmboPrinter)

        MidaDexApp.alignLabelLeftOfControl(lblMarginBottom, nbBottomMargin)
        MidaDexApp.alignLabelLeftOfControl(lblMarginLeft, nbLeftMargin)
        MidaDexApp.alignLabelLeftOfControl(lblMarginRight, nbRightMargin)
        MidaDexApp.alignLabelLeftOfControl(lblMarginTop, nbTopMargin)

        MidaDexApp.alignLabelLeftOfControl(lblPrintableAreaHorizontal, nbPrintableAreaHorizontal)
        MidaDexApp.alignLabelLeftOfControl(lblPrintableAreaVertical, nbPrintableAreaVertical)


        MidaDexApp.alignLabelRightOfControl(lblMarginBottomUnits, nbBottomMargin)
        MidaDexApp.alignLabelRightOfControl(lblMarginLeftUnits, nbLeftMargin)
        MidaDexApp.alignLabelRightOfControl(lblMarginRightUnits, nbRightMargin)
        MidaDexApp.alignLabelRightOfControl(lblMarginTopUnits, nbTopMargin)

        MidaDexApp.alignLabelRightOfControl(lblPrintableAreaHorizontalUnits, nbPrintableAreaHorizontal)
        MidaDexApp.alignLabelRightOfControl(lblPrintableAreaVerticalUnits, nbPrintableAreaVertical)

    End Sub
    Private Sub updatecollection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nbLeftMargin.ValueChanged, nbRightMargin.ValueChanged, nbTopMargin.ValueChanged, nbBottomMargin.ValueChanged, nbPrintableAreaVertical.ValueChanged, nbPrintableAreaHorizontal.ValueChanged
        If printerChanging = True Then Exit Sub
        ' This is the reverse of the display conversion: box text in display units becomes inches,
        ' times 1000, forced to an integer. With inch units, "0.25" is stored as 250. Any fraction
        ' below a thousandth of an inch is dropped or rounded by forceAsInt.
        ps.minLeftMargin = NumHelp.forceAsInt((RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbLeftMargin.Text), units), supportedUnits.inch)) * 1000)
        ps.minRightMargin = NumHelp.forceAsInt((RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbRightMargin.Text), units), supportedUnits.inch)) * 1000)
        ps.minTopMargin = NumHelp.forceAsInt((RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbTopMargin.Text), units), supportedUnits.inch)) * 1000)
        ps.minBottomMargin = NumHelp.forceAsInt((RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbBottomMargin.Text), units), supportedUnits.inch)) * 1000)

        ps.PrintableAreaHeight = NumHelp.forceAsInt((RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbPrintableAreaVertical.Text), units), supportedUnits.inch)) * 1000)
        ps.PrintableAreaWidth = NumHelp.forceAsInt((RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbPrintableAreaHorizontal.Text), units), supportedUnits.inch)) * 1000)

    End Sub

    ''' <summary>
    ''' Retrieves the values from the printer driver
    ''' </summary>
    Private Sub butLoadFromPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLoadFromPrinter.Click
        Me.Cursor = Cursors.WaitCursor
        ' Overwrites the margins in ps with the driver's values, then reloads the boxes. Because
        ' setValueofCurrentPrinter reapplies the combo's printer name first, the combo selection
        ' must still match the printer.
        PrinterSpecs.updateHardMarginsFromPrinter(ps)
        setValueofCurrentPrinter()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Only this path saves the known-printer data. The document is disposed and ps released,
        ' so the form must not be used again after OK.
        mPrintDocument.Dispose()
        ps.saveKnownPrinters()
        ps = Nothing

        Me.Close()
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo L0
        ' Escape acts the same as Cancel, and F1 opens help. An error in either path is reported
        ' rather than thrown.
        If e.KeyValue = Keys.Escape Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            HelpFile.Open()
        End If
        Exit Sub
L0:
        Debugger.errorOut("frmPrinterConfig:OnKeyUp", False, True, 0, Nothing)
    End Sub

End Class
