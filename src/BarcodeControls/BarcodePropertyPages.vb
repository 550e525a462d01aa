Namespace Windows.Forms.BarcodeDrawing

    ''' <summary>What the barcode property pages share: lengths in the label's units and colour buttons.</summary>
    Friend Module BarcodePropertyPages

        ''' <summary>Shows a length kept in cm in the label's units, within the box's range.</summary>
        Public Sub ShowLength(ByVal box As NumericUpDown, ByVal cm As Single, ByVal units As supportedUnits)
            ShowNumber(box, CDec(PointsToUnits(UnitsToPoints(cm, supportedUnits.cm), units)))
        End Sub

        ''' <summary>The box's length, in the label's units, back in cm.</summary>
        Public Function LengthCM(ByVal box As NumericUpDown, ByVal units As supportedUnits) As Single
            Return PointsToUnits(UnitsToPoints(CSng(box.Value), units), supportedUnits.cm)
        End Function

        Public Sub ShowNumber(ByVal box As NumericUpDown, ByVal value As Decimal)
            box.Value = Math.Max(box.Minimum, Math.Min(box.Maximum, Math.Round(value, box.DecimalPlaces)))
        End Sub

        ''' <summary>Lets the user pick the colour a button shows.</summary>
        Public Sub PickColor(ByVal button As Button, ByVal dialog As ColorDialog)
            dialog.Color = button.BackColor
            If dialog.ShowDialog() = DialogResult.OK Then button.BackColor = dialog.Color
        End Sub

    End Module

End Namespace
