' Lets a maintainer add barcodes, images, MICR lines, text and shapes to the canvas, select items
' with a rubber band, stretch selected items, and copy or paste items as XML blueprints. Every add
' routine follows the same order: build the item, optionally unselect everything, wrap it in a
' DDComponent owned by this canvas, hook its MouseMove, raise NewComponentAdded, apply any
' blueprint, record the addition with stateChange, then select it and clear metaFileValid. Mouse
' down stores a start corner in zoom-free points, mouse move grows selectionRectangle and draws
' the band, and mouse up passes the band to selectRubberbandSelected. StretchComponents draws the
' items whose size or position is pending during a stretch, and endStretch commits them and resets
' the shared stretch state. Copy writes the blueprints of the selected items under one clipboard
' element, and paste loads that element back and shifts the new items by 10 points times
' pasteCount.
Imports System.Xml

Partial Public Class DDCanvas : Inherits DDSubComponent

    ''' <summary>
    ''' Creates a PDF417 barcode item. A non-Nothing blueprint replaces its default properties, so
    ''' this overload serves loading and pasting as well as a plain add. If any step fails, errorOut
    ''' reports the failure and the function returns Nothing.
    ''' </summary>
    Public Function addBarcode_PDF417(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_PDF417
        '-----------------------------------------------
        ' Adds a DDBarcode_PDF417 object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler

        Dim mDDBarcode As New DDBarcode_PDF417

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        ' The lines below read the item's ParentDDComponent, and they only do so after this
        ' wrapper has been built around the item and the canvas.
        Dim mDDComponent As New DDComponent(mDDBarcode, Me)
        ' Mouse moves over the item are also routed to the canvas handler, so the canvas can still
        ' track the pointer when the pointer is over a child item.
        AddHandler mDDBarcode.MouseMove, AddressOf containedComponent_MouseMove

        ' With both flags off, StretchComponents skips this item, because it only draws items that
        ' can stretch along at least one axis.
        mDDBarcode.ParentDDComponent.isHorizontallyStretchable = False
        mDDBarcode.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mDDBarcode)    'Tell designspace the new one is added so it can do connections

        ' With no blueprint, the item keeps the defaults from its constructor.
        If Not mblueprint Is Nothing Then : mDDBarcode.bluePrint = mblueprint : End If
        ' The addition is recorded only after the blueprint has been applied, so the recorded full
        ' blueprint holds the item's final properties.
        Me.stateChange(mDDBarcode.componentID, actionTypes.canvasAddDDComponent, mDDBarcode.fullBluePrint(False))

        mDDBarcode.ParentDDComponent.Selected = True
        ' Clearing metaFileValid marks the canvas's metafile as out of date now that the canvas
        ' holds a new item.
        Me.metaFileValid = False

        Return mDDBarcode

        Exit Function
errorHandler:
        errorOut("DDCanvas:addBarcode_PDF417", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' This is the entry point for a user-started add. It reports the action and then calls the
    ''' full overload with no blueprint, unselecting everything else first.
    ''' </summary>
    Public Function addBarcode_Maxicode() As DDBarcode_Maxicode

        On Error GoTo errorHandler
        RaiseEvent ActionOccured("Adding Maxicode Barcode")
        Return addBarcode_Maxicode(Nothing, True)
        Exit Function

errorHandler:
        errorOut("DDCanvas:addBarcode_Maxicode", False, True, 0, Nothing)

    End Function


    ''' <summary>
    ''' Follows the same steps as the PDF417 routine: the barcode has a fixed size, takes its
    ''' properties from the blueprint when one is given, and is selected once it has been recorded.
    ''' </summary>
    Public Function addBarcode_Maxicode(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_Maxicode
        On Error GoTo errorHandler
        Dim _DDBarcode As New DDBarcode_Maxicode()

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        Dim mDDComponent As New DDComponent(_DDBarcode, Me)

        AddHandler _DDBarcode.MouseMove, AddressOf containedComponent_MouseMove

        _DDBarcode.ParentDDComponent.isHorizontallyStretchable = False
        _DDBarcode.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(_DDBarcode)    'Tell designspace the new one is added so it can do connections

        If Not mblueprint Is Nothing Then : _DDBarcode.bluePrint = mblueprint : End If
        Me.stateChange(_DDBarcode.componentID, actionTypes.canvasAddDDComponent, _DDBarcode.fullBluePrint(False))

        _DDBarcode.ParentDDComponent.Selected = True
        Me.metaFileValid = False


        Return _DDBarcode

        Exit Function
errorHandler:
        errorOut("DDCanvas:addBarcode_Maxicode", False, True, 0, Nothing)

    End Function

    ''' <summary>
    ''' The parameterless form raises the action message and then delegates with no blueprint and
    ''' with unselect-first turned on.
    ''' </summary>
    Public Function addBarcode_DataMatrix() As DDBarcode_DataMatrix
        '-----------------------------------------------
        ' Adds a DDBarcode_DataMatix object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        RaiseEvent ActionOccured("Adding DataMatrix Barcode")
        Return addBarcode_DataMatrix(Nothing, True)
        Exit Function

errorHandler:
        errorOut("DDCanvas:addBarcode_DataMatrix", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Follows the same sequence as the other barcode routines. The two stretch flags are turned
    ''' off, so the resize handles cannot change the size of the DataMatrix item.
    ''' </summary>
    Public Function addBarcode_DataMatrix(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_DataMatrix
        '-----------------------------------------------
        ' Adds a DDBarcode_DataMatix object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        Dim _DDBarcode As New DDBarcode_DataMatrix()

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        Dim mDDComponent As New DDComponent(_DDBarcode, Me)

        AddHandler _DDBarcode.MouseMove, AddressOf containedComponent_MouseMove

        _DDBarcode.ParentDDComponent.isHorizontallyStretchable = False
        _DDBarcode.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(_DDBarcode)    'Tell designspace the new one is added so it can do connections

        If Not mblueprint Is Nothing Then : _DDBarcode.bluePrint = mblueprint : End If
        Me.stateChange(_DDBarcode.componentID, actionTypes.canvasAddDDComponent, _DDBarcode.fullBluePrint(False))

        _DDBarcode.ParentDDComponent.Selected = True
        Me.metaFileValid = False

        Return _DDBarcode

        Exit Function
errorHandler:
        errorOut("DDCanvas:addBarcode_DataMatrix", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' This is the user-started path for a GS1 DataBar item. It reports the action and then calls
    ''' the full overload with defaults.
    ''' </summary>
    Public Function aDDBarCode_Databar() As DDBarCode_Databar
        '-----------------------------------------------
        ' Adds a DDBarcode_Databar object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        RaiseEvent ActionOccured("Adding GS1 DataBar Barcode")
        Return aDDBarCode_Databar(Nothing, True)
        Exit Function

errorHandler:
        errorOut("DDCanvas:aDDBarCode_Databar", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Follows the same sequence as the other barcode routines. A non-Nothing blueprint overrides
    ''' the default properties before the item is recorded and selected.
    ''' </summary>
    Public Function aDDBarCode_Databar(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarCode_Databar
        '-----------------------------------------------
        ' Adds a DDBarcode_Databar object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        Dim _DDBarcode As New DDBarCode_Databar()

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        Dim mDDComponent As New DDComponent(_DDBarcode, Me)

        AddHandler _DDBarcode.MouseMove, AddressOf containedComponent_MouseMove

        _DDBarcode.ParentDDComponent.isHorizontallyStretchable = False
        _DDBarcode.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(_DDBarcode)    'Tell designspace the new one is added so it can do connections

        If Not mblueprint Is Nothing Then : _DDBarcode.bluePrint = mblueprint : End If
        Me.stateChange(_DDBarcode.componentID, actionTypes.canvasAddDDComponent, _DDBarcode.fullBluePrint(False))

        _DDBarcode.ParentDDComponent.Selected = True
        Me.metaFileValid = False

        Return _DDBarcode

        Exit Function
errorHandler:
        errorOut("DDCanvas:aDDBarCode_Databar", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Reports the action and then adds an image with default properties, which makes the full
    ''' overload ask for an image path.
    ''' </summary>
    Public Function addImage() As DDImage
        '-----------------------------------------------
        ' Adds a DDImage object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler

        RaiseEvent ActionOccured("Adding Image")
        Return addImage(Nothing, True)

        Exit Function

errorHandler:
        errorOut("DDCanvas:addImage", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Unlike the barcodes, an image can be stretched on both axes. When there is no blueprint, the
    ''' image path comes from frmDDImage.getImagePath and the item is scaled to the original size of
    ''' that image. An image that still has no path afterwards is discarded, and the function
    ''' returns Nothing.
    ''' </summary>
    Public Function addImage(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDImage
        '-----------------------------------------------
        ' Adds a DDImage object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        Dim mImage As New DDImage

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        Dim mDDComponent As New DDComponent(mImage, Me)
        AddHandler mImage.MouseMove, AddressOf containedComponent_MouseMove

        mImage.ParentDDComponent.isHorizontallyStretchable = True
        mImage.ParentDDComponent.isVerticallyStretchable = True

        RaiseEvent NewComponentAdded(mImage)    'Tell designspace the new one is added so it can do connections

        If Not mblueprint Is Nothing Then
            mImage.bluePrint = mblueprint
        Else
            ' The path is requested only when the new item has no image yet.
            If mImage.img(DDImage.propNames.PropImage) = "" Then
                mImage.img(DDImage.propNames.PropImage) = frmDDImage.getImagePath(mImage)
            End If
            ' Resets the item to its source dimensions once a path has been chosen.
            mImage.scaleOriginalDimensions()
        End If

        ' This check also runs after a blueprint has been applied. An item with an empty path is
        ' removed only when its image value type is standard. An item whose image is linked in any
        ' other way is kept even when its path is empty.
        If mImage.img(DDImage.propNames.PropImage) = "" And mImage.LinkedDataValues(DDImage.propNames.PropImage).valueType = linkedValueTypes.standard Then
            ' The item is removed and disposed before stateChange runs, so a discarded image
            ' leaves no record of being added and is never selected.
            mImage.deleteMe()
            mImage.Dispose()
            mImage = Nothing
            Return Nothing
        End If

        ' The addition is recorded only for an image that passed the empty-path check.
        Me.stateChange(mImage.componentID, actionTypes.canvasAddDDComponent, mImage.fullBluePrint(False))
        mImage.ParentDDComponent.Selected = True
        Me.metaFileValid = False

        Return mImage

        Exit Function
errorHandler:
        errorOut("DDCanvas:addImage", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Reports the action and then adds a MICR line with default properties.
    ''' </summary>
    Public Function addMICR() As DDMicr
        '-----------------------------------------------
        ' Adds a DDMicr Line object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler

        RaiseEvent ActionOccured("Adding Micr")
        Return addMICR(Nothing, True)
        Exit Function

errorHandler:
        errorOut("DDCanvas:addMICR", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Builds a MICR line item. This routine does not set the stretch flags, so the item keeps
    ''' whatever the DDComponent wrapper or DDMicr sets. When the item ends up marked deleted after
    ''' construction and blueprint loading, the routine returns Nothing without recording or
    ''' selecting it.
    ''' </summary>
    Public Function addMICR(ByVal blueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDMicr
        '-----------------------------------------------
        ' Adds a DDMicr Line object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler

        Dim mMicr As New DDMicr

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        Dim mDDComponent As New DDComponent(mMicr, Me)

        AddHandler mMicr.MouseMove, AddressOf containedComponent_MouseMove

        RaiseEvent NewComponentAdded(mMicr)    'Tell designspace the new one is added so it can do connections

        If Not blueprint Is Nothing Then : mMicr.bluePrint = blueprint : End If

        ' The deleted flag is checked after the blueprint has been applied, so a blueprint that
        ' leaves the item deleted also causes Nothing to be returned.
        If Not mMicr.deleted Then
            Me.stateChange(mMicr.componentID, actionTypes.canvasAddDDComponent, mMicr.fullBluePrint(False))
            Me.metaFileValid = False
            mMicr.ParentDDComponent.Selected = True
            Return mMicr
        Else

            Return Nothing
        End If
        Exit Function

errorHandler:
        errorOut("DDCanvas:addMICR", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Reports the action and then adds a text item with default properties.
    ''' </summary>
    Public Function addText() As DDText
        '-----------------------------------------------
        ' Adds a DDText line object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        RaiseEvent ActionOccured("Adding Text")
        Return addText(Nothing, True)

        Exit Function

errorHandler:
        errorOut("DDCanvas:addText", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Builds a text item. This routine does not set the stretch flags, so the item keeps whatever
    ''' defaults DDText and its wrapper provide.
    ''' </summary>
    Public Function addText(ByVal blueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDText
        '-----------------------------------------------
        ' Adds a CText Component object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler

        Dim mCText As New DDText

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        Dim mDDComponent As New DDComponent(mCText, Me)
        AddHandler mCText.MouseMove, AddressOf containedComponent_MouseMove

        RaiseEvent NewComponentAdded(mCText)    'Tell designspace the new one is added so it can do connections

        If Not blueprint Is Nothing Then : mCText.bluePrint = blueprint : End If

        Me.stateChange(mCText.componentID, actionTypes.canvasAddDDComponent, mCText.fullBluePrint(False))
        mCText.ParentDDComponent.Selected = True
        metaFileValid = False

        Return mCText

        Exit Function
errorHandler:
        errorOut("DDCanvas:addText", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Always adds a rectangle. The unselect-first choice is passed on to the full overload, and no
    ''' blueprint is given.
    ''' </summary>
    Public Function addShape(Optional ByVal UnSelectAllFirst As Boolean = True) As DDShape
        '-----------------------------------------------
        ' Adds a CShape Component object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        RaiseEvent ActionOccured("Adding Rectangle")
        Return addShape(Nothing, DDShapes.Rectangle, UnSelectAllFirst)
        Exit Function

errorHandler:
        errorOut("DDCanvas:addShape", False, True, 0, Nothing)

    End Function
    ''' <summary>
    ''' Builds a shape of the given type, which can be stretched on both axes. After recording and
    ''' selecting the shape, it also validates settings, rebuilds the background and resumes layout,
    ''' which the other add routines do not do.
    ''' </summary>
    Public Function addShape(ByRef blueprint As XmlNode, ByVal shapeType As DDShapes, Optional ByVal UnSelectAllFirst As Boolean = True) As DDShape
        '-----------------------------------------------
        ' Adds a DDShape Component object to the DDCanvas
        '-----------------------------------------------
        On Error GoTo errorHandler
        Dim mCShape As DDShape
        Dim mDDComponent As DDComponent

        Dim startTime As DateTime = Now
        ' Did we send a blueprint in our call?  If not, report which shape we are adding.
        If blueprint Is Nothing Then
            ' Only the ellipse gets its own message; every other shape type is reported as a
            ' rectangle.
            If shapeType = DDShapes.Ellipse Then
                RaiseEvent ActionOccured("Adding Ellipse")
            Else
                RaiseEvent ActionOccured("Adding Rectangle")
            End If
        End If

        mCShape = New DDShape(shapeType)

        If UnSelectAllFirst Then : Me.unSelectAll() : End If

        mDDComponent = New DDComponent(mCShape, Me)
        AddHandler mCShape.MouseMove, AddressOf containedComponent_MouseMove

        mCShape.ParentDDComponent.isHorizontallyStretchable = True
        mCShape.ParentDDComponent.isVerticallyStretchable = True

        ' ----------------------------------------------
        ' Notify designspace that we added something
        ' so it can do its connections
        RaiseEvent NewComponentAdded(mCShape)
        ' ----------------------------------------------

        If Not blueprint Is Nothing Then : mCShape.bluePrint = blueprint : End If

        ' The addition is recorded after any blueprint has been applied, as in the other add
        ' routines.
        Me.stateChange(mCShape.componentID, actionTypes.canvasAddDDComponent, mCShape.fullBluePrint(False))
        mCShape.ParentDDComponent.Selected = True
        metaFileValid = False

        ' Validates the canvas settings and redraws the background so the new shape appears
        ' straight away.
        validateSettings(True)
        updateBackground(True, False)
        Me.ResumeLayout(True)
        Return mCShape

        Exit Function
errorHandler:
        errorOut("DDCanvas:addShape", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Selects every item whose box overlaps the rubber band and unselects every item that was
    ''' selected but lies outside it. Items that fail either axis test are added to
    ''' unselectedDDComponents when the caller supplies it. All comparisons are strict, so a box
    ''' that only touches an edge does not overlap. For example, a band with top 10 and height 20
    ''' has a bottom of 30, and an item whose top is 30 fails all three vertical tests.
    ''' mIsLineSelected ends up true only if the band selected a DDLine.
    ''' </summary>
    Public Sub selectRubberbandSelected(Optional ByRef unselectedDDComponents As Collection = Nothing)
        On Error GoTo errorHandler
        Dim mDDComponent As DDComponent
        Dim mDDComponentTop As Single
        Dim mDDComponentBottom As Single
        Dim mDDComponentLeft As Single
        Dim mDDComponentRight As Single

        ' selectionRectangle holds zoom-free view points, so the scroll offsets are added to move
        ' it into the same design coordinates that the item boxes use.
        Dim rect As New RectangleF(Me.selectionRectangle.X + Me.DesignSpaceParent.ScrollX_Offset_pts, Me.selectionRectangle.Y + Me.DesignSpaceParent.ScrollY_Offset_pts, Me.selectionRectangle.Width, Me.selectionRectangle.Height)
        Me.mIsLineSelected = False
        Dim mSelectedDDComponentsEnumerator As IEnumerator = Me.containedDDComponents().GetEnumerator
        While mSelectedDDComponentsEnumerator.MoveNext
            mDDComponent = mSelectedDDComponentsEnumerator.Current

            ' The canvas's own wrapper can appear in the collection, but the rubber band never
            ' selects or unselects it.
            If mDDComponent.DdSubComponent1 IsNot Me Then
                ' Test the vertical placement of our test versus our control
                mDDComponentTop = mDDComponent.DdSubComponent1.componentTop
                mDDComponentBottom = mDDComponentTop + mDDComponent.DdSubComponent1.componentHeight

                ' The empty branches let control fall through to the horizontal test. Only the
                ' ElseIf branches below leave early for this item.
                If rect.Bottom > mDDComponentTop And rect.Top < mDDComponentBottom Then
                    ' Our Test and Control overlap and will be evaluated for horizontal overlap.
                ElseIf rect.Bottom > mDDComponentBottom And rect.Top < mDDComponentTop Then
                    ' The test is taller and does surround the control, lets check and see if
                    ' we can get a horizontal overlap to highlight this object.
                ElseIf rect.Bottom < mDDComponentBottom And rect.Top > mDDComponentTop Then
                    ' The test is shorter, but is overlapping the control vertically by being within.
                ElseIf mDDComponent.Selected Then
                    ' -----------------------------------------------------------
                    ' UnSelect this object since it does not intersect the rubberband
                    ' -----------------------------------------------------------
                    mDDComponent.Selected = False
                    ' The caller can pass a collection to learn which items lost their selection.
                    If Not unselectedDDComponents Is Nothing Then : unselectedDDComponents.Add(mDDComponent) : End If
                    GoTo nextComponent
                Else
                    ' -----------------------------------------------------------
                    ' Do nothing since we have never been intersected and are out of bounds
                    ' -----------------------------------------------------------
                    GoTo nextComponent
                End If

                ' If we fell down here then our vertical placement is blessed!
                ' Now test the horizontal placement of our test versus our control
                mDDComponentLeft = mDDComponent.DdSubComponent1.componentLeft
                mDDComponentRight = mDDComponentLeft + mDDComponent.DdSubComponent1.componentWidth

                ' This test has the same shape as the vertical test, using left and right instead
                ' of top and bottom.
                If rect.Right > mDDComponentLeft And rect.Left < mDDComponentRight Then
                    ' Our Test and Control overlap and will be highlighted.
                ElseIf rect.Right > mDDComponentRight And rect.Left < mDDComponentLeft Then
                    ' The test is wider and does surround the control, highlight! OK
                ElseIf rect.Right < mDDComponentRight And rect.Left > mDDComponentLeft Then
                    ' The test is narrower, but is overlapping the control horizontally by being within.
                ElseIf mDDComponent.Selected Then
                    ' -----------------------------------------------------------
                    ' UnSelect this object since it does not intersect the rubberband
                    ' -----------------------------------------------------------
                    mDDComponent.Selected = False
                    If Not unselectedDDComponents Is Nothing Then : unselectedDDComponents.Add(mDDComponent) : End If
                    GoTo nextComponent
                Else
                    ' -----------------------------------------------------------
                    ' Do nothing since we have never been intersected and are out of bounds
                    ' -----------------------------------------------------------
                    GoTo nextComponent
                End If
                ' Reaching this line means the item overlapped the band on both axes.
                If Not mDDComponent.Selected Then : mDDComponent.Selected = True : End If
                If TypeOf mDDComponent.DdSubComponent1 Is DDLine Then : Me.mIsLineSelected = True : End If
            End If
nextComponent:
        End While

        ' The enumerator is disposed if it supports disposal, on the normal exit path only.
        If TypeOf mSelectedDDComponentsEnumerator Is IDisposable Then
            TryCast(mSelectedDDComponentsEnumerator, IDisposable).Dispose()
        End If

        Exit Sub
errorHandler:
        errorOut("DDCanvas:selectRubberbandSelected", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Ends a press on the canvas. Only a left release finishes the rubber band and hands the drop
    ''' to the host; any other button returns before the drop.
    ''' </summary>
    Private Sub DDCanvas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        On Error GoTo errorHandler

        ' Resets the press point to an empty point, so no press is remembered after the release.
        mouseDownOnCanvasAtPoint = New PointF
        If Not e.Button = System.Windows.Forms.MouseButtons.Left Then : Exit Sub : End If

        Dim g As Graphics = Me.getCanvasGraphicsGDI
        ' The conversion runs pixels to inches (dividing by DPI), inches to points, and then
        ' divides by Zoom. For example, 96 pixels at 96 DPI is one inch, and at Zoom 2 that inch
        ' is halved into label points.
        Dim ptX As Single = RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch) / Me.Zoom
        Dim ptY As Single = RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch) / Me.Zoom

        If Me.bDrawingFocusRectange Then

            Me.drawSelectionRectangle = False
            ' selectRubberbandSelected runs only after the flag that controls band drawing is
            ' cleared. endFastRedrawBackground then repaints the background without the band.
            Me.selectRubberbandSelected()
            endFastRedrawBackground()
            Me.validateSettings(True, True)

        End If
        ' Every left release reaches the host's drop, whether or not a band was drawn.
        ParentDDComponent.drop(Me, e)

        Return

errorHandler:
        errorOut("DDCanvas:DDCanvas_MouseUp", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The canvas fills its host, so every press on the label lands here: the host's grab selects
    ''' the item or handle under the mouse and picks the context menu. A left press on empty
    ''' canvas also starts the rubber band, in points without zoom or scroll.
    ''' </summary>
    Private Sub DDCanvas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error GoTo errorHandler
        ' The location is kept in raw pixels, unlike the point values below.
        lastMouseDownLocation = e.Location
        ' Taking the focus here lets the key handlers below receive shortcuts and arrow keys.
        Me.Focus()
        Dim g As Graphics = Me.getCanvasGraphicsGDI
        mouseDownOnCanvasAtPoint = New PointF(RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch) / Me.Zoom, RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch) / Me.Zoom)
        ParentDDComponent.grab(Me, e)
        ' A band starts only for a left press where getComponentOverLocation finds no item.
        bDrawingFocusRectange = e.Button = System.Windows.Forms.MouseButtons.Left AndAlso getComponentOverLocation(e.X, e.Y).ClickControl Is Nothing
        If bDrawingFocusRectange Then
            drawSelectionRectangle = True
            ' The start corner is stored twice. The point copy builds selectionRectangle for hit
            ' testing, and the pixel copy draws the band on screen.
            startCornerX = mouseDownOnCanvasAtPoint.X
            startCornerY = mouseDownOnCanvasAtPoint.Y
            startCornerXPixels = e.X
            startCornerYPixels = e.Y
            ' The rectangle has zero size until the first move with the button held.
            selectionRectangle = New RectangleF(startCornerX, startCornerY, 0, 0)
        End If
        Exit Sub
errorHandler:
        errorOut("DDCanvas:DDCanvas_MouseDown", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Keeps the item under the mouse for the double-click, reports the position in label points,
    ''' and with the left button held grows the rubber band or passes the move to the host's drag.
    ''' </summary>
    Private Sub DDCanvas_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        On Error GoTo errorHandler
        ' Stored on every move, whatever the button state, so the double-click can act on the item
        ' under the mouse.
        lastMouseOverVirtualControl = getComponentOverLocation(e.X, e.Y)
        Dim g As Graphics = Me.getCanvasGraphicsGDI
        Dim ptX As Single = RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch) / Me.Zoom
        Dim ptY As Single = RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch) / Me.Zoom
        With lastMouseOverVirtualControl
            If .ClickControl Is Nothing Then
                ' The position is reported in design coordinates by adding the scroll offsets. The
                ' item origin is reported as 0,0 when no item is under the mouse.
                RaiseEvent MouseMovingInCanvas(ptX + DesignSpaceParent.ScrollX_Offset_pts, ptY + DesignSpaceParent.ScrollY_Offset_pts, 0, 0, False)
            Else
                RaiseEvent MouseMovingInCanvas(ptX + DesignSpaceParent.ScrollX_Offset_pts, ptY + DesignSpaceParent.ScrollY_Offset_pts, .ClickControl.DdSubComponent1.componentLeft, .ClickControl.DdSubComponent1.componentTop, False)
            End If
        End With
        ' Without the left button held, a move only updates the position report above.
        If Not e.Button = System.Windows.Forms.MouseButtons.Left Then Exit Sub

        If bDrawingFocusRectange Then
            ' Taking the minimum corner and absolute sizes keeps the width and height positive
            ' when dragging up or left. For example, a start of (50,40) and a current point of
            ' (30,60) give X 30, Y 40, width 20 and height 20.
            selectionRectangle = New RectangleF(Math.Min(startCornerX, ptX), Math.Min(startCornerY, ptY), Math.Abs(ptX - startCornerX), Math.Abs(ptY - startCornerY))
            Dim og As Graphics = getCanvasOffscreenGraphicsGDI
            ' mBackGroundBMP is drawn into the offscreen graphics before each new band, so the
            ' band from the previous move is not left behind.
            og.DrawImage(mBackGroundBMP, 0, 0)
            ' The band is drawn in pixel coordinates, using the pixel start corner stored on mouse
            ' down.
            ControlPaint.DrawFocusRectangle(og, New Rectangle(Math.Min(startCornerXPixels, e.X), Math.Min(startCornerYPixels, e.Y), Math.Abs(e.X - startCornerXPixels), Math.Abs(e.Y - startCornerYPixels)))
            g.DrawImage(mDoubleBackGroundBMP, 0, 0)
            ReleaseCanvasGraphics()
        Else
            ' A left drag that started on an item goes to the host's drag instead of drawing a
            ' band.
            ParentDDComponent.drag(Me, e)
        End If
        Exit Sub
errorHandler:
        errorOut("DDCanvas:DDCanvas_MouseMove", False, True, 0, Nothing)
    End Sub

    ' The shortcuts and nudges live on the host; the canvas, not its host, has the focus (taken on
    ' MouseDown).
    Private Sub DDCanvas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ParentDDComponent.multiSelectTest(sender, e)
    End Sub

    ' The arrow keys nudge the selection instead of moving the focus to the next control.
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        ' Modifier bits are masked off, so an arrow key pressed with Shift or Ctrl also counts as
        ' an input key.
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    ''' <summary>
    ''' Key releases go to the host's keyboardControl, just as key presses go to multiSelectTest.
    ''' </summary>
    Private Sub DDCanvas_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ParentDDComponent.keyboardControl(sender, e)
    End Sub

    ''' <summary>
    ''' updateBackground runs while paintingBackground is false in both routines. The begin routine
    ''' refreshes the background before setting the flag, and the end routine clears the flag before
    ''' refreshing.
    ''' </summary>
    Public Sub beginFastRedrawBackground()

        Me.updateBackground(True, False)
        Me.paintingBackground = True

    End Sub

    Public Sub endFastRedrawBackground()
        Me.paintingBackground = False
        Me.updateBackground(True, False)
    End Sub

    ''' <summary>
    ''' Draws the selected items during a stretch. The first pass captures each item's original size
    ''' and location once per stretch and derives the deltas, which are the original value minus the
    ''' pending value. The second pass saves the state once and then draws each stretchable item.
    ''' The deltas are single variables, so every item is drawn with the values left by the last
    ''' item the first pass processed. For example, an original width of 100 and a pending width of
    ''' 80 give a widthDelta of 20.
    ''' </summary>
    Public Sub StretchComponents(Optional ByVal resizeImagesToo As Boolean = False, Optional ByVal grfx As Graphics = Nothing)
        Try
            Dim grfxWorking As Graphics = Nothing
            Dim g As Graphics = Nothing
            Dim deltaX As Single
            Dim deltaY As Single
            Dim grfxGDIBuffer As Graphics = Nothing
            Dim widthDelta As Single
            Dim heightDelta As Single
            Dim processThis As Boolean
            Dim minDeltaSizeReached As Boolean

            Dim selectedDDComponent As DDComponent
            For Each selectedDDComponent In Me.selectedDDComponents

                ' The originals are captured only while they are Nothing. endStretch clears them,
                ' so the next stretch captures them again.
                If selectedDDComponent.StretchComponentOriginalSize Is Nothing Then
                    selectedDDComponent.StretchComponentOriginalSize = selectedDDComponent.DdSubComponent1.componentSize
                    selectedDDComponent.StretchComponentOriginalLocation = selectedDDComponent.DdSubComponent1.componentLocation(False)
                End If

                If selectedDDComponent.isDraggable Then
                    With selectedDDComponent.DdSubComponent1
                        ' Deltas are computed only for items in stretch mode that have a pending
                        ' size.
                        If (Not .sizeToUpdateOnNextDrawing Is Nothing) And selectedDDComponent.stretchMode Then
                            processThis = True
                            minDeltaSizeReached = True
                            If .sizeToUpdateOnNextDrawing.width > 0 Then
                                widthDelta = selectedDDComponent.StretchComponentOriginalSize.width - .sizeToUpdateOnNextDrawing.width
                            ' A pending width that is not positive and is below minWidth is
                            ' clamped to minWidth. For example, a pending width of -5 with a
                            ' minWidth of 1 becomes 1, giving a widthDelta of 99 from an original
                            ' width of 100.
                            ElseIf .sizeToUpdateOnNextDrawing.width < .minWidth Then
                                .sizeToUpdateOnNextDrawing.width = .minWidth
                                If TypeOf selectedDDComponent.DdSubComponent1 Is DDLine Then : minDeltaSizeReached = False : End If
                                widthDelta = selectedDDComponent.StretchComponentOriginalSize.width - .sizeToUpdateOnNextDrawing.width
                            Else
                                widthDelta = 0
                            End If
                            If .sizeToUpdateOnNextDrawing.height > 0 Then
                                heightDelta = selectedDDComponent.StretchComponentOriginalSize.height - .sizeToUpdateOnNextDrawing.height
                            ElseIf .sizeToUpdateOnNextDrawing.height < .minHeight Then
                                .sizeToUpdateOnNextDrawing.height = .minHeight
                                If TypeOf selectedDDComponent.DdSubComponent1 Is DDLine Then : minDeltaSizeReached = False : End If
                                heightDelta = selectedDDComponent.StretchComponentOriginalSize.height - .sizeToUpdateOnNextDrawing.height
                            Else
                                heightDelta = 0
                            End If
                            ' With no pending location, the item is not moved, only resized.
                            If (.locationToUpdateOnNextDrawing Is Nothing) Then
                                deltaX = 0
                                deltaY = 0
                            Else
                                deltaX = selectedDDComponent.StretchComponentOriginalLocation.x - .locationToUpdateOnNextDrawing.x
                                deltaY = selectedDDComponent.StretchComponentOriginalLocation.y - .locationToUpdateOnNextDrawing.y
                            End If
                        End If
                    End With
                End If
            Next
            ' The Collection is 1-based, so this loop walks backwards from Count to 1.
            For g_Index As Integer = Me.selectedDDComponents.Count To 1 Step -1
                Dim mDDComponent As DDComponent = Me.selectedDDComponents()(g_Index)

                If mDDComponent.isDraggable And (mDDComponent.isVerticallyStretchable Or mDDComponent.isHorizontallyStretchable) Then
                    ' The state is saved only once per stretch. Later calls in the same stretch
                    ' skip this until endStretch clears haveSavedInitialState.
                    If Not Me.haveSavedInitialState Then
                        Dim mSelectedDDComponents As New Collection

                        Dim _selectedDDComponent As DDComponent

                        For Each _selectedDDComponent In Me.selectedDDComponents
                            ' The canvas itself is left out of the saved state.
                            If Not TypeOf _selectedDDComponent.DdSubComponent1 Is DDCanvas Then
                                mSelectedDDComponents.Add(_selectedDDComponent.DdSubComponent1)
                            End If
                        Next
                        If mSelectedDDComponents.Count > 0 Then : Me.saveComponentsState(mSelectedDDComponents, actionTypes.canvasChangeDDComponentState) : End If
                        ' Removing item 1 Count times empties the temporary collection.
                        For iIndex As Integer = 1 To mSelectedDDComponents.Count
                            mSelectedDDComponents.Remove(1)
                        Next

                        mSelectedDDComponents = Nothing
                        Me.haveSavedInitialState = True

                        g = Me.getCanvasGraphics

                        ' A Graphics passed by the caller takes priority. Otherwise GDI rendering
                        ' draws into the offscreen buffer and any other method draws straight onto
                        ' the canvas graphics.
                        If grfx Is Nothing Then
                            If Me.RenderingMethod = RenderingTypes.GDI Then
                                grfxGDIBuffer = Me.getCanvasOffscreenGraphicsGDI
                                grfxWorking = grfxGDIBuffer
                            Else
                                grfxWorking = g
                            End If
                        Else
                            grfxWorking = grfx
                        End If
                    Else

                        ' Later items reuse the surface chosen for the first item.
                        If grfxWorking Is Nothing Then
                            g = Me.getCanvasGraphics

                            If grfx Is Nothing Then
                                If Me.RenderingMethod = RenderingTypes.GDI Then
                                    grfxGDIBuffer = Me.getCanvasOffscreenGraphicsGDI

                                    grfxWorking = grfxGDIBuffer
                                Else
                                    grfxWorking = g
                                End If
                            Else
                                grfxWorking = grfx
                            End If
                        End If
                    End If
                    With mDDComponent.DdSubComponent1
                        ' An item that stretches along only one axis gets zero for the other
                        ' axis's delta.
                        If mDDComponent.isVerticallyStretchable And Not mDDComponent.isHorizontallyStretchable Then
                            .drawStretched(grfxWorking, processThis, 0, heightDelta, deltaX, deltaY, grfxWorking.DpiX, grfxWorking.DpiY)
                        ElseIf Not mDDComponent.isVerticallyStretchable And mDDComponent.isHorizontallyStretchable Then
                            .drawStretched(grfxWorking, processThis, widthDelta, 0, deltaX, deltaY, grfxWorking.DpiX, grfxWorking.DpiY)
                        Else
                            .drawStretched(grfxWorking, processThis, widthDelta, heightDelta, deltaX, deltaY, grfxWorking.DpiX, grfxWorking.DpiY)
                        End If

                        mDDComponent.refreshHandles(grfxWorking, False)
                        'update image

                        If resizeImagesToo Then
                            mDDComponent.DdSubComponent1.componentLocationAndSize(False) = New DDSubComponent.LocationAndSize(New exactPoint(.locationToUpdateOnNextDrawing.x + Me.DesignSpaceParent.ScrollX_Offset_pts, .locationToUpdateOnNextDrawing.y + Me.DesignSpaceParent.ScrollY_Offset_pts), New exactSize(.sizeToUpdateOnNextDrawing.width, .sizeToUpdateOnNextDrawing.height))

                            .locationToUpdateOnNextDrawing = Nothing
                            .sizeToUpdateOnNextDrawing = Nothing

                        End If
                    End With
                End If
            Next

            ' The GDI path copies the double buffer to the screen once, after every item has been
            ' drawn.
            If Not grfxGDIBuffer Is Nothing Then
                g.DrawImage(Me.mDoubleBackGroundBMP, 0, 0)
            End If
            Me.ReleaseCanvasGraphics()

        Catch ex As Exception
            Dim innerMessage As String = ""
            If ex.InnerException IsNot Nothing Then : innerMessage = ex.InnerException.Message : End If
            ' The reported text combines the routine name, the exception message and any inner
            ' message in parentheses.
            errorOut("DDCanvas:StretchSelected" & ex.Message & "(" & innerMessage & ")", False, True, 0, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Finishes a stretch. A final StretchComponents(True) call commits the pending bounds, and
    ''' then the per-item stretch values and the canvas flag are cleared so the next stretch starts
    ''' over. The wait cursor stays up for the whole commit.
    ''' </summary>
    Public Sub endStretch()
        Me.Cursor = Cursors.WaitCursor
        Me.StretchComponents(True)
        endFastRedrawBackground()

        Me.draggingItems = False
        ' Painting is skipped while the draw overrides of each item are cleared.
        Me.skipPaint = True

        Dim _selectedDDComponent As DDComponent
        For Each _selectedDDComponent In Me.selectedDDComponents
            _selectedDDComponent.StretchComponentOriginalLocation = Nothing
            _selectedDDComponent.StretchComponentOriginalSize = Nothing
            _selectedDDComponent.DdSubComponent1.locationToDraw = Nothing
            _selectedDDComponent.DdSubComponent1.sizeToDraw = Nothing
            'Make sure any stretched lines preserve their heading when resizing
            If _selectedDDComponent.isLine Then : _selectedDDComponent.DdSubComponent1.fixStartAndEndPoints() : End If
        Next
        Me.skipPaint = False
        endFastRedrawBackground()
        ' Clearing this flag makes the next stretch save the state again before it draws.
        Me.haveSavedInitialState = False
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub RefreshAll()
        Me.validateSettings()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Selects every entry in containedDDComponents with no filter, unlike the rubber band, which
    ''' skips the canvas's own wrapper.
    ''' </summary>
    Public Sub selectAll()
        On Error GoTo errorHandler

        Dim mDDComponent As DDComponent
        Dim mDDComponentsEnumerator As IEnumerator = Me.containedDDComponents().GetEnumerator()

        While mDDComponentsEnumerator.MoveNext
            mDDComponent = CType(mDDComponentsEnumerator.Current, DDComponent)

            mDDComponent.Selected = True
        End While

        If TypeOf mDDComponentsEnumerator Is IDisposable Then
            TryCast(mDDComponentsEnumerator, IDisposable).Dispose()
        End If
        Exit Sub

errorHandler:
        errorOut("DDCanvas:selectAll", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the layered collection itself only when it has entries and the canvas has a parent
    ''' component. In every other case it returns a new empty collection, so callers can always
    ''' enumerate the result. Because Collection is a reference type, changes made through the
    ''' returned layered collection affect the canvas.
    ''' </summary>
    Public Function containedDDComponents() As Collection
        On Error GoTo errorHandler
        'backwards compatible for older designs that lack multiple layering
        If Me.layeredDDComponents Is Nothing Then
            containedDDComponents = New Collection
        ElseIf Me.layeredDDComponents.Count > 0 And Not Me.ParentDDComponent Is Nothing Then
            containedDDComponents = Me.layeredDDComponents
        Else
            containedDDComponents = New Collection
        End If

        Exit Function

errorHandler:
        errorOut("DDCanvas:containedDDComponents", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Looks up a component by componentID, not by position. If no contained item matches, the
    ''' canvas's own wrapper is returned when the canvas's ID matches, and Nothing is returned
    ''' otherwise.
    ''' </summary>
    Public Function Item(ByVal iIndex As Integer) As DDComponent
        On Error GoTo errorHandler
        Dim mComponent As DDComponent

        Dim mDDComponentsEnumerator As IEnumerator = Me.containedDDComponents().GetEnumerator

        While mDDComponentsEnumerator.MoveNext
            mComponent = mDDComponentsEnumerator.Current
            If mComponent.DdSubComponent1.componentID = iIndex Then

                Return mComponent

            End If
        End While

        If TypeOf mDDComponentsEnumerator Is IDisposable Then
            TryCast(mDDComponentsEnumerator, IDisposable).Dispose()
        End If

        If Me.componentID = iIndex Then
            Return Me.ParentDDComponent
        End If

        Return Nothing
errorHandler:
        errorOut("DDCanvas:Item", False, True, 0, Nothing)
    End Function

    Public ReadOnly Property isClipboardFull() As Boolean
        Get
            Return mIsClipboardFull
        End Get
    End Property

    ''' <summary>
    ''' Serialises the selected items into a clipboard element and stores it in xmlClipboard. With
    ''' no selection, it returns Nothing and leaves the clipboard as it was, after resetting
    ''' pasteCount. Resetting pasteCount makes the first paste after a copy shift the items by 10.
    ''' </summary>
    Public Function copy() As XmlNode
        On Error GoTo errorHandler

        Me.pasteCount = 0

        If Me.selectedDDComponents.Count = 0 Then : Return Nothing : End If

        Dim newNodes As XmlNode
        Dim mDDComponent As DDComponent
        Dim mDoc As New XmlDocument
        mDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
        ' The clipboard root is a Body element in the envelope namespace, and one mNodeName
        ' element holding all the blueprints sits under it.
        xmlClipboard = mDoc.CreateElement("SOAP-ENV", "Body", "http://schemas.xmlsoap.org/soap/envelope/")

        Dim mNode As XmlNode = mDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

        Dim mSelectedDDComponentsEnumerator As IEnumerator = Me.selectedDDComponents.GetEnumerator
        While mSelectedDDComponentsEnumerator.MoveNext
            mDDComponent = mSelectedDDComponentsEnumerator.Current

            ' Each item writes its blueprint into the same mNode, and the return value of the call
            ' is not used.
            newNodes = mDDComponent.DdSubComponent1.bluePrint(mNode, True, "")
        End While
        If TypeOf mSelectedDDComponentsEnumerator Is IDisposable Then
            TryCast(mSelectedDDComponentsEnumerator, IDisposable).Dispose()
        End If

        xmlClipboard.AppendChild(mNode)

        ' Sets the flag that isClipboardFull reports.
        Me.mIsClipboardFull = True

        Return xmlClipboard

        Exit Function

errorHandler:
        errorOut("DDCanvas:copy", False, True, 0, Nothing)

    End Function

    ''' <summary>
    ''' Pastes a single template item by wrapping its blueprint in the same element layout that copy
    ''' builds. xmlClipboard and isClipboardFull are not changed, but pasteCount still rises through
    ''' paste.
    ''' </summary>
    Public Sub pasteSubComponent(ByVal template As DDSubComponent)
        Dim mDoc As New XmlDocument
        mDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
        Dim templateClipboard As XmlNode = mDoc.CreateElement("SOAP-ENV", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
        Dim mNode As XmlNode = mDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

        Dim newNodes As XmlNode = template.bluePrint(mNode, True, "")
        templateClipboard.AppendChild(mNode)
        Me.paste(templateClipboard)
        Me.metaFileValid = False
    End Sub

    ''' <summary>
    ''' Loads the given clipboard element, or the stored one when none is given, and shifts each
    ''' pasted item by pasteCount times 10. pasteCount rises before the shift, so after a copy the
    ''' first paste moves items by 10 and the second by 20. SuspendBackgroundUpdates is cleared on
    ''' every exit path, including errors.
    ''' </summary>
    Public Sub paste(Optional ByVal mXmlClipboard As XmlNode = Nothing)
        On Error GoTo errorHandler

        Me.pasteCount += 1
        Me.SuspendBackgroundUpdates = True

        ' With nothing to paste, the routine lifts the suspension and leaves without changing the
        ' selection.
        If xmlClipboard Is Nothing And mXmlClipboard Is Nothing Then
            Me.SuspendBackgroundUpdates = False
            Exit Sub
        End If

        ' Everything is unselected first because the loop below treats the items that are selected
        ' after loading as the pasted items.
        Me.unSelectAll()

        If mXmlClipboard Is Nothing Then
            ' ChildNodes(0) is the mNodeName element that copy placed under the clipboard root.
            Me.bluePrint = xmlClipboard.ChildNodes(0)
        Else
            Me.bluePrint = mXmlClipboard.ChildNodes(0)
        End If

        Dim mDDComponent As DDComponent = Nothing
        Dim mSelectedDDComponentsEnumerator As IEnumerator = Me.selectedDDComponents.GetEnumerator
        While mSelectedDDComponentsEnumerator.MoveNext
            mDDComponent = mSelectedDDComponentsEnumerator.Current
            mDDComponent.DdSubComponent1.componentLocation(False) = New exactPoint(mDDComponent.DdSubComponent1.componentLeft + Me.pasteCount * 10, mDDComponent.DdSubComponent1.componentTop + Me.pasteCount * 10)
            ' Each pasted item is moved in front of the existing items.
            mDDComponent.orderingMoveFront()
        End While
        If TypeOf mSelectedDDComponentsEnumerator Is IDisposable Then
            TryCast(mSelectedDDComponentsEnumerator, IDisposable).Dispose()
        End If

        ' Only the last pasted item has metaFileValid cleared here.
        If mDDComponent IsNot Nothing Then
            mDDComponent.DdSubComponent1.metaFileValid = False
        End If

        Me.SuspendBackgroundUpdates = False

        Exit Sub
errorHandler:
        Me.SuspendBackgroundUpdates = False
        errorOut("DDCanvas:paste", False, True, 0, Nothing)

    End Sub

End Class
