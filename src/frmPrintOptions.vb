' Gathers the settings for a label print job, previews the sheet layout and writes the choices
' back into the PrintOptions object handed to the constructor. The constructor stores that object
' in mPrintOptions and opens the form collapsed. Load fills the printer list, the range and
' ordering buttons and the spin-box limits from the object. Changes to the position, count and
' orientation controls call updateExample, which renders into the cached mBackGroundBMP;
' pbExample_Paint then copies that bitmap to the picture box. butPrint_Click first vets the chosen
' printer's driver through isDriverOK, then copies every control back into mPrintOptions, and it
' reports any failure by setting DialogResult to Abort.
Imports Microsoft.Win32

Partial Public Class frmPrintOptions
    Inherits frmRoundedDialog
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' True after butAdvanced_Click has expanded the form to show gbAdvanced, and False once it has
    ''' collapsed it again.
    ''' </summary>
    Dim isClosed As Boolean = False 'used for the advanced dialogue box

    ''' <summary>
    ''' mPrintOptions must be set here before Load or updateExample run, because both read it
    ''' without a Nothing check.
    ''' </summary>
    Sub New(ByRef myOptions As PrintOptions)
        On Error GoTo errorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        mPrintOptions = myOptions
        If mPrintOptions.rememberLastUsedOptions Then
            'update the print range to reflect the last used print options
            nudFirstLabel.Value = mPrintOptions.PrintRangeDefinition.firstLabelToPrint
            nudLastLabel.Value = mPrintOptions.PrintRangeDefinition.lastLabelToPrint
            ' Ticking the box here lets butPrint_Click write the same flag back unless the user
            ' clears it.
            ckRememberSettings.Checked = True
        End If
        ' The width ends 10 pixels past the right edge of Cancel and the height 10 pixels below
        ' Advanced, so gbAdvanced starts out below the visible area.
        Me.ClientSize = New Size((butCancel.Left + butCancel.Width + 10), (butAdvanced.Top + butAdvanced.Height + 10))
        Exit Sub
errorHandler:
        ' Any error in construction is passed to the shared error reporter instead of escaping to
        ' the caller.
        Debugger.errorOut("frmPrintOptions:New", False, True, 0, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' The options shared by every handler: Load and updateExample read it, and butPrint_Click and
    ''' butPrinterProperties_Click write to it.
    ''' </summary>
    Protected mPrintOptions As PrintOptions

#Region " Wizard Color Options "
    ''' <summary>
    ''' Holds the last rendered preview; it stays Nothing until updateExample first runs.
    ''' </summary>
    Private mBackGroundBMP As System.Drawing.Bitmap
#End Region

    Private Sub pbExample_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
                                Handles pbExample.Paint
        On Error GoTo errorHandler
        ' When nothing is cached yet, the preview is rendered instead of drawn. The next paint
        ' then shows the bitmap, unless updateExample already drew it straight to the control.
        If mBackGroundBMP Is Nothing Then Call updateExample() : Exit Sub
        e.Graphics.DrawImage(mBackGroundBMP, 0, 0)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmLabelCreationWizardStockDefinition:pbExample_Paint", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Draws the sheet in picture-box pixels. Shaded margins surround a white print area, positions
    ''' that will be printed show the canvas image, and other positions are grey and numbered in
    ''' print order.
    ''' </summary>
    Public Sub updateExample()
        ' Any failing statement is skipped and drawing carries on with whatever values are set, so
        ' a bad stock definition yields a partial picture instead of an error.
        On Error Resume Next
        ' Calls made while the form is hidden, such as ValueChanged events raised during Load,
        ' draw nothing.
        If Me.Visible = False Then Exit Sub
        Dim rows, cols, columnLocation, rowLocation, labelWidth, labelHeight As Single
        Dim labelCount As Integer
        Dim gr As System.Drawing.Graphics
        Dim graphicsPathBoundary As System.Drawing.Drawing2D.GraphicsPath
        Dim rectangleArea As RectangleF

        ' Each axis gets its own pixels-per-paper-unit factor; a 200-pixel box over a paper width
        ' of 8.5 gives about 23.53, so a 0.25 margin becomes about 5.88 pixels.
        Dim scalingWidth As Single = pbExample.Width / mPrintOptions.LabelStockDefinition.PaperWidth
        Dim scalingHeight As Single = pbExample.Height / mPrintOptions.LabelStockDefinition.PaperHeight
        'get the scaling information

        Dim leftMargin As Single = mPrintOptions.LabelStockDefinition.marginLeft * scalingWidth
        Dim rightMargin As Single = mPrintOptions.LabelStockDefinition.marginRight * scalingWidth
        Dim topMargin As Single = mPrintOptions.LabelStockDefinition.marginTop * scalingHeight
        Dim bottomMargin As Single = mPrintOptions.LabelStockDefinition.marginBottom * scalingHeight
        Dim horizontalSpacing As Single = mPrintOptions.LabelStockDefinition.horizontalSpacing * scalingWidth
        Dim verticalSpacing As Single = mPrintOptions.LabelStockDefinition.verticalSpacing * scalingHeight
        Dim singleLabelWidth As Single = mPrintOptions.LabelStockDefinition.labelWidth * scalingWidth
        Dim singleLabelHeight As Single = mPrintOptions.LabelStockDefinition.labelHeight * scalingHeight
        'get the spacing information

        'set up the background image if it needs to be set up
        If mBackGroundBMP Is Nothing Then
            Dim tempGraphic As System.Drawing.Graphics = pbExample.CreateGraphics
            ' The bitmap is created at the picture box size and with the screen graphics'
            ' resolution.
            mBackGroundBMP = New System.Drawing.Bitmap(pbExample.Width, pbExample.Height, tempGraphic)
            tempGraphic.Dispose()
        ElseIf (Not mBackGroundBMP.Width = Me.Width) Or (Not mBackGroundBMP.Height = Me.Height) Then
            If mBackGroundBMP IsNot Nothing Then mBackGroundBMP.Dispose()
            Dim tempGraphic As System.Drawing.Graphics = pbExample.CreateGraphics
            mBackGroundBMP = New System.Drawing.Bitmap(pbExample.Width, pbExample.Height, tempGraphic)
            tempGraphic.Dispose()
        End If

        gr = System.Drawing.Graphics.FromImage(mBackGroundBMP)
        gr.Clear(Color.White)
        graphicsPathBoundary = New System.Drawing.Drawing2D.GraphicsPath()
        ' The first rectangle covers the whole area; the second, the print area, is added below.
        rectangleArea = New RectangleF(0, 0, Me.Width, Me.Height)
        graphicsPathBoundary.AddRectangle(rectangleArea)

        ' With the 5.88-pixel margins on a 200-pixel box, the print area is 200 - 5.88 - 5.88 =
        ' 188.24 pixels wide.
        Dim printAreaWidth As Single = pbExample.Width - rightMargin - leftMargin
        Dim printAreaHeight As Single = pbExample.Height - bottomMargin - topMargin

        ' If the margins leave no room or come out negative, the print area falls back to the full
        ' box size.
        If leftMargin >= 0 And topMargin >= 0 And printAreaWidth >= 0 And printAreaHeight >= 0 Then
            graphicsPathBoundary.AddRectangle(New RectangleF(leftMargin, topMargin, printAreaWidth, printAreaHeight))
        Else
            graphicsPathBoundary.AddRectangle(New RectangleF(leftMargin, topMargin, pbExample.Width, pbExample.Height))
            printAreaWidth = pbExample.Width
            printAreaHeight = pbExample.Height
        End If
        ' The path's default alternate fill mode paints only between the outer and inner
        ' rectangles, so the margins turn Gainsboro while the print area stays white.
        gr.FillPath(New System.Drawing.SolidBrush(Color.Gainsboro), graphicsPathBoundary)

        Dim numCols, numRows As Integer
        ' The outer loop runs over numCols and the inner over numRows. In Horizontal mode that is
        ' rowsPerPage outer passes of colsPerPage labels, numbered row by row. Vertical mode
        ' numbers column by column, so on a 3-row by 2-column sheet label 3 sits at row 2 in
        ' Horizontal and at row 3 in Vertical.
        If rbHorizontal.Checked Then
            numCols = mPrintOptions.LabelStockDefinition.rowsPerPage
            numRows = mPrintOptions.LabelStockDefinition.colsPerPage
        Else
            numRows = mPrintOptions.LabelStockDefinition.rowsPerPage
            numCols = mPrintOptions.LabelStockDefinition.colsPerPage
        End If

        ' Drawing starts at the top-left corner of the print area.
        rowLocation = topMargin
        columnLocation = leftMargin

        ' The loop counters are Single but only count passes; positions come from rowLocation and
        ' columnLocation.
        For rows = 1 To numCols

            For cols = 1 To numRows

                ' labelCount is the 1-based position on the sheet in print order, the same
                ' numbering the position spin boxes use.
                labelCount += 1 'increment the label count

                'correctly blend the boundary labels to the left and bottom side.
                If (printAreaWidth + leftMargin) < (columnLocation + singleLabelWidth) Then
                    labelWidth = printAreaWidth + leftMargin - columnLocation
                Else
                    labelWidth = singleLabelWidth
                End If
                ' The same clipping applies at the bottom edge of the print area.
                If (printAreaHeight + topMargin) < (rowLocation + singleLabelHeight) Then
                    labelHeight = printAreaHeight + topMargin - rowLocation
                Else
                    labelHeight = singleLabelHeight
                End If

                'check to for an image that may be already drawn to the label
                If labelCount >= CType(nudFirstLabelPositionToPrintOn.Value, Single) And _
                labelCount <= CType((nudFirstLabelPositionToPrintOn.Value + nudLabelsToPrintPerPage.Value - System.Decimal.One), Single) Then

                    ' Positions from the first position through first plus count minus one are
                    ' printed; for example, first 3 and count 4 cover positions 3 to 6, which show
                    ' the canvas bitmap.
                    gr.DrawImage(mPrintOptions.LabelComponent1.DDCanvas1.getBMP(), columnLocation, rowLocation, labelWidth, labelHeight)
                    'draw the already pre-printed labels
                    If labelCount = CType(nudFirstLabelPositionToPrintOn.Value, Single) Then
                        ' A red outline marks the position where printing starts, and the other
                        ' printed positions get grey outlines.
                        gr.DrawRectangle(New Pen(Color.Red), columnLocation, rowLocation, labelWidth, labelHeight)
                    Else
                        gr.DrawRectangle(New Pen(Color.Gray), columnLocation, rowLocation, labelWidth, labelHeight)
                    End If
                Else
                    ' Positions that are skipped are shaded and show their number in a 6-point
                    ' font, so the user can match the spin-box values to the sheet.
                    gr.FillRectangle(New System.Drawing.SolidBrush(Color.LightGray), columnLocation, rowLocation, labelWidth, labelHeight)
                    gr.DrawString(labelCount, New Font("Arial", 6), New SolidBrush(Color.Black), New RectangleF(columnLocation, rowLocation, labelWidth, labelHeight), New StringFormat(StringFormatFlags.FitBlackBox))
                    gr.DrawRectangle(New Pen(Color.Black), columnLocation, rowLocation, labelWidth, labelHeight)
                End If

                ' Each step moves along the inner direction by the label size, which may be
                ' clipped, plus the stock spacing.
                If rbHorizontal.Checked Then
                    columnLocation = columnLocation + labelWidth + horizontalSpacing
                Else
                    rowLocation = rowLocation + labelHeight + verticalSpacing
                End If
            Next

            ' At the end of a row (Horizontal) or a column (Vertical), drawing moves one step
            ' across and returns to the margin for the next pass.
            If rbHorizontal.Checked Then
                rowLocation = rowLocation + labelHeight + verticalSpacing
                columnLocation = leftMargin
            Else
                columnLocation = columnLocation + labelWidth + horizontalSpacing
                rowLocation = topMargin
            End If

        Next
        ' Mono draws into the bitmap only once the Graphics is released.
        gr.Dispose()
        'if called inside a dialog then draw directly on the control
        If Me.Height > 320 Then
            ' Only in this case is the bitmap also drawn straight onto the picture box; otherwise
            ' it appears on the next Paint.
            Dim gr1 As Graphics = Me.pbExample.CreateGraphics
            gr1.DrawImage(mBackGroundBMP, 0, 0)
            gr1.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the labels-per-page count within the positions left after the first position; a
    ''' 3-by-10 sheet starting at position 25 leaves 30 - 25 + 1 = 6.
    ''' </summary>
    Private Sub nudFirstLabelPositionToPrintOn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudFirstLabelPositionToPrintOn.ValueChanged
        ' This event can fire during InitializeComponent, before the constructor has set
        ' mPrintOptions.
        If mPrintOptions Is Nothing Then Exit Sub

        nudLabelsToPrintPerPage.Maximum = (mPrintOptions.LabelStockDefinition.rowsPerPage * mPrintOptions.LabelStockDefinition.colsPerPage) - nudFirstLabelPositionToPrintOn.Value + 1

        ' For example, with 30 positions, a start of 25 and a count of 6, the test is 30 - 25 - 6
        ' = -1 < 0, so the count is set to 6, the number of positions that remain.
        If (mPrintOptions.LabelStockDefinition.rowsPerPage * mPrintOptions.LabelStockDefinition.colsPerPage) - nudFirstLabelPositionToPrintOn.Value - nudLabelsToPrintPerPage.Value < 0 Then
            nudLabelsToPrintPerPage.Value = (mPrintOptions.LabelStockDefinition.rowsPerPage * mPrintOptions.LabelStockDefinition.colsPerPage) - nudFirstLabelPositionToPrintOn.Value + 1
        End If

        nudLabelsToPrintPerPage.Maximum = (mPrintOptions.LabelStockDefinition.rowsPerPage * mPrintOptions.LabelStockDefinition.colsPerPage) - nudFirstLabelPositionToPrintOn.Value + 1

        ' The sheet is redrawn so the red start marker and the printed positions follow the new
        ' values.
        Call updateExample()
    End Sub

    ''' <summary>
    ''' Toggles between the collapsed and expanded heights. The form collapses only when it is
    ''' exactly at the expanded height and isClosed is True; in every other state it expands.
    ''' </summary>
    Private Sub butAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdvanced.Click
        If Me.ClientSize.Height = gbAdvanced.Top + gbAdvanced.Height + butAdvanced.Height + 20 And isClosed Then
            isClosed = False
            butAdvanced.Text = "Advanced >>"
            Me.ClientSize = New Size(Me.ClientSize.Width, butAdvanced.Top + butAdvanced.Height + 10)
        Else
            isClosed = True
            butAdvanced.Text = "Advanced <<"
            Me.ClientSize = New Size(Me.ClientSize.Width, gbAdvanced.Top + gbAdvanced.Height + butAdvanced.Height + 20)
        End If
        ' Called after every change of the client height, so it always follows the new size.
        MAKE_Rounded(True)
    End Sub

    Private Sub nudLabelsToPrintPerPage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLabelsToPrintPerPage.ValueChanged
        Call updateExample()
    End Sub

    ''' <summary>
    ''' Pins the width to Cancel's right edge plus 10. Setting ClientSize here raises Resize again,
    ''' but that second pass finds the width already correct and stops.
    ''' </summary>
    Private Sub frmResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error GoTo errorHandler
        If Me.Visible = False Then Exit Sub
        If Me.ClientSize.Width <> (butCancel.Left + butCancel.Width + 10) Then
            Me.ClientSize = New Size((butCancel.Left + butCancel.Width + 10), Me.ClientSize.Height)
        End If
        ' When the form is expanded, Print and Cancel move below gbAdvanced; otherwise they line
        ' up with Advanced.
        If gbAdvanced.Visible And Me.ClientSize.Height = gbAdvanced.Top + gbAdvanced.Height + butAdvanced.Height + 20 Then
            butPrint.Top = gbAdvanced.Top + gbAdvanced.Height + 10
            butCancel.Top = butPrint.Top
        Else
            If gbAdvanced.Visible Then
                butCancel.Top = butAdvanced.Top
                butPrint.Top = butAdvanced.Top
            End If
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmPrintOptions:frmResize", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Returns False only when the driver matches a flagged name and the user does not confirm the
    ''' warning; registry errors, a suppressed entry or an unflagged driver all give True.
    ''' </summary>
    Private Function isDriverOK(ByVal printerName As String) As Boolean
        Dim isProblemWithDriver As Boolean
        Dim assemblyInfo As System.Reflection.AssemblyFileVersionAttribute = System.Reflection.AssemblyFileVersionAttribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly, GetType(System.Reflection.AssemblyFileVersionAttribute))
        Dim binaryVersion As String = assemblyInfo.Version.Replace(".", "")

        'check to see if registry key exists
        Dim strSoftware = "MidaDex"
        Dim key As RegistryKey
        Try
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & strSoftware & "\\Barcode Label Software\\StopWarningPrinters", False)
            If Not key Is Nothing Then
                ' Backslashes are removed from the printer name before it is used as a value name,
                ' so "\\srv\lbl" is looked up as "srvlbl".
                Dim versionStr As String = key.GetValue(printerName.Replace("\", ""), "").ToString()
                ' An empty or older entry jumps to the end of the Try block and falls through to
                ' the driver checks. The test compares two strings character by character, so
                ' "1230" is less than "1240".
                If versionStr = "" Then GoTo missingEntry
                If versionStr < binaryVersion Then GoTo missingEntry
                'if we make it to here we assume that the driver has been updated.
                isDriverOK = True
                Exit Function
            End If
missingEntry:
        Catch ex As Exception
            'if there is an error then they do not need to see this warning
            Return True
        End Try

        ' The name checks below are skipped whenever the registry entry is at least the current
        ' version.
        isProblemWithDriver = False
        Try

            Dim pathToPrinterDriver As String = PrinterSpecs.getDriverPathForPrinter(printerName)
            Dim DriverFileName As String = System.IO.Path.GetFileName(pathToPrinterDriver)
            ' Each entry is matched anywhere in the driver file name, ignoring case.
            Dim currentMFCDriverNames As New Collection
            currentMFCDriverNames.Add("ldapmntu.dll")
            currentMFCDriverNames.Add("ldapmnts.dll")
            currentMFCDriverNames.Add("ldapm64u.dll")
            currentMFCDriverNames.Add("ldapm64s.dll")
            For Each entry As String In currentMFCDriverNames
                If InStr(DriverFileName, entry, CompareMethod.Text) > 0 Then
                    'If the file name exists then in the list then there is a problem.
                    isProblemWithDriver = True
                    Exit For
                End If
            Next
            'some drivers that kill the printer have randomly generated seemingly meaning less names and need to be detected individually
            If isProblemWithDriver = False Then
                ' A second rule flags names that start with one of three prefixes and end with
                ' "50.dll" or "56.dll", ignoring case.
                If DriverFileName.StartsWith("dmx", StringComparison.OrdinalIgnoreCase) Or DriverFileName.StartsWith("imc", StringComparison.OrdinalIgnoreCase) Or DriverFileName.StartsWith("zeb", StringComparison.OrdinalIgnoreCase) Then
                    If (DriverFileName.EndsWith("50.dll", StringComparison.OrdinalIgnoreCase) Or DriverFileName.EndsWith("56.dll", StringComparison.OrdinalIgnoreCase)) Then
                        isProblemWithDriver = True
                    End If
                End If
            End If

        Catch
        End Try

        ' A flagged driver shows the warning; OK lets printing go on, and any other answer returns
        ' False, which makes butPrint_Click abort.
        If isProblemWithDriver Then
            Dim myWarningDialog As New frmPrinterWarning
            Dim myRsp As DialogResult = myWarningDialog.ShowDialog(Me)
            If myRsp = System.Windows.Forms.DialogResult.OK Then
                'if the checkbox is checked then create registry entries to stop from showing the warning again
                If myWarningDialog.ckDisableWarning.Checked Then
                    ' The key is opened for writing or created, and the current version is stored
                    ' under the printer, so the warning stays off until the version string rises.
                    key = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & strSoftware & "\\Barcode Label Software\\StopWarningPrinters", True)
                    If key Is Nothing Then
                        key = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & strSoftware & "\\Barcode Label Software\\StopWarningPrinters")
                    End If
                    key.SetValue(printerName.Replace("\", ""), binaryVersion)
                    key.Close()
                End If
                isDriverOK = True
            Else
                isDriverOK = False
            End If
        Else
            isDriverOK = True
        End If
    End Function

    ''' <summary>
    ''' Copies the dialog's state into mPrintOptions. Every failure sets DialogResult to Abort,
    ''' while success leaves DialogResult unchanged.
    ''' </summary>
    Private Sub butPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPrint.Click
        Dim thisStart, thisEnd As Integer
        On Error GoTo errorHandler
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The remember flag is saved before any check, so it stays set even if the print is later
        ' aborted.
        mPrintOptions.rememberLastUsedOptions = ckRememberSettings.Checked

        If cmboPrinter.SelectedIndex <> -1 Then
            Dim printer As String = cmboPrinter.GetItemText(cmboPrinter.Items(cmboPrinter.SelectedIndex))
            ' The driver check runs before any range setting is written, so a declined warning
            ' leaves the range untouched.
            If isDriverOK(printer) = False Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                Exit Sub
            End If
        End If

        Dim PrintRngDefn As PrintRangeDefn = mPrintOptions.PrintRangeDefinition
        ' For All, the end is the largest row count among the canvas's linked tables, and never
        ' less than 1; tables of 40 and 120 rows give the range 1 to 120.
        If rbAll.Checked Then
            PrintRngDefn.printRangeType = printRangeTypes.all
            thisStart = 1
            If PrintRngDefn.getCanvas.ExternalDataSet Is Nothing Then
                thisEnd = 1
            Else
                If PrintRngDefn.getCanvas(1).linkedDataTable Is Nothing Then
                    thisEnd = 1
                Else
                    thisEnd = 1
                    For lCounter As Integer = 1 To PrintRngDefn.getCanvas.ExternalDataSet.AllLinkedData.Count
                        If IsNothing(PrintRngDefn.getCanvas(lCounter).linkedDataTable) = False Then
                            If thisEnd < PrintRngDefn.getCanvas(lCounter).linkedDataTable.Rows.Count Then
                                thisEnd = PrintRngDefn.getCanvas(lCounter).linkedDataTable.Rows.Count
                            End If
                        End If
                    Next
                End If
            End If
            ' When setPrintRange rejects the range, the dialog aborts before ordering, copies or
            ' printer are saved.
            If PrintRngDefn.setPrintRange(thisStart, thisEnd) = False Then DialogResult = System.Windows.Forms.DialogResult.Abort : Exit Sub
        ElseIf rbCurrent.Checked Then
            ' Current prints only the label the canvas is showing, so the range starts and ends at
            ' that number.
            thisStart = PrintRngDefn.getCanvas.currentLabelNumber
            thisEnd = PrintRngDefn.getCanvas.currentLabelNumber
            PrintRngDefn.printRangeType = printRangeTypes.current
            If PrintRngDefn.setPrintRange(thisStart, thisEnd) = False Then DialogResult = System.Windows.Forms.DialogResult.Abort : Exit Sub
        ElseIf rbRange.Checked Then
            PrintRngDefn.printRangeType = printRangeTypes.range
            ' Empty or non-numeric text falls back to 1, and a negative entry is made positive, so
            ' "-5" becomes 5.
            If nudFirstLabel.Text = "" Or Not IsNumeric(nudFirstLabel.Text) Then
                thisStart = 1
            Else
                thisStart = Math.Abs(CInt(nudFirstLabel.Text))
            End If
            If nudLastLabel.Text = "" Or Not IsNumeric(nudLastLabel.Text) Then
                thisEnd = 1
            Else
                thisEnd = Math.Abs(CInt(nudLastLabel.Text))
            End If
            If PrintRngDefn.setPrintRange(thisStart, thisEnd) = False Then
                DialogResult = System.Windows.Forms.DialogResult.Abort
                Exit Sub
            End If
        Else
            MsgBox("Unsupported Print Range")
        End If
        If rbHorizontal.Checked Then
            PrintRngDefn.printOrdering = printOrderingTypes.horizontal
        ElseIf rbVertical.Checked Then
            PrintRngDefn.printOrdering = printOrderingTypes.vertical
        Else
            MsgBox("Unsupported Ordering")
        End If
        ' CShort raises an error for values beyond the Short range, which jumps to the handler
        ' with the cursor still busy.
        If nudCopies.Text = "" Or Not IsNumeric(nudCopies.Text) Then
            PrintRngDefn.copies = 1
        Else
            PrintRngDefn.copies = Math.Abs(CShort(nudCopies.Text))
        End If
        PrintRngDefn.collate = ckCollate.Checked
        ' Duplicates default to 0 rather than 1, unlike copies.
        If nudDuplicates.Text = "" Or Not IsNumeric(nudDuplicates.Text) Then
            PrintRngDefn.duplicates = 0
        Else
            PrintRngDefn.duplicates = Math.Abs(CInt(nudDuplicates.Text))
        End If
        PrintRngDefn = Nothing 'cleanup
        ' These three values drive the partial first sheet that updateExample previews.
        mPrintOptions.FirstLabelStockPosition = CInt(nudFirstLabelPositionToPrintOn.Value)
        mPrintOptions.LabelsToPrintPerPage = CInt(nudLabelsToPrintPerPage.Value)
        mPrintOptions.UseSubsetForFirstPageOnly = ckUseSubsetOnFirstPageOnly.Checked

        'set the printer as well
        If CInt(cmboPrinter.SelectedIndex) = -1 Then
            ' With no printer selected the dialog aborts, but all the settings above have already
            ' been written.
            MsgBox("First select a valid printer.", MsgBoxStyle.Information)
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Else
            mPrintOptions.PrinterName = cmboPrinter.GetItemText(cmboPrinter.Items(cmboPrinter.SelectedIndex))
        End If

        If butPrint.Text = "Print Preview" Then
            ' The page count is labels divided by labels per page; 30,030 labels at 30 per page is
            ' 1,001 pages, which blocks the preview.
            If (thisEnd - thisStart + 1) / mPrintOptions.LabelsToPrintPerPage > 1000 Then
                MsgBox("The maximum pages allowed to preview is 1000.", MsgBoxStyle.Information)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
errorHandler:
        ' The reported name differs from this handler's name, so log searches need this text.
        Debugger.errorOut("frmPrintOptions:butOK_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Closes with Cancel and writes nothing back to mPrintOptions.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo errorHandler
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        Exit Sub
errorHandler:
        Debugger.errorOut("frmPrintOptions:butCancel_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Appends every installed printer and selects the one named in mPrintOptions. If several items
    ''' match, the last one is selected; if none match, the selection is not changed.
    ''' </summary>
    Private Sub populatePrinters(ByRef mCmboPrinter As System.Windows.Forms.ComboBox)
        On Error GoTo errorHandler
        Dim printerName As String

        With mCmboPrinter
            For Each printerName In System.Drawing.Printing.PrinterSettings.InstalledPrinters              'loads installed printers to combobox
                .Items.Add(printerName)
            Next

            For counter As Integer = 0 To (.Items.Count - 1)
                If .GetItemText(.Items(counter)) = mPrintOptions.PrinterName Then
                    .SelectedIndex = counter
                End If
            Next
        End With
        Exit Sub
errorHandler:
        ' Unlike the other handlers, this call passes False as its third argument.
        Debugger.errorOut("frmPrintOptions:populatePrinters", False, False, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Runs the layout helpers, configures PrintDialog1, fills the printers before copying the
    ''' saved settings, and then sets the range controls and spin-box limits from mPrintOptions.
    ''' </summary>
    Private Sub frmPrintOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        ' At design time mPrintOptions is not set, so the rest would fail.
        If isDesignMode Then Exit Sub
        MidaDexApp.alignLabelRightOfControl(Me.lblVertical, Me.rbVertical)
        MidaDexApp.alignLabelRightOfControl(Me.lblHorizontal, Me.rbHorizontal)
        MidaDexApp.alignLabelRightOfControl(Me.lblAll, Me.rbAll)
        MidaDexApp.alignLabelRightOfControl(Me.lblCurrent, Me.rbCurrent)
        MidaDexApp.alignLabelRightOfControl(Me.lblRange, Me.rbRange)

        MidaDexApp.alignLabelLeftWithControl(Me.lblPaperType, Me.cmboPrinter)
        MidaDexApp.alignLabelLeftOfControl(Me.lblPrinterName, Me.cmboPrinter)
        MidaDexApp.alignLabelLeftOfControl(Me.lblPaperTypeLabel, Me.lblPaperType)
        MidaDexApp.alignLabelLeftOfControl(Me.lblFirstLabel, Me.nudFirstLabel)
        MidaDexApp.alignLabelLeftOfControl(Me.lblLastLabel, Me.nudLastLabel)
        MidaDexApp.alignLabelLeftOfControl(Me.lblDuplicates, Me.nudDuplicates)
        MidaDexApp.alignLabelLeftOfControl(Me.lblCopies, Me.nudCopies)
        MidaDexApp.alignLabelLeftOfControl(Me.lblCollate, Me.ckCollate)
        MidaDexApp.alignLabelLeftOfControl(Me.lblFirstLabelPositionToPrintOn, Me.nudFirstLabelPositionToPrintOn)
        MidaDexApp.alignLabelLeftOfControl(Me.lblLabelsToPrintPerPage, Me.nudLabelsToPrintPerPage)
        MidaDexApp.alignLabelLeftOfControl(Me.lblUseSubsetOnFirstPageOnly, Me.ckUseSubsetOnFirstPageOnly)
        MidaDexApp.alignLabelLeftOfControl(Me.lblRememberSettings, Me.ckRememberSettings)


        ' Page ranges, the current page, selection and print-to-file are turned off in the system
        ' dialog, because this form handles those choices itself.
        PrintDialog1.UseEXDialog = False
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.AllowPrintToFile = False

        'This function populates available printers info to the Printer Type combo control
        populatePrinters(cmboPrinter)

        'Finally we set the printer settings for the PrintDialog control
        PrintDialog1.PrinterSettings = CType(mPrintOptions.getPrintSettings.Clone, Drawing.Printing.PrinterSettings)


        ' The paper name comes from the stock definition and is shown read-only.
        Me.lblPaperType.Text = mPrintOptions.LabelStockDefinition.paperName

        Dim PrintRngDefn As PrintRangeDefn = mPrintOptions.PrintRangeDefinition
        Me.nudFirstLabel.Text = CStr(PrintRngDefn.firstLabelToPrint)
        Me.nudLastLabel.Text = CStr(PrintRngDefn.lastLabelToPrint)
        ' All is offered only when the canvas has an external dataset with a linked table at index
        ' 1; otherwise the All option is hidden and Range is selected instead.
        Select Case PrintRngDefn.printRangeType
            Case printRangeTypes.all
                If PrintRngDefn.getCanvas.ExternalDataSet Is Nothing Then
                    rbAll.Visible = False
                    lblAll.Visible = False
                    rbRange.Checked = True
                Else
                    If PrintRngDefn.getCanvas(1) Is Nothing Then
                        rbAll.Visible = False
                        lblAll.Visible = False
                        rbRange.Checked = True
                    Else
                        If PrintRngDefn.getCanvas(1).linkedDataTable Is Nothing Then
                            rbAll.Visible = False
                            lblAll.Visible = False
                            rbRange.Checked = True
                        Else
                            rbAll.Checked = True
                        End If
                    End If
                End If
            Case printRangeTypes.current
                rbCurrent.Checked = True
            Case printRangeTypes.range
                rbRange.Checked = True
            Case Else
                MsgBox("Unsupported Print Range")
        End Select
        ' The last-label spin box is capped at the largest linked row count, the same end value
        ' that butPrint_Click uses for All.
        If Not PrintRngDefn.getCanvas.ExternalDataSet Is Nothing Then
            If Not PrintRngDefn.getCanvas(1) Is Nothing Then
                If Not PrintRngDefn.getCanvas(1).linkedDataTable Is Nothing Then
                    Dim max As Integer = 1
                    For lCounter As Integer = 1 To PrintRngDefn.getCanvas.ExternalDataSet.AllLinkedData.Count
                        If PrintRngDefn.getCanvas(lCounter).linkedDataTable Is Nothing = False Then
                            If max < PrintRngDefn.getCanvas(lCounter).linkedDataTable.Rows.Count Then
                                max = PrintRngDefn.getCanvas(lCounter).linkedDataTable.Rows.Count
                            End If
                        End If
                    Next
                    nudLastLabel.Maximum = max
                End If
            End If
        End If
        ' The range spin boxes and their labels are shown only in Range mode; rangeTypeSelect and
        ' the label click handlers keep this in step later.
        nudFirstLabel.Visible = rbRange.Checked
        nudLastLabel.Visible = rbRange.Checked
        lblFirstLabel.Visible = rbRange.Checked
        lblLastLabel.Visible = rbRange.Checked
        If PrintRngDefn.printOrdering = printOrderingTypes.horizontal Then
            rbHorizontal.Checked = True
        ElseIf PrintRngDefn.printOrdering = printOrderingTypes.vertical Then
            rbVertical.Checked = True
        Else
            MsgBox("Unsupported Ordering")
        End If

        nudCopies.Text = CStr(PrintRngDefn.copies)
        nudDuplicates.Text = CStr(PrintRngDefn.duplicates)
        ckCollate.Checked = PrintRngDefn.collate
        ' Collate is disabled for a single copy, matching nudCopies_TextChanged.
        If nudCopies.Text = "1" Then
            ckCollate.Enabled = False
            lblCollate.Enabled = False
        Else
            ckCollate.Enabled = True
            lblCollate.Enabled = True
        End If

        ' The first position is reset to 1 on every load rather than restored. Setting it raises
        ' ValueChanged, which clamps the labels-per-page count while the form is still hidden.
        nudFirstLabelPositionToPrintOn.Value = System.Decimal.One
        nudFirstLabelPositionToPrintOn.Maximum = CType((mPrintOptions.LabelStockDefinition.rowsPerPage * mPrintOptions.LabelStockDefinition.colsPerPage), System.Decimal)

        ' By default every position on the sheet is printed, so the count equals rows times
        ' columns.
        nudLabelsToPrintPerPage.Maximum = CType(mPrintOptions.LabelStockDefinition.rowsPerPage * mPrintOptions.LabelStockDefinition.colsPerPage, System.Decimal)
        nudLabelsToPrintPerPage.Value = CType(mPrintOptions.LabelStockDefinition.rowsPerPage * mPrintOptions.LabelStockDefinition.colsPerPage, System.Decimal)



        PrintRngDefn = Nothing 'cleanup
        Exit Sub
errorHandler:
        Debugger.errorOut("frmPrintOptions:frmPrintOptions_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Wired to Click, which a user click raises but setting Checked in code does not; for that
    ''' reason the label handlers below repeat these lines.
    ''' </summary>
    Private Sub rangeTypeSelect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCurrent.Click, rbAll.Click, rbRange.Click
        On Error GoTo errorHandler
        lblFirstLabel.Visible = rbRange.Checked
        lblLastLabel.Visible = rbRange.Checked
        nudFirstLabel.Visible = rbRange.Checked
        nudLastLabel.Visible = rbRange.Checked
        Exit Sub
errorHandler:
        Debugger.errorOut("frmPrintOptions:rangeTypeSelect", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Both buttons raise CheckedChanged on a switch, so the preview is drawn twice, once for each
    ''' button.
    ''' </summary>
    Private Sub rbOrientation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbHorizontal.CheckedChanged, _
                rbVertical.CheckedChanged
        Call updateExample()                  'updates the printout image in the center
    End Sub

    ''' <summary>
    ''' Escape closes with Cancel and F1 opens help, using the same result as butCancel_Click.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo errorHandler
        If e.KeyValue = Keys.Escape Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf e.KeyCode = Keys.F1 Then
            HelpFile.Open()
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("frmPrintOptions:OnKeyUp", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Normalizes the text to a positive whole number. Writing Text raises this event again, but
    ''' the second pass finds the text unchanged, so it stops. For example, "-7" becomes "7", "3.6"
    ''' becomes "4", and "abc" becomes "1".
    ''' </summary>
    Private Sub nudFirstLabel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudFirstLabel.TextChanged
        If IsNumeric(nudFirstLabel.Text) Then
            nudFirstLabel.Text = CStr(Math.Abs(CInt(nudFirstLabel.Text)))
        Else
            nudFirstLabel.Text = "1"
        End If
        Exit Sub
    End Sub

    Private Sub nudLastLabel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLastLabel.TextChanged
        If IsNumeric(nudLastLabel.Text) Then
            nudLastLabel.Text = CStr(Math.Abs(CInt(nudLastLabel.Text)))
        Else
            nudLastLabel.Text = "1"
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same normalization, but non-numeric text becomes "0" because zero duplicates is allowed.
    ''' </summary>
    Private Sub nudDuplicates_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudDuplicates.TextChanged
        If IsNumeric(nudDuplicates.Text) Then
            nudDuplicates.Text = CStr(Math.Abs(CInt(nudDuplicates.Text)))
        Else
            nudDuplicates.Text = "0"
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same normalization with a fallback of "1", and Collate is enabled only when more than one
    ''' copy is set.
    ''' </summary>
    Private Sub nudCopies_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudCopies.TextChanged
        If IsNumeric(nudCopies.Text) Then
            nudCopies.Text = CStr(Math.Abs(CInt(nudCopies.Text)))
        Else
            nudCopies.Text = "1"
        End If
        If nudCopies.Text = "1" Then
            ckCollate.Enabled = False
        Else
            ckCollate.Enabled = True
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the system dialog preset to the selected printer. On OK, the chosen settings go into
    ''' PrintDocument1 and PrinterName, and the combo box is reselected to match.
    ''' </summary>
    Private Sub butPrinterProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPrinterProperties.Click

        PrintDialog1.PrinterSettings.PrinterName = _
                                         cmboPrinter.GetItemText( _
                                         cmboPrinter.SelectedItem)


        If PrintDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            'Here we set the new PrintDocument object generated by the user
            'Because of different printer settings
            mPrintOptions.PrintDocument1.PrinterSettings = _
                                        PrintDialog1.PrinterSettings

            mPrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName


            'Finally we loop through all combobox items searching for the new printer name
            For i As Integer = 0 To cmboPrinter.Items.Count - 1
                With cmboPrinter
                    If .GetItemText(.Items(i)) = _
                       mPrintOptions.PrinterName Then
                        .SelectedIndex = i
                    End If
                End With
            Next
        End If

    End Sub

    ''' <summary>
    ''' Setting Checked does not raise Click, so the visibility updates from rangeTypeSelect are
    ''' repeated here.
    ''' </summary>
    Private Sub lblAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAll.Click
        rbAll.Checked = True
        lblFirstLabel.Visible = rbRange.Checked
        lblLastLabel.Visible = rbRange.Checked
        nudFirstLabel.Visible = rbRange.Checked
        nudLastLabel.Visible = rbRange.Checked
    End Sub

    Private Sub lblRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRange.Click
        rbRange.Checked = True
        lblFirstLabel.Visible = rbRange.Checked
        lblLastLabel.Visible = rbRange.Checked
        nudFirstLabel.Visible = rbRange.Checked
        nudLastLabel.Visible = rbRange.Checked
    End Sub


    Private Sub lblCurrent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCurrent.Click
        rbCurrent.Checked = True
        lblFirstLabel.Visible = rbRange.Checked
        lblLastLabel.Visible = rbRange.Checked
        nudFirstLabel.Visible = rbRange.Checked
        nudLastLabel.Visible = rbRange.Checked
    End Sub

    ''' <summary>
    ''' Setting Checked raises CheckedChanged, which already redraws the preview, so nothing more is
    ''' needed.
    ''' </summary>
    Private Sub lblHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHorizontal.Click
        rbHorizontal.Checked = True
    End Sub

    Private Sub lblVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVertical.Click
        rbVertical.Checked = True
    End Sub

    ''' <summary>
    ''' Clicking the caption toggles the box even when the box itself is disabled for a single copy.
    ''' </summary>
    Private Sub lblCollate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCollate.Click
        ckCollate.Checked = Not ckCollate.Checked
    End Sub

    ''' <summary>
    ''' The caption toggles the box, just as lblCollate does for Collate.
    ''' </summary>
    Private Sub lblUseSubsetOnFirstPageOnly_Click(sender As Object, e As EventArgs) Handles lblUseSubsetOnFirstPageOnly.Click
        ckUseSubsetOnFirstPageOnly.Checked = Not ckUseSubsetOnFirstPageOnly.Checked
    End Sub
End Class
