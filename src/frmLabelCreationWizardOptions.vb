' Wizard page where the user picks measurement units and a printer for a label layout, with the
' choices written into the print options passed to the constructor. The constructor keeps that
' object, fills the printer list from the installed printers and preselects the stored name. It
' disables the list when the spooler check fails or no printers are installed. validateData writes
' the chosen units to the design space and the selected printer name back into the options. The
' caption labels check their radio buttons when clicked, and Load lines each label up beside its
' button.
Option Strict On
Option Explicit On

Public Class frmLabelCreationWizardOptions
    Inherits frmLabelCreationWizardTemplate

    Private mPrintOptions As PrintOptions

    Public Sub New(ByRef PrintLabelLayout As PrintOptions)
        MyBase.New()
        On Error GoTo errorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'set the printer properties and fill the controls
        mPrintOptions = PrintLabelLayout

        populatePrinters(cmboPrinter)

        ' The list stays filled but cannot be changed; with no installed printers it is empty,
        ' which validateData accepts.
        If WMIFunctions.isSpoolerRuning = False Or Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            cmboPrinter.Enabled = False
        End If

        Exit Sub
errorHandler:
        Debugger.errorOut("frmLabelCreationWizardOptions:New", False, True)
    End Sub

    Private Sub populatePrinters(ByRef mCmboPrinter As ComboBox)
        On Error GoTo errorHandler
        '-----
        Dim strPrinterName As String
        Dim i As Integer

        With mCmboPrinter
            For Each strPrinterName In Drawing.Printing.PrinterSettings.InstalledPrinters
                .Items.Add(strPrinterName)
            Next
            ' Matches by text against the stored name; if several items match, the last one wins,
            ' and if none match SelectedIndex stays -1.
            For i = 0 To .Items.Count - 1
                If .GetItemText(.Items(i)) = mPrintOptions.PrinterName Then
                    .SelectedIndex = i
                End If
            Next
        End With
        Exit Sub
errorHandler:
        Debugger.errorOut("frmPrintOptions:populatePrinters", False, True)
    End Sub

    Public Overrides Function validateData() As Boolean
        On Error GoTo errDef
        '-----
        If rbUnitsInches.Checked = True Then
            ' Units are applied before the printer check, so they are saved even when validation
            ' then returns False.
            mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.units = supportedUnits.inch
        ElseIf rbUnitsCentimeters.Checked = True Then
            mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.units = supportedUnits.cm
        Else
            ' Execution continues after the message, so validation can still succeed with the
            ' units left unchanged.
            MsgBox("Error(frmLabelCreationWizardOptions): Some Unknown Units Typed was checked", MsgBoxStyle.Critical)
        End If

        ' A selection saves its name; an empty list passes without touching PrinterName; items
        ' with no selection block the step.
        If cmboPrinter.SelectedIndex <> -1 Then
            mPrintOptions.PrinterName = cmboPrinter.GetItemText(cmboPrinter.Items(cmboPrinter.SelectedIndex))
            Return True
        ElseIf cmboPrinter.Items.Count = 0 Then
            Return True
        Else
            MsgBox("Please select a printer")
            Return False
        End If



        Exit Function
errDef:
        ' Error 5 is reported as an unavailable printer; either branch then ends the function with
        ' the default False.
        If Err.Number = 5 Then
            MsgBox("The printer you have selected '" & cmboPrinter.GetItemText(cmboPrinter.Items(cmboPrinter.SelectedIndex)) & "' is unavailable. Please pick a different printer." & vbCr & "[" & Err.Description & "]", MsgBoxStyle.Critical, "Printer Unavailable")
        Else
            Debugger.errorOut("frmLabelCreationWizardOptions:validateData", False, True)
        End If
    End Function

    ''' <summary>
    ''' Clicking a caption label checks its paired radio button, so the label acts as part of the
    ''' button.
    ''' </summary>
    Private Sub lblLabelStockCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLabelStockCustom.Click
        rbLabelStockCustom.Checked = True
    End Sub

    Private Sub lblUnitsInches_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnitsInches.Click
        rbUnitsInches.Checked = True
    End Sub

    Private Sub lblUnitsCentimeters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnitsCentimeters.Click
        rbUnitsCentimeters.Checked = True
    End Sub


    Private Sub lblLabelStockPredefined_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLabelStockPredefined.Click
        rbLabelStockPredefined.Checked = True
    End Sub

    Private Sub frmLabelCreationWizardOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If isDesignMode = True Then Exit Sub
        MidaDexApp.alignLabelRightOfControl(lblUnitsCentimeters, rbUnitsCentimeters)
        MidaDexApp.alignLabelRightOfControl(lblUnitsInches, rbUnitsInches)
        MidaDexApp.alignLabelRightOfControl(lblLabelStockPredefined, rbLabelStockPredefined)
        MidaDexApp.alignLabelRightOfControl(lblLabelStockCustom, rbLabelStockCustom)
        Me.Visible = True
    End Sub

End Class
