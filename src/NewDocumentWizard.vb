Public Class NewDocumentWizard
    Public Sub New(ByRef unShownDocument As frmMidaDexDocument)
        ' Any error jumps to the handler, which logs it; the document is then neither shown
        ' nor disposed.
        On Error GoTo Err_Handler

        'Run the Label Wizard to Create a Label Stock Definition
        Dim wizard1 As New frmLabelCreationWizardOptions(unShownDocument.DesignSpace1.LabelComponent1.PrintingLayout)
        ' Parented to the document's ParentForm because the document itself is not shown yet.
        Dim result As DialogResult = wizard1.ShowDialog(unShownDocument.ParentForm)
        Dim stockPredefined As Boolean = wizard1.rbLabelStockPredefined.Checked
        wizard1.Dispose()
        If Not result = DialogResult.Cancel Then
            If stockPredefined Then
                If Not unShownDocument.DesignSpace1.LabelComponent1.PrintingLayout.LabelStockDefinition.choose(True) Then
                    'the user did not select a label
                    unShownDocument.Close()
                    ' The document is disposed here, so the caller's reference must not be
                    ' used after this constructor returns.
                    unShownDocument.Dispose()
                    Exit Sub
                End If
            Else
                'They are doing a custom stock definition
                'so run the second part of the wizard
                Dim wizard2 As New frmLabelCreationWizardStockDefinition(unShownDocument.DesignSpace1.LabelComponent1.PrintingLayout, True)
                Dim result2 As DialogResult = wizard2.ShowDialog(unShownDocument.ParentForm)
                wizard2.Dispose()
                If result2 = DialogResult.Cancel Then
                    'The user did not select a label
                    unShownDocument.Close()
                    unShownDocument.Dispose()
                    Exit Sub
                End If
            End If
        Else
            ' Always True here, since only Cancel reaches this branch.
            If result = DialogResult.Cancel Then
                'They just wanted to see a design view without anything else
                unShownDocument.Close()
                unShownDocument.Dispose()
                Exit Sub
            End If
        End If

        'and now show the form
        unShownDocument.WindowState = FormWindowState.Maximized
        ' The document is shown only after a stock definition has been chosen or defined.
        unShownDocument.Show()
        Exit Sub
Err_Handler:
        Debugger.errorOut("Error-NewDocumentWizard:New", False, True, 0, Nothing)
    End Sub
End Class
