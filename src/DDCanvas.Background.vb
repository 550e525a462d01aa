Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Partial Public Class DDCanvas
	Inherits DDSubComponent
	'used to notify when the mouse position in the canvas with respect to its children.  Notifying for changed in mouse position

	Public Sub drawSelfExtended(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean, Optional ByVal ShowDebugInfo As Boolean = False)
		On Error GoTo errorHandler
		' Offsets arrive in the caller's unit and are turned into points. For example, 96 px at 96
		' DPI is 1 inch before conversion.
		If g.PageUnit = GraphicsUnit.Pixel Then
			g.PageUnit = GraphicsUnit.Point
			xOffset = RulerConverter.UnitsToPoints(xOffset / g.DpiX, supportedUnits.inch)
			yOffset = RulerConverter.UnitsToPoints(yOffset / g.DpiY, supportedUnits.inch)
		ElseIf g.PageUnit = GraphicsUnit.Point Then
		ElseIf g.PageUnit = GraphicsUnit.Display Then
			g.PageUnit = GraphicsUnit.Point
			xOffset = RulerConverter.UnitsToPoints(xOffset, supportedUnits.display)
			yOffset = RulerConverter.UnitsToPoints(yOffset, supportedUnits.display)
		Else
			MsgBox(GraphicsUnit.Display)
			MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
			Exit Sub
		End If

		' The bitmap is sized in device pixels of g: label size in inches times the DPI.
		Dim tmpMetaBitmap As New Bitmap(CInt((RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * g.DpiX)), CInt(RulerConverter.PointsToUnitsDbl(Me.componentHeight, supportedUnits.inch) * g.DpiY), g)
		Dim tmpg As Graphics = Graphics.FromImage(tmpMetaBitmap)



		tmpg.PageUnit = GraphicsUnit.Point
		tmpg.FillRectangle(New SolidBrush(Me.labelColor), New Rectangle(0, 0, CInt(Me.componentWidth), CInt(Me.componentHeight)))
		Dim currentSubComp As DDSubComponent
		Dim currentDDComponent As DDComponent
		Dim tmpfont As New Font("Arial", 10, FontStyle.Italic, GraphicsUnit.Pixel)
		For Each currentDDComponent In containedDDComponents()
			currentSubComp = currentDDComponent.DdSubComponent1
			' Components with no metafile, or marked doNotDrawMe, are skipped in both the preview
			' and the print output.
			If Not (currentDDComponent.DdSubComponent1.getMetafile Is Nothing) And Not (currentDDComponent.DdSubComponent1.doNotDrawMe) Then
				currentDDComponent.DdSubComponent1.drawSelf(tmpg, currentDDComponent.DdSubComponent1.componentLeft, currentDDComponent.DdSubComponent1.componentTop, printing)
				If ShowDebugInfo Then tmpg.DrawString("vis: " & Strings.Left(CStr(currentDDComponent.Visible), 1) & " subvis: " & Strings.Left(CStr(currentDDComponent.DdSubComponent1.Visible), 1) & " select: " & Strings.Left(CStr(currentDDComponent.Selected), 1) & " id: " & currentDDComponent.DdSubComponent1.componentID, tmpfont, Brushes.Black, currentDDComponent.DdSubComponent1.componentLeft, currentDDComponent.DdSubComponent1.componentTop)
			End If
			currentSubComp = Nothing
		Next currentDDComponent

		tmpg.PageUnit = GraphicsUnit.Point
		' On screen the watermark is drawn only for labels whose currentLabelNumber Mod 4 is 1. It
		' is centred on the label in points.
		If Not printing And (Me.currentLabelNumber Mod 4) = 1 Then
			Dim tmpfont1 As New Font("Arial", 24, FontStyle.Bold)
			Dim DemoSize As SizeF = tmpg.MeasureString("DEMO", tmpfont1)
			tmpg.DrawString("DEMO", tmpfont1, Brushes.Black, CInt((Me.componentWidth - DemoSize.Width) / 2), CInt((Me.componentHeight - DemoSize.Height) / 2))
		ElseIf printing Then
			Dim DemoFontSize As Single
			Dim DemoXCoefficient As Double
			Dim DemoYCoefficient As Double
			Randomize()
			' Int(100 * Rnd() + 1) gives a whole number from 1 to 100. Only 15 of those values
			' reach the watermark below, so about 15% of printed labels carry it.
			DemoFontSize = CInt(Int((100 * Rnd()) + 1))
			'There's a small chance of getting a demo re-print
			DemoXCoefficient = 1 - (CInt(Int((100 * Rnd()) + 1)) - 50) / 100
			DemoYCoefficient = 1 - (CInt(Int((100 * Rnd()) + 1)) - 50) / 100
			If DemoFontSize <= 15 Then
				DemoFontSize = ((DemoFontSize - 8) * 4 / 100) + 1
				Dim tmpfont1 As New Font("Arial", 24, FontStyle.Bold)
				Dim DemoSize As SizeF = tmpg.MeasureString("DEMO", tmpfont1)
				tmpg.DrawString("DEMO", tmpfont1, Brushes.Black, CInt(((Me.componentWidth - DemoSize.Width) * DemoXCoefficient) / 2), CInt(((Me.componentHeight - DemoSize.Height) * DemoYCoefficient) / 2))
			End If
		End If

		' xOffset and yOffset are in points by now, matching the Point page unit set above, so the
		' cached bitmap lands at the same place whatever unit the caller's graphics started in.
		g.DrawImage(tmpMetaBitmap, CInt(xOffset), CInt(yOffset), Me.componentWidth, Me.componentHeight)
		tmpg.Dispose() : tmpMetaBitmap.Dispose()
		Exit Sub
errorHandler:
		' On any error the picture is not drawn; the error is only logged.
		Debugger.errorOut("DDCanvas:drawSelf", False, True, 0, Nothing)
	End Sub

	Private Function getBackgroundMetaFile(Optional ByVal RefreshBackground As Boolean = False) As Metafile
		' Passing RefreshBackground rebuilds the cached metafile even when one exists. Otherwise
		' it is built only when missing.
		If RefreshBackground Or backMetaFile Is Nothing Then
			getBackgroundMetaFile = updateMetaFileHelper(False, backMetaFile)
		Else
			getBackgroundMetaFile = backMetaFile
		End If
	End Function

	Protected Overrides Function updateMetaFile() As Metafile
		updateMetaFile = updateMetaFileHelper(False, mMetaFile)
		' The metafile is marked valid even if the helper logged an error and returned Nothing.
		metaFileValid = True
	End Function

	Private Function updateMetaFileHelper(ByVal skipSelectedItems As Boolean, ByRef metafileToUpdate As Metafile) As Metafile
		Dim currentSubComp As DDSubComponent
		Dim currentDDComponent As DDComponent, currentSelectedDDComponent As DDComponent
		Dim destinationRectangle As RectangleF
		Dim subComponentRectangle As RectangleF
		Dim currentMetaFile As Metafile
		Dim g As Graphics
		Dim canvasWidth As Single, canvasHeight As Single
		Dim subCompWidth As Single, subCompHeight As Single, subCompLeft As Single, subCompTop As Single
		Dim destinationLeft As Single, destinationWidth As Single, destinationTop As Single, destinationHeight As Single
		Dim sourceLeft As Single, sourceWidth As Single, sourceTop As Single, sourceHeight As Single

		'destinationRectangle defines what gets drawn: left, top = portion of the containing graphics anchor point; width, height = dimensions of copied metafile
		'subComponentRectangle defines what region of the copied metafile gets drawn: left, top = portion of the copied metafile anchor point; width, height = Dimensions of getting copied to containing metafile's region
		Dim m As Single

		On Error GoTo errorHandler
		skipSelectedItems = False
		For Each currentSelectedDDComponent In selectedDDComponents()
			skipSelectedItems = skipSelectedItems Or currentSelectedDDComponent.stretchMode
		Next currentSelectedDDComponent

		' The previous metafile is disposed before the new one is built. The ByRef argument then
		' receives the new one, so the field never keeps a disposed object once this finishes.
		If Not metafileToUpdate Is Nothing Then metafileToUpdate.Dispose()
		m = Me.Zoom
		Me.Cursor = Cursors.WaitCursor
		g = getCanvasGraphicsGDI
		' The new metafile takes its reference device from this HDC. The HDC is released only
		' after the metafile graphics is disposed, and that order must be kept.
		Dim tmpMetaFileHDC As IntPtr = g.GetHdc()
		Dim tmpmetaFile As New Metafile(tmpMetaFileHDC, EmfType.EmfPlusOnly)
		Dim tmpMetaFileGraphics As Graphics = Graphics.FromImage(tmpmetaFile)
		tmpMetaFileGraphics.PageUnit = GraphicsUnit.Pixel
		With Me
			canvasWidth = RulerConverter.PointsToUnits(.componentWidth, supportedUnits.inch)
			canvasHeight = RulerConverter.PointsToUnits(.componentHeight, supportedUnits.inch)
		End With

		tmpMetaFileGraphics.FillRectangle(New SolidBrush(Color.Transparent), 0.0!, 0.0!, canvasWidth * tmpMetaFileGraphics.DpiX, canvasHeight * tmpMetaFileGraphics.DpiY)

		For Each currentDDComponent In containedDDComponents()
			If Not (skipSelectedItems And currentDDComponent.Selected) Then
				currentSubComp = currentDDComponent.DdSubComponent1
				currentMetaFile = currentSubComp.getMetafile
				' When the cached metafile is built without selected items, those items are left
				' out here.
				If (currentMetaFileWithSelected And currentDDComponent.Selected) Or (Not currentDDComponent.Selected) Then
					If Not (currentMetaFile Is Nothing) And Not (currentSubComp.doNotDrawMe) Then

						subCompWidth = RulerConverter.PointsToUnits(currentSubComp.componentWidth, supportedUnits.inch)
						subCompHeight = RulerConverter.PointsToUnits(currentSubComp.componentHeight, supportedUnits.inch)
						subCompLeft = RulerConverter.PointsToUnits(currentSubComp.componentLeft, supportedUnits.inch)
						subCompTop = RulerConverter.PointsToUnits(currentSubComp.componentTop, supportedUnits.inch)

						'Special bounding adjustments for lines
						'Note: width and height are offset by the DDline, the canvas and the ddCanvasItem.
						'This should be compensated for in all calculations that involve sizing.
						If TypeOf (currentSubComp) Is DDLine Then

							Dim currentL As DDLine = CType(currentSubComp, DDLine)
							subComponentRectangle = currentL.getBoundingRectangle(tmpMetaFileGraphics.DpiX)

							'Adjust the left position to account for bounding box shifts
							subCompLeft = subCompLeft - (subComponentRectangle.Left / tmpMetaFileGraphics.DpiX)
							subCompTop = subCompTop - (subComponentRectangle.Top / tmpMetaFileGraphics.DpiY)
							subCompWidth = subComponentRectangle.Width / tmpMetaFileGraphics.DpiX
							subCompHeight = subComponentRectangle.Height / tmpMetaFileGraphics.DpiX

						End If

						' Everything here is in inches until multiplied by DPI. An element wholly
						' off the canvas is skipped. Otherwise the source rectangle is cropped so
						' only the visible part is copied. For example, with a 2 in canvas at 96
						' DPI, an element 1 in wide at left -0.5 in gives destination left 0 and
						' width 48, and source left 48 and width 48.
						If subCompLeft >= canvasWidth Or subCompLeft + subCompWidth <= 0 Then
							GoTo continueWithNextItem
						ElseIf subCompLeft + subCompWidth >= canvasWidth And subCompLeft < 0 Then			'element spans both dimesions (and holds more unshown pixels)
							destinationLeft = 0
							destinationWidth = canvasWidth * tmpMetaFileGraphics.DpiX
							sourceLeft = (-subCompLeft) * tmpMetaFileGraphics.DpiX
							sourceWidth = canvasWidth * tmpMetaFileGraphics.DpiX
						ElseIf subCompLeft + subCompWidth >= canvasWidth Then		'element overlaps right side
							destinationLeft = subCompLeft * tmpMetaFileGraphics.DpiX
							destinationWidth = (subCompWidth - ((subCompLeft + subCompWidth) - canvasWidth)) * tmpMetaFileGraphics.DpiX
							sourceLeft = (0) * tmpMetaFileGraphics.DpiX
							sourceWidth = (subCompWidth - ((subCompLeft + subCompWidth) - canvasWidth)) * tmpMetaFileGraphics.DpiX
						ElseIf subCompLeft >= 0 Then							'element is completely within the canvas
							destinationLeft = subCompLeft * tmpMetaFileGraphics.DpiX
							destinationWidth = subCompWidth * tmpMetaFileGraphics.DpiX
							sourceLeft = 0
							sourceWidth = subCompWidth * tmpMetaFileGraphics.DpiX
						Else														'element overlaps left side
							destinationLeft = 0
							destinationWidth = (subCompWidth + subCompLeft) * tmpMetaFileGraphics.DpiX
							sourceLeft = (-subCompLeft) * tmpMetaFileGraphics.DpiX
							sourceWidth = (subCompWidth + subCompLeft) * tmpMetaFileGraphics.DpiX
						End If
						If subCompTop >= canvasHeight Or subCompTop + subCompHeight <= 0 Then	'element is invisible
							GoTo continueWithNextItem
						ElseIf subCompTop + subCompHeight >= canvasHeight And subCompTop < 0 Then	   'element spans both dimesions (and holds more unshown pixels)
							destinationTop = 0
							destinationHeight = canvasHeight * tmpMetaFileGraphics.DpiY
							sourceTop = (-subCompTop) * tmpMetaFileGraphics.DpiY
							sourceHeight = canvasHeight * tmpMetaFileGraphics.DpiY
						ElseIf subCompTop + subCompHeight >= canvasHeight Then	  'element overlaps the bottom side
							destinationTop = subCompTop * tmpMetaFileGraphics.DpiY
							destinationHeight = (subCompHeight - ((subCompTop + subCompHeight) - canvasHeight)) * tmpMetaFileGraphics.DpiY
							sourceTop = 0
							sourceHeight = (subCompHeight - ((subCompTop + subCompHeight) - canvasHeight)) * tmpMetaFileGraphics.DpiY
						ElseIf subCompTop >= 0 Then	 'element is completely within the canvas
							destinationTop = subCompTop * tmpMetaFileGraphics.DpiY
							destinationHeight = subCompHeight * tmpMetaFileGraphics.DpiY
							sourceTop = 0
							sourceHeight = subCompHeight * tmpMetaFileGraphics.DpiY
						Else	  'element overlaps the top side
							destinationTop = 0
							destinationHeight = (subCompHeight + subCompTop) * tmpMetaFileGraphics.DpiY
							sourceTop = (-subCompTop) * tmpMetaFileGraphics.DpiY
							sourceHeight = (subCompHeight + subCompTop) * tmpMetaFileGraphics.DpiY
						End If


						destinationRectangle = New RectangleF(destinationLeft, destinationTop, destinationWidth, destinationHeight)
						If TypeOf (currentSubComp) Is DDLine Then
							' For lines the source is moved by the bounding rectangle's pixel
							' offset, because a line's metafile does not start at the line's left
							' and top.
							subComponentRectangle = New RectangleF(sourceLeft - subComponentRectangle.Left, sourceTop - subComponentRectangle.Top, sourceWidth, sourceHeight)
						Else
							subComponentRectangle = New RectangleF(sourceLeft, sourceTop, sourceWidth, sourceHeight)
						End If
						tmpMetaFileGraphics.DrawImage(currentMetaFile, destinationRectangle, subComponentRectangle, GraphicsUnit.Pixel)

						destinationRectangle = Nothing
						subComponentRectangle = Nothing
					End If
				End If
			End If
continueWithNextItem:
			currentSubComp = Nothing
		Next currentDDComponent
		tmpMetaFileGraphics.Dispose()

		g.ReleaseHdc(tmpMetaFileHDC)

		metafileToUpdate = tmpmetaFile
		Me.Cursor = Cursors.Default
		updateMetaFileHelper = tmpmetaFile
		Exit Function
errorHandler:
		Debugger.errorOut("DDCanvas:updateMetafile", False, True, 0, Nothing)
		' An item that fails to draw (Mono draws no metafile) must not keep the items above it
		' from being validated; an error outside the loop releases the HDC and keeps the result.
		If currentDDComponent IsNot Nothing Then Resume Next
		If tmpMetaFileHDC <> IntPtr.Zero Then tmpMetaFileGraphics.Dispose() : g.ReleaseHdc(tmpMetaFileHDC) : metafileToUpdate = tmpmetaFile : Me.Cursor = Cursors.Default
	End Function

	Public Overrides Sub validateSettings()
		' Passing the negation of the current mode keeps the with-selected setting unchanged.
		validateSettings(Not currentMetaFileWithSelected, False)
	End Sub

	Public Overloads Sub validateSettings(ByVal drawMetafileWithoutSelected As Boolean)
		validateSettings(drawMetafileWithoutSelected, False)
	End Sub

	Public Overloads Sub validateSettings(ByVal drawMetafileWithoutSelected As Boolean, ByVal SkipDataRefresh As Boolean)
		Dim currentDDcomponent As DDComponent
		On Error GoTo errorHandler

		'note: load canvas has a call to validateSettings outside the scope of designSpace
		If Me.getCanvas Is Nothing Then Return

		' Painting is held off while the metafile is in an inconsistent state.
		stopPaint = True
		'draw
		drawMetafileWithoutSelected = False
		' The metafile is rebuilt when it is invalid or when the with-selected mode changes.
		If Not metaFileValid Or drawMetafileWithoutSelected = currentMetaFileWithSelected Then
			metaFileValid = False
			currentMetaFileWithSelected = Not drawMetafileWithoutSelected
		End If

		'Labels
		If Not (metaFileValid) Or Not (Me.BackColor.Equals(labelColor)) Then
			If Not SkipDataRefresh Then
				' Linked data caches are cleared so updateMetaFile reads fresh values. Passing
				' SkipDataRefresh keeps the cached values.
				For Each currentDDcomponent In containedDDComponents
					If TypeOf (currentDDcomponent.DdSubComponent1) Is DDLinkedSubComponent Then DirectCast(currentDDcomponent.DdSubComponent1, DDLinkedSubComponent).invalidateCachedLinkedDataValues()
				Next currentDDcomponent
			End If

			'forms refresh must occur before validate settings
			Me.updateMetaFile()
			' stopPaint must be cleared before Refresh, or the repaint this triggers would be
			' suppressed.
			stopPaint = False
			Me.Refresh()
			'always do an invalidate when the propertiesChanged
			Exit Sub
		End If

		stopPaint = False

		Exit Sub
errorHandler:
		Debugger.errorOut("DDCanvas:validateSettings", False, True, 0, Nothing)
	End Sub


	Public Property SuspendBackgroundUpdates() As Boolean
		Get
			Return Me.suspendingUpdateBackground
		End Get
		Set(ByVal Value As Boolean)
			' Ending a suspension rebuilds the background and repaints at once, so changes made
			' while suspended show up together.
			If Not Value And Me.suspendingUpdateBackground Then
				'reset background refresh (as in finished print or multiple property changes)
				Me.suspendingUpdateBackground = False
				Me.updateBackground(True)
			ElseIf Value Then
				'when flag is set, force the cursor to wait
				Me.Cursor = Cursors.WaitCursor
				Me.suspendingUpdateBackground = True
			End If
		End Set
	End Property

	Public Sub updateBackground(Optional ByVal forceNow As Boolean = False, Optional ByVal DXReset As Boolean = False)
		If suspendingUpdateBackground Then Exit Sub
		If ParentDDComponent Is Nothing Then Exit Sub
		' A zero-sized control has no background to draw, and a bitmap with a zero dimension
		' cannot be created.
		If Me.Width = 0 Or Me.Height = 0 Then Exit Sub

		'I believe this is necessary because the Metafile won't draw without a dispose and
		'I'm under the impression that Metafiles reuse data underneath
		getBackgroundMetaFile(True)
		If forceNow Or mBackGroundBMP Is Nothing Or Not (metaFileValid) Then
			paintingBackground = True
			' The scratch bitmap is reused while the control size is unchanged. If checking or
			' replacing it fails, it is dropped and the old background stays in use until the next
			' call.
			If tmpBackGroundBMP Is Nothing Then
				tmpBackGroundBMP = New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format32bppArgb)
			Else
				Try
					'get a non-dirty bitmap for this background
					If Not Me.Width = tmpBackGroundBMP.Width Or Not (Me.Height = tmpBackGroundBMP.Height) Then
						tmpBackGroundBMP.Dispose()
						tmpBackGroundBMP = New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format32bppArgb)
					End If
				Catch
					'get a new background bitmap
					If Not tmpBackGroundBMP Is Nothing Then tmpBackGroundBMP.Dispose()
					tmpBackGroundBMP = Nothing
					Exit Sub
				End Try

			End If

			Dim tmpBackGroundgraphics As Graphics = Graphics.FromImage(tmpBackGroundBMP)
			Me.paintBackgroundHelper(tmpBackGroundgraphics, tmpBackGroundgraphics.DpiX, tmpBackGroundgraphics.DpiY)
			tmpBackGroundgraphics.Dispose()
			tmpBackGroundgraphics = Nothing


			'get a new background bitmap
			If Not mBackGroundBMP Is Nothing Then mBackGroundBMP.Dispose()
			mBackGroundBMP = Nothing
			' The shown background and the double copy are both clones, so the scratch bitmap can
			' be drawn over next time without touching what is on screen.
			mBackGroundBMP = CType(tmpBackGroundBMP.Clone, System.Drawing.Bitmap)
			If Not mDoubleBackGroundBMP Is Nothing Then mDoubleBackGroundBMP.Dispose()
			mDoubleBackGroundBMP = Nothing
			mDoubleBackGroundBMP = CType(tmpBackGroundBMP.Clone, System.Drawing.Bitmap)
			' The offscreen graphics is dropped along with the old bitmaps.
			If Not canvasOffscreenGraphicsGDI Is Nothing Then canvasOffscreenGraphicsGDI.Dispose()
			canvasOffscreenGraphicsGDI = Nothing

			mChangeBackground = False
			paintingBackground = False
		End If

		If forceNow Then Me.Refresh()
	End Sub

	Private Sub paintBackgroundHelper(ByVal backgroundGraphics As Graphics, ByVal dpix As Single, ByVal dpiy As Single)
		Dim m As Single
		Dim designSpacePrintBordergraphicsPath As GraphicsPath
		Dim printRectangle As RectangleF
		Dim visibleRectangleLeft As Single
		Dim visibleRectangleWidth As Single
		Dim visibleRectangleTop As Single
		Dim visibleRectangleHeight As Single
		Dim x As Single
		Dim y As Single
		Dim spacingBetween_X_GridLines As Single
		Dim spacingBetween_Y_GridLines As Single
		Dim currentUnits As supportedUnits = Me.Units
		Dim currentGridInc As Single
		Dim cvsGridPen As Pen

		backgroundGraphics.PageUnit = GraphicsUnit.Pixel
		m = Me.Zoom


		backgroundGraphics.Clear(labelColor)

		'this bit of code draws the designSpace boder for print
		'When no default printer is setup, don't attempt to draw the print area on the canvas
		If OwnerLabelComponent.PrintingLayout.cachedPrintSettings_PrinterName <> "<no default printer>" And _
			OwnerLabelComponent.PrintingLayout.cachedPrintSettings_PrinterName <> "Default printer is not set." Then
			designSpacePrintBordergraphicsPath = New GraphicsPath
			printRectangle = New RectangleF(0.0!, 0.0!, CSng(Me.Width), CSng(Me.Height))
			designSpacePrintBordergraphicsPath.AddRectangle(printRectangle)
			printRectangle = Nothing

			Dim labelDefaultSpacing As Single = 30.0!
			With OwnerLabelComponent.PrintingLayout
				'Calculate the LEFT starting point
				'The BorderMargin is defined by the printer and the LabelMargin is defined by the label.
				'The LabelMargin can be thought of as an additional spacing from the BorderMargin to the label edge on all four sides.
				'If the border margin is not changed, the LabelMargin is added to the BorderMargin
				'Then the visiblerectangle is calculated by subtracting the BorderMargin from the printer size; then the LabelMargin is substracted, as well.
				If RulerConverter.UnitsToPoints(CSng(.minLeftMargin / 1000), supportedUnits.inch) > .LabelStockDefinition.MarginLeft Then
					visibleRectangleLeft = RulerConverter.UnitsToPoints(CSng(.minLeftMargin / 1000), supportedUnits.inch) - .LabelStockDefinition.MarginLeft
				Else
					visibleRectangleLeft = 0.0!
				End If
				'Then change the border margin.  the visiblerectangle is just the printer's usable width (i.e. selected Units  - (border left * 2)
				'This visible rectangle is mounted into by starting from (border slectedUnits + labelMargin) to (target rectangle - border * 2 - labelmargins *2)
				'The area where printing can occur is everything within the target rectangle minus label Margins


				'Calculate the TOP starting point
				If Not (.isThermalPrinter) Then
					If RulerConverter.UnitsToPoints(.minTopMargin / 1000, supportedUnits.inch) > .LabelStockDefinition.MarginTop Then
						visibleRectangleTop = RulerConverter.UnitsToPoints(.minTopMargin / 1000, supportedUnits.inch) - .LabelStockDefinition.MarginTop
					Else
						visibleRectangleTop = 0.0!
					End If
				Else
					'thermal printers (zebra, datamax do not respect the "margin" setting and they
					'just need to be the width and the height of the label
					visibleRectangleTop = 0
				End If


				'Calculate the RIGHT and BOTTOM ending point
				If RulerConverter.UnitsToPoints(CSng(.PrintableAreaWidth - .minRightMargin) / 1000, supportedUnits.inch) < .LabelStockDefinition.PaperWidth - .LabelStockDefinition.MarginRight Then
					visibleRectangleWidth = RulerConverter.UnitsToPoints(CSng(.PrintableAreaWidth - .minRightMargin) / 1000, supportedUnits.inch)
					visibleRectangleWidth = (Me.componentWidth + (visibleRectangleWidth - (.LabelStockDefinition.horizontalSpacing * (.LabelStockDefinition.ColsPerPage - 1)) - (Me.componentWidth * .LabelStockDefinition.ColsPerPage) - .LabelStockDefinition.MarginLeft)) - visibleRectangleLeft
				Else
					visibleRectangleWidth = Me.componentWidth - visibleRectangleLeft
				End If

				'Calculate the BOTTOM edge
				If .CurrentPaperSize Is Nothing Then
					visibleRectangleHeight = RulerConverter.UnitsToPoints(CSng(.PrintableAreaHeight) / 1000, supportedUnits.inch)
				Else
					' CurrentPaperSize.Height is divided by 100, not 1000, so it is read in
					' hundredths of an inch.
					visibleRectangleHeight = RulerConverter.UnitsToPoints(CSng(.CurrentPaperSize.Height) / 100, supportedUnits.inch)
				End If

				If Not (.isThermalPrinter) AndAlso visibleRectangleHeight - RulerConverter.UnitsToPoints(.minBottomMargin / 1000, supportedUnits.inch) < .LabelStockDefinition.PaperHeight - .LabelStockDefinition.MarginBottom Then
					visibleRectangleHeight = Me.componentHeight + (visibleRectangleHeight - RulerConverter.UnitsToPoints(.minBottomMargin / 1000, supportedUnits.inch))
					visibleRectangleHeight = visibleRectangleHeight - (.LabelStockDefinition.verticalSpacing * (.LabelStockDefinition.RowsPerPage - 1)) - (Me.componentHeight * .LabelStockDefinition.RowsPerPage) - .LabelStockDefinition.MarginTop - visibleRectangleTop
				Else
					visibleRectangleHeight = Me.componentHeight - visibleRectangleTop
				End If
			End With

			'Add the offscreen boundary
			visibleRectangleLeft = RulerConverter.PointsToUnits(visibleRectangleLeft, supportedUnits.inch) * backgroundGraphics.DpiX * m - DesignSpaceParent.HScrollBar1.Value
			visibleRectangleWidth = RulerConverter.PointsToUnits(visibleRectangleWidth, supportedUnits.inch) * backgroundGraphics.DpiY * m
			visibleRectangleTop = RulerConverter.PointsToUnits(visibleRectangleTop, supportedUnits.inch) * backgroundGraphics.DpiX * m - DesignSpaceParent.VScrollBar1.Value
			visibleRectangleHeight = RulerConverter.PointsToUnits(visibleRectangleHeight, supportedUnits.inch) * backgroundGraphics.DpiY * m

			If visibleRectangleHeight > 0 And visibleRectangleWidth > 0 Then
				printRectangle = New RectangleF(visibleRectangleLeft, visibleRectangleTop, visibleRectangleWidth, visibleRectangleHeight)
				designSpacePrintBordergraphicsPath.AddRectangle(printRectangle)
				printRectangle = Nothing
			End If

			' GraphicsPath fills with the Alternate rule by default, so the printable rectangle
			' inside the full-canvas rectangle is left unfilled. Only the non-printable frame
			' turns grey. If no printable rectangle was added, the whole canvas is grey.
			backgroundGraphics.FillPath(New SolidBrush(Color.LightGray), designSpacePrintBordergraphicsPath)
			designSpacePrintBordergraphicsPath.Dispose()
			designSpacePrintBordergraphicsPath = Nothing
		Else
			'Undefined printer, fill the background with the color of the label
			backgroundGraphics.FillRectangle(New SolidBrush(Me.labelColor), 0, 0, Me.Width, Me.Height)
		End If

		x = RulerConverter.PointsToUnits(mDesignSpace.ScrollX_Offset_pts, supportedUnits.inch) * backgroundGraphics.DpiX
		y = RulerConverter.PointsToUnits(mDesignSpace.ScrollY_Offset_pts, supportedUnits.inch) * backgroundGraphics.DpiY

		'Add any required grid lines
		If Me.showGridLines Then
			'Define the initial gridline positions
			If currentUnits = supportedUnits.cm Then
				' In cm mode a line is drawn every centimetre, and in inch mode every quarter
				' inch. At 96 DPI that is about 37.8 px and 24 px.
				currentGridInc = backgroundGraphics.DpiX / 2.54!

			ElseIf currentUnits = supportedUnits.inch Then
				currentGridInc = backgroundGraphics.DpiX / 4.0!
			End If

			'Define the pen color and width
			cvsGridPen = New Pen(New SolidBrush(Color.LightGray))

			spacingBetween_X_GridLines = currentGridInc
			' The loop limit grows by the scrolled distance, so lines still reach the right edge
			' after each one is shifted left by x * m.
			Do While spacingBetween_X_GridLines < (Me.Width + (x * m))
				backgroundGraphics.DrawLine(cvsGridPen, spacingBetween_X_GridLines - (x * m), 0, spacingBetween_X_GridLines - (x * m), Me.Height)
				spacingBetween_X_GridLines = spacingBetween_X_GridLines + currentGridInc
			Loop

			If currentUnits = supportedUnits.cm Then
				currentGridInc = backgroundGraphics.DpiY / 2.54!
			ElseIf currentUnits = supportedUnits.inch Then
				currentGridInc = backgroundGraphics.DpiY / 4.0!
			End If

			spacingBetween_Y_GridLines = currentGridInc

			Do While spacingBetween_Y_GridLines < (Me.Height + (y * m))
				backgroundGraphics.DrawLine(cvsGridPen, 0, spacingBetween_Y_GridLines - (y * m), Me.Width, spacingBetween_Y_GridLines - (y * m))
				spacingBetween_Y_GridLines = spacingBetween_Y_GridLines + currentGridInc
			Loop
			cvsGridPen.Dispose()
			cvsGridPen = Nothing
		End If

		Dim tmpMetaBitmap As Metafile = Me.getBackgroundMetaFile
		Dim bgcomponentwidth As Single
		Dim bgcomponentheight As Single
		If Not tmpMetaBitmap Is Nothing Then
			backgroundGraphics.PageUnit = GraphicsUnit.Pixel
			bgcomponentwidth = RulerConverter.PointsToUnits(componentWidth, supportedUnits.inch) * dpix
			bgcomponentheight = RulerConverter.PointsToUnits(componentHeight, supportedUnits.inch) * dpiy
			' The size is scaled as (w - 1) * zoom + 1, so the first and last pixels stay on the
			' edges. For example, 200 px at zoom 2 gives 399 px rather than 400.
			backgroundGraphics.DrawImage(tmpMetaBitmap, -x * m, -y * m, (bgcomponentwidth - 1) * Me.Zoom + 1, (bgcomponentheight - 1) * Me.Zoom + 1)
		ElseIf Me.layeredDDComponents.Count > 0 Then
			backgroundGraphics.DrawString("Click Screen to Refresh", New Font("Arial", 12.0!), New SolidBrush(Color.Black), 0, 0)
		End If

		backgroundGraphics.PageUnit = GraphicsUnit.Pixel
		' The design-surface watermark uses Mod 4 = 2, not the 1 used by drawSelfExtended. It is
		' shifted by the scroll offset so it stays put on the label.
		If (Me.currentLabelNumber Mod 4) = 2 Then
			Dim tmpfont1 As New Font("Arial", 24.0!, FontStyle.Bold)
			Dim DemoSize As SizeF = backgroundGraphics.MeasureString("DEMO", tmpfont1)
			backgroundGraphics.DrawString("DEMO", tmpfont1, Brushes.Black, CInt((Me.Width - DemoSize.Width) / 2 - (x * m)), CInt((Me.Height - DemoSize.Height) / 2) - (y * m))
		End If
	End Sub

	Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
		On Error GoTo errorHandler
		' Nothing is painted while painting is skipped, an error is being reported, or zooming is
		' in progress. The previous screen content stays.
		If Me.skipPaint Or Debugger.Erroring Then Exit Sub
		If Me.zooming Then Exit Sub

		pevent.Graphics.DrawImage(Me.mBackGroundBMP, 0, 0)
		' Handles are redrawn after the background so they sit on top of it.
		refreshSelectedHandles()

		Exit Sub
errorHandler:
		paintingBackground = False
		Debugger.errorOut("DDCanvas:OnPaintBackground" & Err.Erl, False, True, 0, Nothing)
	End Sub

	Private Sub DDCanvas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		On Error GoTo errorHandler
		loaded = True
		Exit Sub
errorHandler:
		Debugger.errorOut("DDCanvas:DDCanvas_Load", False, True, 0, Nothing)
	End Sub

	Private Sub containedComponent_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Dim x As Single, y As Single
		On Error GoTo errorHandler

		'Called if one of the subComponents moves the mouse

		'Add the current location of the mouse to the position of the contained component
		Dim tmpG As Graphics = getCanvasGraphicsGDI
		x = RulerConverter.UnitsToPoints(e.X / tmpG.DpiX, supportedUnits.inch)
		y = RulerConverter.UnitsToPoints(e.Y / tmpG.DpiY, supportedUnits.inch)

		' Pixels become points and are then divided by zoom, so listeners get the unzoomed label
		' position together with the sender's own left and top.
		RaiseEvent MouseMovingInCanvas(x / Me.Zoom, y / Me.Zoom, CType(sender, DDSubComponent).componentLeft, CType(sender, DDSubComponent).componentTop, True)
		Exit Sub
errorHandler:
		Debugger.errorOut("DDCanvas:containedComponent_MouseMove", False, True, 0, Nothing)
	End Sub

	Public Sub refreshSelectedHandles()
		Dim currentddComponent As DDComponent
		Dim canvasGraphics As Graphics = getCanvasGraphicsGDI

		' Any failure while redrawing handles is ignored, so a paint never stops here.
		Try
			For Each currentddComponent In selectedDDComponents()
				currentddComponent.refreshHandles(canvasGraphics, False)
			Next currentddComponent
		Catch
		End Try
	End Sub

	Public ReadOnly Property undoListCount() As Integer
		Get
			undoListCount = Me.undoList.Count
		End Get
	End Property
	Public ReadOnly Property redoListCount() As Integer
		Get
			redoListCount = Me.redoList.Count
		End Get
	End Property

End Class
