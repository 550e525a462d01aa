Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Public Class frmLabelCreationWizardStockDefinition
    Inherits MidaDex.frmLabelCreationWizardTemplate

#Region "Class level definitions"
   Private mStockValue As StockDefn
   Private mPrintOptions As PrintOptions
   Private mUnits As supportedUnits
   ''' <summary>
   ''' While True, the label size checkbox can be set in code without triggering a redraw. Its
   ''' handler still enables or disables the label size boxes.
   ''' </summary>
   Private AutoCheckNoUpdate As Boolean = False
   Private myPrinterName As String
   'bShowVGapsLastTime and bShowHGapsLastTime (and showing gaps) hints at the user if there is a negative margin condition in the printing
   Private bShowHGapsLastTime As Boolean 'if the horizontal gaps should be shown
   Private bShowVGapsLastTime As Boolean 'if the vertical gaps should be shown
   Private mBackGroundBMP As Bitmap  'used so the background does not have to be redrawn on each paint (keeps system from running slow during a size change)
   ''' <summary>
   ''' updateExample and cmboPaperType_SelectedIndexChanged exit at once while this is False. This
   ''' keeps half-filled fields from being drawn or overwritten during construction and Load.
   ''' </summary>
   Private loaded As Boolean 'a variable to keep track if the load has completed so that the form can be redrawn
   ''' <summary>
   ''' Stays False until the end of Load. Until then the EditMode setter ignores every assignment,
   ''' so Text changes and Enter events raised while the form is being filled cannot switch it into
   ''' edit mode.
   ''' </summary>
   Private CanEditModeBeChanged As Boolean 'A class level variable that allows a check whether a change of the edit mode is allowed (i.e. not turn off edit mode before form has turned on edit mode
#End Region

#Region "Constructors"
   ''' <summary>
   ''' use this form to customize the label stock defintion, and to add or edit a label stock definition
   ''' </summary>
   ''' <param name="PrintingOptions">the printingoptions class that should be updated with the PrintOptions.LabelComponent1.DDCanvas1.stockDefinition</param>
   ''' <param name="wizardMode">if true then the user must chose to add a label the canvas before exiting (they cannot change the label defn). if False then the form can be used to customize a stock defintion and save it to disk.</param>
   Sub New(ByRef PrintingOptions As PrintOptions, ByVal wizardMode As Boolean)
      ' The chained constructor runs before mPrintOptions is assigned, so code reached from it
      ' sees mPrintOptions as Nothing.
      Me.New(PrintingOptions.LabelStockDefinition, PrintingOptions.LabelComponent1.DDCanvas1.Units, wizardMode, PrintingOptions.PrinterName)
      mPrintOptions = PrintingOptions
   End Sub
   ''' <summary>
   ''' for displaying the DDCanvas1.stockDefinition datastructure on a label wizard form so the user can either accept the presented stock definition, or choose a predefined stock definition, by articule #, or by stock defintion filename. wizardMode
   ''' </summary>
   ''' <param name="LabelDefinition">the stock defintion variable to update. Usually this is the printoptions.labelComponent1.ddcanvas1.stockDefinition</param>
   ''' <param name="unitsToUse">if the stock defintion variable is uninitialized (i.e., nothing strings) then these units are used</param>
   ''' <param name="wizardMode">A true value means the form is being shown to the user using the wizard form</param>
   ''' <param name="PrinterForDeterminingSupportedPaper">the printer name to ask for defining the papersize</param>
   ''' <remarks></remarks>
   Sub New(ByRef LabelDefinition As StockDefn, ByVal unitsToUse As supportedUnits, ByVal wizardMode As Boolean, ByVal PrinterForDeterminingSupportedPaper As String)
      MyBase.New()
      On Error GoTo errorHandler

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
      ckLabelSizeAutomatic.Checked = False

      myPrinterName = PrinterForDeterminingSupportedPaper

      mStockValue = LabelDefinition

      setUnits(unitsToUse)

      nbLabelWidth.Text = RulerConverter.PointsToUnits(mStockValue.LabelWidth, mUnits)
      nbLabelHeight.Text = RulerConverter.PointsToUnits(mStockValue.LabelHeight, mUnits)

      nbTopMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginTop, mUnits)
      nbBottomMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginBottom, mUnits)
      nbLeftMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginLeft, mUnits)
      nbRightMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginRight, mUnits)

      ' The paper boxes are enabled around the Text assignment and disabled again afterwards. The
      ' same pattern is used wherever these read-only boxes are filled.
      nbPaperWidth.Enabled = True
      nbPaperHeight.Enabled = True
      nbPaperWidth.Text = RulerConverter.PointsToUnits(mStockValue.PaperWidth, mUnits)
      nbPaperHeight.Text = RulerConverter.PointsToUnits(mStockValue.PaperHeight, mUnits)
      nbPaperWidth.Enabled = False
      nbPaperHeight.Enabled = False

      ' The NumericUpDown controls have a minimum of 1 and the default maximum of 100.
      nudColsPerPage.Text = mStockValue.ColsPerPage
      nudRowsPerPage.Text = mStockValue.RowsPerPage

      'set the checker box to true so that when the form loads it checks the checkbox and disables some fields
      AutoCheckNoUpdate = True
      ' This raises CheckedChanged, which disables the label size boxes. Its EditMode = True is
      ' ignored here because CanEditModeBeChanged is still False.
      ckLabelSizeAutomatic.Checked = True
      AutoCheckNoUpdate = False

      Me.wizardMode = wizardMode
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:New", False, True, 0, Nothing)
   End Sub
#End Region

#Region "Methods"

   ''' <summary>
   ''' This sets the object grid and the textboxes at the top of this wizard to display units such as "mm", "inches", "pixels", etc.
   ''' </summary>
   ''' <param name="units">the units used.</param>
   ''' <remarks></remarks>
   Protected Sub setUnits(ByVal units As supportedUnits)
      On Error GoTo errorHandler
      Dim unitsStr As String = RulerConverter.UnitsName(units)
      mUnits = units
      lblHorizontalSpacingUnits.Text = unitsStr
      lblVerticalSpacingUnits.Text = unitsStr
      lblMarginBottomUnits.Text = unitsStr
      lblMarginLeftUnits.Text = unitsStr
      lblMarginRightUnits.Text = unitsStr
      lblMarginTopUnits.Text = unitsStr
      lblPaperWidthUnits.Text = unitsStr
      lblPaperHeightUnits.Text = unitsStr
      lblLabelHeightUnits.Text = unitsStr
      lblLabelWidthUnits.Text = unitsStr
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:setUnits", False, True, 0, Nothing)
   End Sub

   ''' <summary>
   ''' For changing the "Edit Mode" of this form. If the EditMode is True then this ability to save the label stock defintion is on. False is the posiition when the wizard is used to pick a label stock defintion. When the form becomes editable the texthbox is enabled for the name of the label.
   ''' </summary>
   ''' <value>true,  false</value>
   ''' <returns>
   ''' </returns>
   ''' <remarks></remarks>
   Public Property EditMode() As Boolean
      Get
         ' Reads the Save button's visibility. WinForms reports this as False while the form
         ' itself is not shown, so EditMode reads False during construction and Load.
         Return butSave.Visible
      End Get
      Set(ByVal Value As Boolean)
         ' Before Load sets CanEditModeBeChanged, this setter does nothing. The EditMode = True
         ' calls in the event handlers only take effect once the form is loaded.
         If (CanEditModeBeChanged) Then
            If Value = True Then
               ' The name changes to "Custom Label Definition" only on the first switch from
               ' disabled to enabled. A name typed afterwards is kept.
               If Not txLabelName.Enabled Then
                  'The conditional is true whenever the form first goes into enabled mod
                  'it is a good time to change txNameDefinition to reflect that it has become a "Custom" defined label.
                  txLabelName.Text = "Custom Label Definition"
               End If
            End If
            butSave.Visible = Value
            txLabelName.Enabled = Value
         End If
      End Set
   End Property

   ''' <summary>
   ''' Entering either count box, not only changing it, switches to edit mode and redraws.
   ''' </summary>
   Private Sub ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRowsPerPage.TextChanged, nudColsPerPage.Enter, nudRowsPerPage.Enter, nudColsPerPage.TextChanged
      On Error GoTo errorHandler
      'correct out of range values
      If IsNumeric(nudColsPerPage.Text) = False Then
         nudColsPerPage.Text = "1"
      End If
      If IsNumeric(nudRowsPerPage.Text) = False Then
         nudRowsPerPage.Text = "1"
      End If

      'update the informational unit
      lblLabelsperPage.Text = "Labels / Page = " & CInt(nudColsPerPage.Text) * CInt(nudRowsPerPage.Text)

      EditMode = True

      ' The label size is recalculated only when automatic sizing is checked.
      updateExample(False, False, ckLabelSizeAutomatic.Checked)
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:ValueChanged", False, True, 0, Nothing)
   End Sub

   ''' <summary>
   ''' This routine is called when the HorizontalSpacing is changed. A flag is passed to the updateExample routine to show the space between labels is filled with red when updating the example
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub nbHorizontalSpacing_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbHorizontalSpacing.Enter, nbHorizontalSpacing.ValueChanged
      On Error GoTo errorHandler
      updateExample(True, False, ckLabelSizeAutomatic.Checked)
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:nbHorizontalSpacing_Enter", False, True, 0, Nothing)
   End Sub
   ''' <summary>
   ''' description similar to nbHorizontalSpacing_Enter
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub nbVerticalSpacing_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbVerticalSpacing.Enter, nbVerticalSpacing.ValueChanged
      On Error GoTo errorHandler
      updateExample(False, True, ckLabelSizeAutomatic.Checked)
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:nbVerticalSpacing_Enter", False, True, 0, Nothing)
   End Sub

   Private Sub measurementChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbBottomMargin.ValueChanged, nbBottomMargin.Enter, nbTopMargin.ValueChanged, nbTopMargin.Enter, nbPaperWidth.ValueChanged, nbPaperWidth.Enter, nbPaperHeight.ValueChanged, nbPaperHeight.Enter, nbLabelWidth.ValueChanged, nbLabelWidth.Enter, nbLabelHeight.ValueChanged, nbLabelHeight.Enter, nbLeftMargin.ValueChanged, nbLeftMargin.Enter, nbRightMargin.ValueChanged, nbRightMargin.Enter
      On Error GoTo errorHandler
      EditMode = True
      updateExample(False, False, ckLabelSizeAutomatic.Checked)
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:measurementChanged", False, True, 0, Nothing)
   End Sub

   ''' <summary>
   ''' an event that acts on a click if the custom papersize is checked. If so then the cmbo box is disabled (i.e. the combobox on the left will no longer allow user to pick a paper type
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub ckCustom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCustom.CheckedChanged
      On Error GoTo errorHandler
      cmboPaperType.Enabled = Not ckCustom.Checked
      nbPaperWidth.Enabled = ckCustom.Checked
      nbPaperHeight.Enabled = ckCustom.Checked
      If ckCustom.Checked = False Then
         Dim mySize As PaperSize
         Dim myDoc As New PrintDocument
         Dim myPaperSizes As PrinterSettings.PaperSizeCollection
         ' Only these two exact printer names select the built-in fallback paper list instead of
         ' asking the printer.
         If myPrinterName = "<no default printer>" Or myPrinterName = "Default printer is not set." Then
            myPaperSizes = PrintOptions.NoPrinterPaperSizes
         Else
            myPaperSizes = myDoc.PrinterSettings.PaperSizes
         End If
         For Each mySize In myPaperSizes
            If mySize.PaperName = cmboPaperType.GetItemText(cmboPaperType.SelectedItem) Then
               nbPaperWidth.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(mySize.Width / 100, supportedUnits.inch), mUnits)
               nbPaperHeight.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(mySize.Height / 100, supportedUnits.inch), mUnits)
               Exit For
            End If
         Next

         myDoc.Dispose()
      End If
      EditMode = True
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:ckCustom_CheckedChanged", False, True, 0, Nothing)
   End Sub

   ''' <summary>
   ''' finds out if the automatic size label checkbox has been checked, and if so makes the label labelwidth and height text disabled (uneditable)
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub ckLabelSizeAutomatic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckLabelSizeAutomatic.CheckedChanged
      On Error GoTo errorHandler
      nbLabelHeight.Enabled = Not ckLabelSizeAutomatic.Checked
      nbLabelWidth.Enabled = Not ckLabelSizeAutomatic.Checked
      EditMode = True
      If Not AutoCheckNoUpdate Then
         updateExample(False, False, ckLabelSizeAutomatic.Checked)
      End If
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:ckLabelSizeAutomatic_CheckedChanged", False, True, 0, Nothing)
   End Sub

   Private Sub cmboPaperType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboPaperType.SelectedIndexChanged
      On Error GoTo errorHandler
      'This sub changes the paper width and paper height as  the paper type changes

      Dim myPaperWidth As Single
      Dim myPaperHeight As Single
      Dim myDoc As PrintDocument

      ' populatePaperTypes sets SelectedIndex during Load, which raises this event early. Load
      ' calls this handler again once loaded is True.
      If loaded = False Then
         Exit Sub
      End If

      EditMode = True

      ' In custom mode, the width and height the user typed are kept.
      If ckCustom.Checked Then
         'user gets what he wants in custom mode, not a huge list of predefined paper sizes
         Exit Sub
      End If

      'user is not in custom mode and it is time to autopopulate these paperwidth and heights
      If mStockValue.PaperName = cmboPaperType.GetItemText(cmboPaperType.SelectedItem) And mStockValue.PaperSize IsNot Nothing Then
         'the selected item is the same choice as in the stockdefintion, so just assign the paperSize width
         myPaperWidth = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(CSng(mStockValue.PaperSize.Width / 100), supportedUnits.inch), mUnits)
         myPaperHeight = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(CSng(mStockValue.PaperSize.Height / 100), supportedUnits.inch), mUnits)
      Else
         'the papersize object must be found by searching the paperwidth and height options
         Dim mySize As PaperSize
         Dim myPaperSizes As PrinterSettings.PaperSizeCollection = Nothing

         'if the printoptions.GetPrinterPaperSizes has been tainted before then use it instead of the myprintername version
         If mPrintOptions Is Nothing Then
            'no printoptions version because parent was not provided, so create a myDoc object and use that
            If myPrinterName <> "" Then
               myDoc = New PrintDocument
               myDoc.PrinterSettings.PrinterName = myPrinterName
            Else
               myDoc = New PrintDocument
            End If
         Else

            ' Paper sizes already cached on the print options take precedence over querying the
            ' printer.
            If mPrintOptions.GetPrinterPaperSizes IsNot Nothing Then
               'they had previously been correctly retrieved
               myPaperSizes = mPrintOptions.GetPrinterPaperSizes
            Else
               'it had not yet been tainted so create a myDoc object and use that
               If myPrinterName <> "" Then
                  myDoc = New PrintDocument
                  myDoc.PrinterSettings.PrinterName = myPrinterName
               Else
                  myDoc = New PrintDocument
               End If
            End If

         End If

         'no taint was found so do the work of getting the paperSize collection result from one of the two methods
         If myPaperSizes Is Nothing Then
            ' Every branch that leaves myPaperSizes as Nothing has created myDoc, so the Dispose
            ' below always has an object.
            If myPrinterName = "<no default printer>" Or myPrinterName = "Default printer is not set." Then
               myPaperSizes = PrintOptions.NoPrinterPaperSizes
            Else
               myPaperSizes = myDoc.PrinterSettings.PaperSizes
            End If
            myDoc.Dispose()
         End If

         ' If no paper name matches, both sizes stay 0 and the boxes show 0.
         For Each mySize In myPaperSizes
            If mySize.PaperName = cmboPaperType.GetItemText(cmboPaperType.SelectedItem) Then
               ' PaperSize width and height are in hundredths of an inch. For example, 850 becomes
               ' 8.5 inches before conversion to points and then to display units.
               myPaperWidth = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(CSng(mySize.Width / 100), supportedUnits.inch), mUnits)
               myPaperHeight = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(CSng(mySize.Height / 100), supportedUnits.inch), mUnits)
               Exit For
            End If
         Next

      End If

      nbPaperWidth.Enabled = True
      nbPaperHeight.Enabled = True
      nbPaperWidth.Text = myPaperWidth
      nbPaperHeight.Text = myPaperHeight
      nbPaperWidth.Enabled = False
      nbPaperHeight.Enabled = False

      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:cmboPaperType_SelectedIndexChanged", False, True, 0, Nothing)
   End Sub
   Private Sub pbExample_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbExample.Paint, Me.Paint
      On Error GoTo errorHandler
      ' The first paint builds the buffer through updateExample. Later paints only copy the cached
      ' bitmap, which keeps resizing fast.
      If mBackGroundBMP Is Nothing Then
         updateExample()
      Else
         e.Graphics.DrawImage(mBackGroundBMP, 0, 0) 'just display the background picture until resizing is finished
      End If
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:pbExample_Paint", False, True, 0, Nothing)
   End Sub
   Public Overloads Sub updateExample()
      ' Replays the gap flags from the last call so a repaint shows the same highlight. False
      ' keeps the label size boxes untouched.
      updateExample(bShowHGapsLastTime, bShowVGapsLastTime, False)
   End Sub
   ''' <summary>
   ''' Redraws what the user has specified to all the pages. It shows negative margins and various other user 
   ''' </summary>
   ''' <param name="showHGaps">shows the spaces between the labels by drawing a red transparent bar thicker than the space</param>
   ''' <param name="showVGaps">shows the spaces between the labels by drawing a red transparent bar thicker than the space</param>
   ''' <remarks></remarks>
   Public Overloads Sub updateExample(ByVal showHGaps As Boolean, ByVal showVGaps As Boolean, ByVal recalculateAutoSize As Boolean)

      'this sub draws the labels simulating what the sheet will look like
      On Error Resume Next
      If loaded = False Then
         Exit Sub
      End If

      'record the current passedValues incase a moved occurs so that the resize event will know which parameters to graph
      bShowHGapsLastTime = showHGaps
      bShowVGapsLastTime = showVGaps

      'This sub draws the labels on the page to help set the margins, spaces and other measurements
      If IsNumeric(nudColsPerPage.Text) = False Or nudColsPerPage.Text = "0" Then
         nudColsPerPage.Text = "1"
      End If
      If IsNumeric(nudRowsPerPage.Text) = False Or nudRowsPerPage.Text = "0" Then
         nudRowsPerPage.Text = "1"
      End If

      Dim showNegativeMarginCondition As Boolean
      Dim labelWidth As Single
      Dim labelHeight As Single

      ' A paper size of zero or less is forced to 1 so that the two pctConvert divisions below
      ' never divide by zero. The same reset covers an unmatched paper name, which leaves both
      ' sizes at 0.
      If CSng(nbPaperWidth.Text) <= 0 Then
         nbPaperWidth.Text = "1"
      End If
      If CSng(nbPaperHeight.Text) <= 0 Then
         nbPaperHeight.Text = "1"
      End If

      ' pctConvertX and pctConvertY are preview pixels per paper point. For example, a
      ' 197-pixel-wide preview over paper 612 points wide gives about 0.32.
      Dim pctConvertX As Single = pbExample.Width / RulerConverter.UnitsToPoints(nbPaperWidth.Text, mUnits)
      Dim pctConvertY As Single = pbExample.Height / RulerConverter.UnitsToPoints(nbPaperHeight.Text, mUnits)


      If nudRowsPerPage.Text = "" Or IsNumeric(nudRowsPerPage.Text) = False Then
         nudRowsPerPage.Text = "1"
      Else
         ' Rows and columns are capped at 100, matching the NumericUpDown default maximum. Only
         ' the first three characters are read, so "150" becomes 100.
         If CInt(Strings.Left(nudRowsPerPage.Text, 3)) > 100 Then
            nudRowsPerPage.Text = "100"
         End If
      End If
      If nudColsPerPage.Text = "" Or IsNumeric(nudColsPerPage.Text) = False Then
         nudColsPerPage.Text = "1"
      Else
         If CInt(Strings.Left(nudColsPerPage.Text, 3)) > 100 Then
            nudColsPerPage.Text = "100"
         End If
      End If

      ' Each measurement is scaled by pctConvertX or pctConvertY, so the values below are preview
      ' pixels rather than paper units.
      Dim marginLeft As Single = RulerConverter.UnitsToPoints(CSng(nbLeftMargin.Text) * pctConvertX, mUnits)
      Dim marginTop As Single = RulerConverter.UnitsToPoints(CSng(nbTopMargin.Text) * pctConvertY, mUnits)
      Dim marginBottom As Single = RulerConverter.UnitsToPoints(CSng(nbBottomMargin.Text) * pctConvertY, mUnits)
      Dim marginRight As Single = RulerConverter.UnitsToPoints(CSng(nbRightMargin.Text) * pctConvertX, mUnits)
      Dim horizontalSpacing As Single = RulerConverter.UnitsToPoints(CSng(nbHorizontalSpacing.Text) * pctConvertX, mUnits)
      Dim verticalSpacing As Single = RulerConverter.UnitsToPoints(CSng(nbVerticalSpacing.Text) * pctConvertY, mUnits)


      'there are several virtual locations on a page that must be established:
      '1) the actual paper used by the printer or laser etc..
      '2) the physical imageble region within the page
      '3) the labelheight and widht, for a single label on a sheet
      '4) the total area of all the labels on a page(esitamted by area of label_Height*Rows + area_width * Cols) + margins + spacing 
      '5) the actual labels wanted should they not be the same
      '6) alternative: actual labels wanted should they not be the same as the labels being autodetected
      'negative margin happens if #3 out of #2  and will actually increase if thethe negetaive margin size is further inserted in a column or row increasing dimensions of labelwidth or height further
      Dim totalLabelsInWidth As Single
      Dim totalLabelsInHeight As Single

      'determine if the user wants the automatic label height and width dimension calculation set
      If txLabelName.Enabled = False And ckLabelSizeAutomatic.Checked = False Then 'if user is designing a new label then avoid autoDetection of label height and width
         totalLabelsInWidth = mStockValue.calcLabelDimension(nudColsPerPage.Text, CDec(nbHorizontalSpacing.Text), CDec(nbLeftMargin.Text), 0, CDec(nbPaperWidth.Text))
         totalLabelsInHeight = mStockValue.calcLabelDimension(nudRowsPerPage.Text, CDec(nbVerticalSpacing.Text), CDec(nbTopMargin.Text), 0, CDec(nbPaperHeight.Text))
      Else
         totalLabelsInWidth = mStockValue.calcLabelDimension(nudColsPerPage.Text, CDec(nbHorizontalSpacing.Text), CDec(nbLeftMargin.Text), CDec(nbRightMargin.Text), CDec(nbPaperWidth.Text))
         totalLabelsInHeight = mStockValue.calcLabelDimension(nudRowsPerPage.Text, CDec(nbVerticalSpacing.Text), CDec(nbTopMargin.Text), CDec(nbBottomMargin.Text), CDec(nbPaperHeight.Text))
      End If

      ' The label size boxes are overwritten only when automatic sizing is checked and the caller
      ' passes recalculateAutoSize. The parameterless overload passes False, so a repaint never
      ' rewrites the user's label size.
      If ckLabelSizeAutomatic.Checked And recalculateAutoSize Then
         'this portion of the code just updates the label size
         nbLabelWidth.Enabled = True
         nbLabelHeight.Enabled = True
         nbLabelWidth.Text = totalLabelsInWidth
         nbLabelHeight.Text = totalLabelsInHeight
         nbLabelWidth.Enabled = False
         nbLabelHeight.Enabled = False
         labelWidth = RulerConverter.UnitsToPoints((totalLabelsInWidth) * pctConvertX, mUnits)
         labelHeight = RulerConverter.UnitsToPoints((totalLabelsInHeight) * pctConvertY, mUnits)
      Else
         'lets determine if the user has put in a label size bigger than the avalaible page size
         labelWidth = RulerConverter.UnitsToPoints(CSng(nbLabelWidth.Text) * pctConvertX, mUnits)
         ' The entered size is compared with the calculated space per label. For example, 2.625
         ' entered against 2.5 calculated flags an overlap, and the preview draws labels unclipped
         ' with a red X.
         If totalLabelsInWidth < CSng(nbLabelWidth.Text) Then
            'user is overlapping the labels
            showNegativeMarginCondition = True
         End If
         labelHeight = RulerConverter.UnitsToPoints(CSng(nbLabelHeight.Text) * pctConvertY, mUnits)
         If totalLabelsInHeight < CSng(nbLabelHeight.Text) Then
            'user is overlapping the labels
            showNegativeMarginCondition = True
         End If
      End If

      Dim currentY As Single = marginTop
      Dim currentX As Single
      Dim currentLabelHeight As Single
      Dim currentLabelWidth As Single
      Dim count As Integer
      Dim r As Single
      Dim c As Single

      'copy the information to a buffer where it can flicker free be displayed after resizing is finished so user does not see process occuring
      Dim gg As System.Drawing.Graphics
      If mBackGroundBMP Is Nothing Then
         gg = Me.pbExample.CreateGraphics()
         mBackGroundBMP = New Bitmap(Me.pbExample.Width, Me.pbExample.Height, gg)
         gg.Dispose()
      ElseIf mBackGroundBMP.Width <> Me.Width Or mBackGroundBMP.Height <> Me.Height Then
         If mBackGroundBMP IsNot Nothing Then
            ' The previous buffer is disposed before a new one is created at the preview's current
            ' size.
            mBackGroundBMP.Dispose()
         End If
         Dim gg1 As Graphics = Me.pbExample.CreateGraphics()
         mBackGroundBMP = New Bitmap(Me.pbExample.Width, Me.pbExample.Height, gg1)
         gg1.Dispose()
      End If

      Dim g As Graphics = Graphics.FromImage(mBackGroundBMP)
      ' Clear the view.
      g.Clear(Color.White)

      'define the region where the labels will occupy. this region has the same dimensions as all the labels put together with spaces
      'this will allow a user when resized to distinguish that he has negative page margins, when the labels when put together occupy the entire page
      'and the label array cannot be made smaller than the page.
      Dim bottomRect As RectangleF
      Dim totalWidthOfLabels As Single
      Dim totalHeightOfLabels As Single
      ' The path holds two rectangles and is filled with the default alternate fill mode, so only
      ' the ring between the whole preview and the label area turns Gainsboro. The label area
      ' itself stays white.
      Dim rectPath As New GraphicsPath()
      bottomRect = New RectangleF(0, 0, Me.Width, Me.Height)
      rectPath.AddRectangle(bottomRect)

      'create and fill the rectangular shape that represent the area if the label array was to occupy the entire pape
      'this region will turn into a gray background if the area surrounding the label array
      totalWidthOfLabels = pbExample.Width - marginRight - marginLeft
      totalHeightOfLabels = pbExample.Height - marginBottom - marginTop

      'set the relative hight and width of the labels as a fraction of the printer definited print area in the js printer
      If marginLeft >= 0 And marginTop >= 0 And totalWidthOfLabels >= 0 And totalHeightOfLabels >= 0 Then 'this keeps the user from drawing labels if he is using a page area < 17 inch high by 17 inch wide
         rectPath.AddRectangle(New RectangleF(marginLeft, marginTop, totalWidthOfLabels, totalHeightOfLabels))
      Else
         rectPath.AddRectangle(New RectangleF(marginLeft, marginTop, pbExample.Width, pbExample.Height))
         totalWidthOfLabels = pbExample.Width
         totalHeightOfLabels = pbExample.Height
      End If

      g.FillPath(Brushes.Gainsboro, rectPath)
      rectPath.Dispose()

      Dim cellFont As New Font("Arial", 6)
      Dim cellFormat As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.FitBlackBox)
      For r = 1 To CInt(nudRowsPerPage.Text)
         currentX = marginLeft
         For c = 1 To CInt(nudColsPerPage.Text)
            count += 1

            ' The last label in a row or column is clipped to the label area. When an overlap is
            ' flagged, labels are drawn at full size so that the overrun stays visible.
            If totalWidthOfLabels + marginLeft < currentX + labelWidth And Not showNegativeMarginCondition Then
               currentLabelWidth = totalWidthOfLabels + marginLeft - currentX
            Else
               currentLabelWidth = labelWidth
            End If
            If totalHeightOfLabels + marginTop < currentY + labelHeight And Not showNegativeMarginCondition Then
               currentLabelHeight = totalHeightOfLabels + marginTop - currentY
            Else
               currentLabelHeight = labelHeight
            End If

            ' With print options, each cell shows the canvas metafile scaled into it. Without
            ' them, each cell is a gray placeholder numbered in row-major order.
            If mPrintOptions IsNot Nothing Then
               'draw the way the user has defined in the components package class
               g.DrawImage(mPrintOptions.LabelComponent1.DDCanvas1.getMetafile, currentX, currentY, currentLabelWidth, currentLabelHeight)
               g.DrawRectangle(Pens.Gray, currentX, currentY, currentLabelWidth, currentLabelHeight)
            Else
               'wizard is not using components options class, uses this form to customize the labelstockdefinition
               g.FillRectangle(Brushes.LightGray, currentX, currentY, currentLabelWidth, currentLabelHeight)
               g.DrawString("Label " & count, cellFont, Brushes.Black, New RectangleF(currentX, currentY, currentLabelWidth, currentLabelHeight), cellFormat)
               g.DrawRectangle(Pens.Black, currentX, currentY, currentLabelWidth, currentLabelHeight)
            End If

            currentX = currentX + currentLabelWidth + horizontalSpacing
         Next
         currentY = currentY + currentLabelHeight + verticalSpacing
      Next
      cellFont.Dispose()
      cellFormat.Dispose()

      If showNegativeMarginCondition Then
         'draw big red x when signifigant problem encountered (i.e. if too many labels or margins cramp two labels together)
         g.DrawLine(Pens.Red, 0, 0, pbExample.Width, pbExample.Height)
         g.DrawLine(Pens.Red, 0, pbExample.Height, pbExample.Width, 0)
      End If

      ' Only one gap direction is highlighted, and horizontal wins when both flags are set. Each
      ' bar is as wide as the spacing and centred in the gap. With labelWidth 60, marginLeft 10
      ' and spacing 4, the first bar is at x = 72 and covers 70 to 74.
      If showHGaps Then 'if the user has changed the horizontal between values it is good to show a bar where the gaps will be located
         currentX = labelWidth + marginLeft + horizontalSpacing / 2
         Dim hGapPen As New Pen(Color.Red, horizontalSpacing)
         For c = 2 To CInt(nudColsPerPage.Text)
            g.DrawLine(hGapPen, currentX, 0, currentX, pbExample.Height)
            currentX = currentX + labelWidth + horizontalSpacing
         Next
         hGapPen.Dispose()
      ElseIf showVGaps Then
         currentY = labelHeight + marginTop + verticalSpacing / 2
         Dim vGapPen As New Pen(Color.Red, verticalSpacing)
         For r = 2 To CInt(nudRowsPerPage.Text)
            g.DrawLine(vGapPen, 0, currentY, pbExample.Width, currentY)
            currentY = currentY + labelHeight + verticalSpacing
         Next
         vGapPen.Dispose()
      End If

      g.Dispose()

      ' Display the highlighted path.
      Dim ggg As Graphics = pbExample.CreateGraphics
      ggg.DrawImage(mBackGroundBMP, 0, 0)
      ggg.Dispose()
   End Sub

   ''' <summary>
   ''' This is called before actually saving to disk the stockDefintion (also called checklist). It loads all the values to the mStockDefintion field
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Overrides Function validateData() As Boolean

      'validate data and save it to the checklist class (ds data) mStockValue
      On Error GoTo errorHandler

      Dim bSizeError As Boolean

      'check to make sure there is a name
      If txLabelName.Text = "" And txLabelName.Enabled = True Then
         MsgBox("Please first provide a label name for this definition")
         Return False
      ElseIf txLabelName.Text = "" Then
         mStockValue.ProductName = "Custom"
      End If

      'check the paperheight/width
      If ckCustom.Checked Then
         'create a paper size display string that includes the name of current paperName  if any plus the width and paper size and units
         'First get the shortened filename if any
         Dim shortFname As String
         If mStockValue.shortFileName = "" Then
            shortFname = "Label"
         Else
            shortFname = Strings.Left(Split(mStockValue.shortFileName, ".")(0), 5)
         End If
         ' This builds the custom paper code from up to five characters of the file name before
         ' its first dot and two fraction digits. A file "sheet01.lbl" with width int 8 and
         ' fraction 5 gives "sheet (8.50 x ..." followed by the units name, using a period
         ' separator.
         Dim myWidth As String = nbPaperWidth.Value.int & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Strings.Left(nbPaperWidth.Value.fraction & "00", 2)
         Dim myHeight As String = nbPaperHeight.Value.int & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Strings.Left(nbPaperHeight.Value.fraction & "00", 2)
         Dim customCode As String = shortFname & " (" & myWidth & " x " & myHeight & " " & RulerConverter.UnitsName(mUnits) & ")"
         bSizeError = mStockValue.setDimensions(nudColsPerPage.Text, nudRowsPerPage.Text, tSng(nbLabelWidth.Text), tSng(nbLabelHeight.Text), tSng(nbLeftMargin.Text), tSng(nbTopMargin.Text), tSng(nbRightMargin.Text), tSng(nbBottomMargin.Text), tSng(nbVerticalSpacing.Text), tSng(nbHorizontalSpacing.Text), tSng(nbPaperWidth.Text), tSng(nbPaperHeight.Text), customCode, mUnits, Not txLabelName.Enabled) 'tcant update mstockdefinition paperSize object here without paperwidth/height combination yet.
      Else
         bSizeError = mStockValue.setDimensions(nudColsPerPage.Text, nudRowsPerPage.Text, tSng(nbLabelWidth.Text), tSng(nbLabelHeight.Text), tSng(nbLeftMargin.Text), tSng(nbTopMargin.Text), tSng(nbRightMargin.Text), tSng(nbBottomMargin.Text), tSng(nbVerticalSpacing.Text), tSng(nbHorizontalSpacing.Text), tSng(nbPaperWidth.Text), tSng(nbPaperHeight.Text), cmboPaperType.GetItemText(cmboPaperType.SelectedItem), mUnits, Not txLabelName.Enabled)
      End If

      If Not bSizeError Then Return bSizeError 'Check to make sure the print area has some positive size to it

      'now check to see that the paper  information available
      If mPrintOptions IsNot Nothing Then
         ' If the paper size cannot be applied to the current printer, the page reports invalid
         ' data.
         If mPrintOptions.attemptToSetPageSizeForCurrentPrinter(mStockValue.PaperSize) Then
            bSizeError = True
         Else
            'recovery from an error  and insufficient printer details means this form is not set to be valid
            Return False
         End If
      End If

      If txLabelName.Enabled = True Then
         mStockValue.ProductName = "Custom"
      End If

      mStockValue.LabelName = txLabelName.Text
      EditMode = True

      'make sure no silly current location values exist that do not fit in the current paper, for now just turn it off

      If (mPrintOptions IsNot Nothing) And bSizeError Then mPrintOptions.LabelComponent1.DDCanvas1.validateSettings(False)

      Return bSizeError
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:validateData", False, True, 0, Nothing)
      ' If the error occurred before setDimensions, the result is False.
      Return bSizeError
   End Function
   'handling of failures with   converting text to variables
   Private Function tSng(ByVal num As String) As Single
      ' Only the first seven characters are converted, so "12.34567" becomes 12.3456.
      Return CSng(Strings.Left(num, 7))
   End Function

   ''' <summary>
   ''' Called when the save button is hit to save the current stock defintiion
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub butSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSave.Click
      On Error GoTo errorHandler
      'Save the data 
      If Me.validateData() Then
         ' The definition is saved only if validation passes. The preview is redrawn either way.
         mStockValue.save(False)
      End If
      'redraw the label and reload the screen
      pbExample.Refresh()
      updateExample()
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:butSave_Click", False, True, 0, Nothing)
   End Sub

   ''' <summary>
   ''' Called on the load event of the form. It establishes the edit mode, and picks a default label to show the user
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub frmWizardLabelStockDefinition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      On Error GoTo errorHandler
      'set the edit mode
      If wizardMode And mStockValue.LabelName = "" Then
         nbHorizontalSpacing.Text = 0
         nbVerticalSpacing.Text = 0
         If mStockValue.filename = "" Then 'set the margins large enough so the transform will tell the user to fix the page margins for overrun condition
            If mPrintOptions IsNot Nothing Then
               If mPrintOptions.isThermalPrinter Then
                  nbRightMargin.Text = 0
                  nbLeftMargin.Text = 0
                  nbTopMargin.Text = 0
                  nbBottomMargin.Text = 0
               Else
                  ' 0.5 * 72 points is half an inch, the default margin for non-thermal printers.
                  nbRightMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, mUnits)
                  nbLeftMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, mUnits)
                  nbTopMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, mUnits)
                  nbBottomMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, mUnits)
               End If
            Else
               nbRightMargin.Text = 0
               nbLeftMargin.Text = 0
               nbTopMargin.Text = 0
               nbBottomMargin.Text = 0
            End If

            nbLabelWidth.Text = mStockValue.calcLabelDimension(nudColsPerPage.Text, CDec(nbHorizontalSpacing.Text), CDec(nbLeftMargin.Text), CDec(nbRightMargin.Text), CDec(nbPaperWidth.Text))
            nbLabelHeight.Text = mStockValue.calcLabelDimension(nudRowsPerPage.Text, CDec(nbVerticalSpacing.Text), CDec(nbTopMargin.Text), CDec(nbBottomMargin.Text), CDec(nbPaperHeight.Text))
         End If
         ckLabelSizeAutomatic.Checked = True 'don't let the user see the wrong values that happen conversions when everything is 0
         txLabelName.Text = "New Custom Label Definition"
         txLabelName.Enabled = True
      Else
         txLabelName.Enabled = EditMode 'will set it to false for now (on page creation)
         txLabelName.Text = mStockValue.LabelName
         butSave.Visible = False
         'now show the actual stockdefinition in the UI to the user for verification
         ckLabelSizeAutomatic.Checked = False
         nbRightMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginRight, mUnits)
         nbLeftMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginLeft, mUnits)
         nbTopMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginTop, mUnits)
         nbBottomMargin.Text = RulerConverter.PointsToUnits(mStockValue.MarginBottom, mUnits)
         nbLabelWidth.Text = RulerConverter.PointsToUnits(mStockValue.LabelWidth, mUnits)
         nbLabelHeight.Text = RulerConverter.PointsToUnits(mStockValue.LabelHeight, mUnits)
         nbHorizontalSpacing.Text = RulerConverter.PointsToUnits(mStockValue.horizontalSpacing, mUnits)
         nbVerticalSpacing.Text = RulerConverter.PointsToUnits(mStockValue.verticalSpacing, mUnits)

         ' A label width of "0" is taken as undefined, so the size is switched to automatic.
         If nbLabelWidth.Text = "0" Then
            ckLabelSizeAutomatic.Checked = True
         End If
      End If

      If txLabelName.Enabled Then
         butSave.Visible = True
      End If
      'populate the paper types - dropdown
      populatePaperTypes()
      butPickAPredefinedLabel.Visible = Not wizardMode
      If Me.wizardMode Then
         ' The name box is widened to the Browse button's right edge, because Browse is hidden in
         ' wizard mode.
         txLabelName.Width = butPickAPredefinedLabel.Width + butPickAPredefinedLabel.Left - txLabelName.Left
      End If

      ' loaded must be set before the explicit handler call below. Otherwise the handler exits,
      ' and the paper width and height boxes are never filled from the selected paper type.
      loaded = True
      cmboPaperType_SelectedIndexChanged(Nothing, Nothing) 'fill in the hidden fields with papertype if the user does not want to enter his own type
      pbExample.Visible = True
      fixAlignmentOfControls()
      Me.Visible = True
      Me.Refresh()
      pbExample.Refresh()
      updateExample(False, False, ckLabelSizeAutomatic.Checked)

      'set the checker box to true so that it does not uncheck itself
      AutoCheckNoUpdate = True
      ckLabelSizeAutomatic.Checked = True
      AutoCheckNoUpdate = False

      ' EditMode changes are honoured only from this point on. Every EditMode assignment made
      ' earlier during construction or Load was ignored.
      CanEditModeBeChanged = True
      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:frmWizardLabelStockDefinition_Load", False, True, 0, Nothing)
   End Sub

   'populates a dropdown box with a list of the available papers for the current printer
   Private Sub populatePaperTypes()
      On Error GoTo errorHandler
      'Purpose of this sub is to populate a listbox object with a list of the paper sizes available for the printer selected
      cmboPaperType.Items.Clear()
      Dim myPrinterPaperName As String
      Dim myPaperSize As PaperSize
      Dim myPaperSizes As PrinterSettings.PaperSizeCollection
      Dim myDoc As New PrintDocument
      Dim i As Integer = 0
      Dim SelectedItemOrdinal As Integer = -1
      Dim myDefaultPrinterOrdinal As Integer = -1
      myPrinterPaperName = ""
      ' With no usable printer, the first fallback paper becomes the default.
      If myPrinterName = "<no default printer>" Or myPrinterName = "Default printer is not set." Then
         myPrinterPaperName = PrintOptions.NoPrinterPaperSizes.Item(0).PaperName
      Else
         'find out the default paper size so we can show the default as being set to the highest paper filled
         If mPrintOptions IsNot Nothing Then
            If mPrintOptions.GetDefaultPaperSizes IsNot Nothing Then
               myPrinterPaperName = mPrintOptions.GetDefaultPaperSizes.PaperName
            Else
               If myPrinterName <> "" Then
                  ' The same myDoc, with its printer name set here, is used below to list the
                  ' paper sizes, so the default and the list come from one printer.
                  myDoc.PrinterSettings.PrinterName = myPrinterName
                  myPrinterPaperName = myDoc.PrinterSettings.DefaultPageSettings.PaperSize.PaperName
               End If
            End If
         Else
            If myPrinterName <> "" Then
               myDoc.PrinterSettings.PrinterName = myPrinterName
               myPrinterPaperName = myDoc.PrinterSettings.DefaultPageSettings.PaperSize.PaperName
            End If
         End If
      End If

      'actually connect to the printer and get the paper sizes this only helps WYSIWYG in this program
      If myPrinterName = "<no default printer>" Or myPrinterName = "Default printer is not set." Then
         myPaperSizes = PrintOptions.NoPrinterPaperSizes
      Else
         If mPrintOptions Is Nothing Then
            myPaperSizes = myDoc.PrinterSettings.PaperSizes
         Else
            If mPrintOptions.GetPrinterPaperSizes Is Nothing Then
               myPaperSizes = myDoc.PrinterSettings.PaperSizes
            Else
               myPaperSizes = mPrintOptions.GetPrinterPaperSizes
            End If
         End If
      End If

      If myPaperSizes IsNot Nothing Then
         For Each myPaperSize In myPaperSizes
            cmboPaperType.Items.Add(myPaperSize.PaperName)
            ' A match with the stored paper name wins. Because this is ElseIf, an entry matching
            ' both names counts only as the stored match.
            If mStockValue.PaperName = myPaperSize.PaperName Then
               SelectedItemOrdinal = i
            ElseIf myPrinterPaperName = myPaperSize.PaperName Then
               myDefaultPrinterOrdinal = i
            End If
            i = i + 1

         Next
      End If

      If cmboPaperType.Items.Count > 0 Then
         ' If a stored paper name exists but is not offered by this printer, the first entry is
         ' chosen, not the printer's default. If neither name is found, the first entry is chosen
         ' as well.
         If SelectedItemOrdinal = -1 And mStockValue.PaperName <> "" Then
            cmboPaperType.SelectedIndex = 0
         ElseIf SelectedItemOrdinal = -1 And myDefaultPrinterOrdinal = -1 Then
            cmboPaperType.SelectedIndex = 0
         ElseIf cmboPaperType.Items.Count >= 1 Then
            If SelectedItemOrdinal <> -1 Then
               cmboPaperType.SelectedIndex = SelectedItemOrdinal
            Else
               cmboPaperType.SelectedIndex = myDefaultPrinterOrdinal
            End If
         End If
      End If
      myDoc.Dispose()

      Exit Sub
errorHandler:
      Debugger.errorOut("frmLabelCreationWizardStockDefinition:populatePaperTypes", False, True, 0, Nothing)
   End Sub

   ''' <summary>
   ''' defines the function the button should do when clicked. It shows a selection from a list of label definition filenames in the default path of the label stock filenames. Opening these files causes DD Canvass data structure called StockDefintinion to change.
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub butPickAPredefinedLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPickAPredefinedLabel.Click
      ' This requires the form to have been built with a PrintOptions object, since mPrintOptions
      ' is used below. The form is disposed after the chooser returns.
      If wizardMode Then
         MsgBox("This should not be seen is wizard mode")
         Exit Sub
      End If
      'tell it to hide instead of close (default). Be careful because change of oicking type of window to opene dialog is not allowed now that is is shown
      Me.Hide()
      mPrintOptions.LabelStockDefinition.choose(False)
      Me.Dispose()
   End Sub

   ''' <summary>
   ''' Used to align the text besides a textbox/combobox control by adjusting the .left property to be some percentage of the control's width (The width of the .left is defined by components.alignLabelLeftJustifyPercentOfControlWidth
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub fixAlignmentOfControls()
      'Fix the spacing of controls for hi-dpi situations
      MidaDexApp.alignLabelLeftOfControl(lblPaperWidth, nbPaperWidth)
      MidaDexApp.alignLabelLeftOfControl(lblPaperHeight, nbPaperHeight)

      MidaDexApp.alignLabelLeftOfControl(lblLabelWidth, nbLabelWidth)
      MidaDexApp.alignLabelLeftOfControl(lblLabelHeight, nbLabelHeight)

      MidaDexApp.alignLabelLeftOfControl(lblHorizontalSpacing, nbHorizontalSpacing)
      MidaDexApp.alignLabelLeftOfControl(lblVerticalSpacing, nbVerticalSpacing)

      MidaDexApp.alignLabelLeftOfControl(lblMarginLeft, nbLeftMargin)
      MidaDexApp.alignLabelLeftOfControl(lblMarginTop, nbTopMargin)
      MidaDexApp.alignLabelLeftOfControl(lblMarginRight, nbRightMargin)
      MidaDexApp.alignLabelLeftOfControl(lblMarginBottom, nbBottomMargin)

      MidaDexApp.alignLabelLeftOfControl(lblRowsPerPage, nudRowsPerPage)
      MidaDexApp.alignLabelLeftOfControl(lblColsPerPage, nudColsPerPage)

      MidaDexApp.alignLabelRightOfControl(lblPaperWidthUnits, nbPaperWidth)
      MidaDexApp.alignLabelRightOfControl(lblPaperHeightUnits, nbPaperHeight)

      MidaDexApp.alignLabelRightOfControl(lblLabelWidthUnits, nbLabelWidth)
      MidaDexApp.alignLabelRightOfControl(lblLabelHeightUnits, nbLabelHeight)

      MidaDexApp.alignLabelRightOfControl(lblHorizontalSpacingUnits, nbHorizontalSpacing)
      MidaDexApp.alignLabelRightOfControl(lblVerticalSpacingUnits, nbVerticalSpacing)

      MidaDexApp.alignLabelRightOfControl(lblMarginLeftUnits, nbLeftMargin)
      MidaDexApp.alignLabelRightOfControl(lblMarginTopUnits, nbTopMargin)
      MidaDexApp.alignLabelRightOfControl(lblMarginRightUnits, nbRightMargin)
      MidaDexApp.alignLabelRightOfControl(lblMarginBottomUnits, nbBottomMargin)

      MidaDexApp.alignLabelRightOfControl(lblCalculateAutomatically, ckLabelSizeAutomatic)
      MidaDexApp.alignLabelRightOfControl(lblCustom, ckCustom)
   End Sub

   ''' <summary>
   ''' Labels are realigned next to their controls whenever the form resizes.
   ''' </summary>
   Private Sub frmLabelCreationWizardStockDefinition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
      fixAlignmentOfControls()
   End Sub

   ''' <summary>
   ''' Clicking the caption toggles its checkbox.
   ''' </summary>
   Private Sub lblCalculateAutomatically_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCalculateAutomatically.Click
      ckLabelSizeAutomatic.Checked = Not ckLabelSizeAutomatic.Checked
   End Sub

   Private Sub lblCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCustom.Click
      ckCustom.Checked = Not ckCustom.Checked
   End Sub
#End Region

End Class
