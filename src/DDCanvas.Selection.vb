' Handles moving, rotating, layering and selecting the components placed on a design canvas, and
' wires the canvas context menu, zoom, units and wheel scrolling to that work. A drag is a series
' of moveSelected calls followed by one dropSelected: the first move takes a single undo snapshot,
' each move only records a pending location and redraws, and the drop commits the pending values
' and resets haveSavedInitialState and draggingItems. Z-order is a singly linked chain of
' LayeredDDComponent nodes that starts at bottomDDComponent and runs toward the top.
' layeredDDComponents flattens that chain into a new Collection, and the reordering methods walk
' that Collection. The selection is mSelectedDDComponents, keyed by componentID. One member of a
' multiple selection is marked as setter, and the shared DDComponent.ddsetter is what the
' primary-component lookup and the alignment handlers use.
Imports System.Math
Imports MidaDex.Aztec
Imports MidaDex.Databar
Imports MidaDex.DataMatrix
Imports MidaDex.LinearBarCode
Imports MidaDex.Maxicode
Imports MidaDex.PDF417
Imports MidaDex.QRCode

Partial Public Class DDCanvas
    Inherits DDSubComponent

    Public Delegate Sub CanvasStateChangeEventHandler()

    Public Delegate Sub ActionOccuredEventHandler(ByVal actionDescription As String)

    Public Delegate Sub MouseMovingInCanvasEventHandler(ByVal x As Single, ByVal y As Single, ByVal hovingComponentLeft As Single, ByVal hovingComponentTop As Single, ByVal onSubDDComponent As Boolean)

    ''' <summary>
    ''' The component is passed ByRef, so a handler can replace the caller's reference as well as
    ''' read it.
    ''' </summary>
    Public Delegate Sub NewComponentAddedEventHandler(ByRef c As DDSubComponent)

    Public Delegate Sub LabelNumberChangedEventHandler()

    Public Delegate Sub SelectedObjectChangeEventHandler()

    Private Enum spacingTypes As Integer
        distributeItemEvenly = 0
        equalSpacing = 1
    End Enum


    ''' <summary>
    ''' Called once for each step of a drag. It takes an undo snapshot on the first call only,
    ''' erases each draggable selected component at its old place and records its new place as
    ''' pending. It then redraws the handles and, under GDI, copies the offscreen buffer to the
    ''' screen in one draw. Errors are reported through Debugger.errorOut and are not rethrown.
    ''' </summary>
    Sub moveSelected(ByVal dx As Single, ByVal dy As Single)
        Try
            ' A zero delta returns before any snapshot, so a press with no movement adds no undo
            ' step.
            If dx = 0 And dy = 0 Then Exit Sub

            ' haveSavedInitialState stays True until dropSelected clears it, so a whole drag
            ' produces a single undo entry.
            If Not haveSavedInitialState Then
                Dim tmpDdsubs As Collection
                tmpDdsubs = New Collection
                Dim dd As DDComponent

                For Each dd In selectedDDComponents()
                    If TypeOf dd.DdSubComponent1 Is DDCanvas Then
                        'for now it can not move the canvas
                    Else
                        tmpDdsubs.Add(dd.DdSubComponent1)
                    End If
                Next
                ' The snapshot is skipped when the canvas is the only thing selected, because the
                ' canvas itself is never collected for moving.
                If tmpDdsubs.Count > 0 Then saveComponentsState(tmpDdsubs, actionTypes.canvasChangeDDComponentState)
                ' The upper bound is evaluated once, so removing index 1 that many times empties
                ' the collection; with three items it removes three times.
                For i As Integer = 1 To tmpDdsubs.Count
                    tmpDdsubs.Remove(1)
                Next
                tmpDdsubs = Nothing
            End If

            haveSavedInitialState = True

            ' draggingItems is still False only on the first move of a drag, so updatenow is
            ' raised once per drag.
            If Not draggingItems Then updatenow = True

            'just to control anty-lopping
            draggingItems = True

            Dim canvasGr As Graphics
            Dim targetGraphicsObject As Graphics = Nothing
            Dim memoryBmpGraphicsObject As Graphics

            canvasGr = getCanvasGraphics

            memoryBmpGraphicsObject = Nothing
            ' Under GDI the drawing goes into the offscreen bitmap's graphics and is shown later
            ' by a single DrawImage; other rendering methods draw straight onto the canvas
            ' graphics.
            If RenderingMethod = RenderingTypes.GDI Then
                memoryBmpGraphicsObject = getCanvasOffscreenGraphicsGDI
                targetGraphicsObject = memoryBmpGraphicsObject
            Else
                targetGraphicsObject = canvasGr
            End If

            ' Collection indices are 1-based, so the walk runs from Count down to 1.
            For i As Integer = selectedDDComponents.Count To 1 Step -1
                Dim dd As DDComponent
                dd = selectedDDComponents.Item(i)

                ' Non-draggable items stay in place, even though they were included in the undo
                ' snapshot above.
                If Not dd.isDraggable Then Continue For

                Dim ddss As DDSubComponent
                ddss = dd.DdSubComponent1
                Dim quickDrag As Boolean
                quickDrag = False

                If quickDrag Then
                    'this will move things though the page rendering uneven and terrible
                    ddss.locationToUpdateOnNextDrawing = New exactPoint(ddss.componentLeft + dx, ddss.componentTop + dy)
                    ddss.componentLocation(False) = ddss.locationToUpdateOnNextDrawing
                Else
                    'erase the component to be deleted in the graphics buffer
                    ddss.drawStretched(targetGraphicsObject, True, 0, 0, -dx, -dy, targetGraphicsObject.DpiX, targetGraphicsObject.DpiY)

                    ' The committed position is not changed here; the target is kept in
                    ' locationToUpdateOnNextDrawing until dropSelected applies it. For example,
                    ' left 10 with dx 4 gives a pending left of 14.
                    ddss.locationToUpdateOnNextDrawing = New exactPoint(ddss.componentLeft + dx, ddss.componentTop + dy)
                    ' Clearing the pending size keeps dropSelected from applying a resize left
                    ' over from an earlier operation.
                    ddss.sizeToUpdateOnNextDrawing = Nothing
                    ' The handles are drawn into the same target, so under GDI they appear in the
                    ' same copy as the moved component.
                    dd.refreshHandles(targetGraphicsObject, False)
                End If

                ddss = Nothing
            Next

            ' A non-Nothing memoryBmpGraphicsObject means GDI mode, and only then is there an
            ' offscreen buffer to copy to the screen.
            If Not memoryBmpGraphicsObject Is Nothing Then canvasGr.DrawImage(mDoubleBackGroundBMP, 0, 0)

            ' Pairs with the getCanvasGraphics call made before drawing.
            ReleaseCanvasGraphics()

        Catch ex As Exception
            ' The inner exception's message is appended in parentheses when there is one;
            ' otherwise the parentheses are empty.
            Debugger.errorOut("DDCanvas:moveSelected" & ex.Message & "(" & If(ex.InnerException Is Nothing, "", ex.InnerException.Message) & ")", False, True, 0, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Ends a drag. The final delta goes through moveSelected first, so the pending locations
    ''' include it; then the pending values are committed and the drag flags are reset so the next
    ''' drag takes a fresh snapshot.
    ''' </summary>
    Sub dropSelected(ByVal dx As Single, ByVal dy As Single)
        Dim dd As DDComponent

        moveSelected(dx, dy)

        ' The selection is read from the canvas returned by getCanvas rather than from Me.
        For Each dd In getCanvas.selectedDDComponents
            If dd.isDraggable Then
                Dim ddss As DDSubComponent
                ddss = dd.DdSubComponent1
                ' Layout is suspended on both controls so the new location and size are settled in
                ' one layout pass when it resumes.
                dd.SuspendLayout()
                ddss.SuspendLayout()

                If Not ddss.locationToUpdateOnNextDrawing Is Nothing Then
                    ddss.componentLocation(False) = ddss.locationToUpdateOnNextDrawing
                    ddss.locationToUpdateOnNextDrawing = Nothing
                End If
                If Not ddss.sizeToUpdateOnNextDrawing Is Nothing Then
                    ' The pending size is applied only when both dimensions are nonzero. A pending
                    ' width of 0 with height 5 is neither applied nor cleared.
                    If (Not ddss.sizeToUpdateOnNextDrawing.width = 0) And Not (ddss.sizeToUpdateOnNextDrawing.height = 0) Then
                        ddss.componentSize() = ddss.sizeToUpdateOnNextDrawing
                        ddss.sizeToUpdateOnNextDrawing = Nothing
                    End If
                End If
                ddss.ResumeLayout(True)
                dd.ResumeLayout(True)
                ddss = Nothing
            End If
        Next
        ' Clearing draggingItems lets the next moveSelected raise updatenow again.
        draggingItems = False
        endFastRedrawBackground()

        ' Resetting this flag makes the next drag take its own undo snapshot.
        haveSavedInitialState = False
    End Sub

    Sub dragSelected(ByVal dx As Single, ByVal dy As Single)
        On Error GoTo errorhandler
        ' Zero deltas are filtered here as well as inside moveSelected.
        If dx <> 0 Or dy <> 0 Then moveSelected(dx, dy)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:moveSelected", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Saves an undo snapshot of every selected non-canvas component, then rotates each one, clears
    ''' the cached metafile flags and redraws the background. A wait cursor is shown during the
    ''' work.
    ''' </summary>
    Sub rotateSelected(ByVal ang As RotationAngles)
        On Error GoTo errorhandler
        Dim i As Integer
        Dim dd As DDComponent
        Dim tmpDDSubs As Collection

        Me.Cursor = Cursors.WaitCursor
        tmpDDSubs = New Collection
        For Each dd In selectedDDComponents()
            If dd.Selected Then
                If Not TypeOf dd.DdSubComponent1 Is DDCanvas Then
                    tmpDDSubs.Add(dd.DdSubComponent1)
                End If
            End If
        Next

        If tmpDDSubs.Count > 0 Then saveComponentsState(tmpDDSubs, actionTypes.canvasChangeDDComponentState)
        For i = 1 To tmpDDSubs.Count
            ' The loop bound is fixed at the start, so this empties the collection once the
            ' snapshot has been saved.
            tmpDDSubs.Remove(1)   'this is installed to refrest the state and deleting bitmaps
        Next

        tmpDDSubs = Nothing

        For Each dd In selectedDDComponents()
            Dim ddss As DDSubComponent
            If dd.Selected Then
                If Not TypeOf dd.DdSubComponent1 Is DDCanvas Then
                    ' A line asked to turn 180 degrees is left untouched, while other selected
                    ' components in the same call still rotate.
                    If Not (dd.isLine And ang = RotationAngles.angle_180) Then
                        ddss = dd.DdSubComponent1
                        dd.rotate(ang, True)
                        ' The component's metaFileValid and the canvas's metaFileValid are both
                        ' cleared after rotation, so neither cached state is reused.
                        ddss.metaFileValid = False
                        ddss = Nothing
                    End If
                End If
            End If
        Next

        metaFileValid = False
        ' Settings are revalidated before the background is redrawn, so the redraw sees the
        ' rotated sizes.
        Me.validateSettings(True, True)
        updateBackground(True, False)
        Me.Cursor = Cursors.Default

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:rotateSelected", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' layeredDDComponents runs from bottom to top, and Insert(0) reverses it, so the list holds
    ''' the selected items topmost first. If any selected item is already at the bottom, the method
    ''' returns with nothing moved and no undo saved.
    ''' </summary>
    Sub sendSelectedToBack()
        On Error GoTo errorhandler
        Dim dd As DDComponent
        Dim ddToSwapList As New ArrayList
        'make sure we are not putting any of the selected below the bottoms

        Me.Cursor = Cursors.WaitCursor

        For Each dd In layeredDDComponents
            If dd.Selected Then
                ddToSwapList.Insert(0, dd)
                ' One selected item at the bottom cancels the whole operation. The list is
                ' discarded even if other selected items could still move.
                If dd.orderedID = bottomDDComponent.component.orderedID Then
                    ddToSwapList.Clear()
                    ddToSwapList = Nothing
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        Next

        ' The ordering is saved for undo only when at least one item will move.
        If ddToSwapList.Count > 0 Then saveOrdering()

        ' Items are moved topmost first. For layers A, B, C, D with B and D selected, D is moved
        ' back before B.
        For Each dd In ddToSwapList
            dd.orderingMoveBack()
        Next

        ddToSwapList.Clear()
        ddToSwapList = Nothing

        validateSettings(True)
        updateBackground(True, False)
        Me.Cursor = Cursors.Default

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:sendSelectedToBack", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Follows the same bottom check as sendSelectedToBack, but moves each selected item one step
    ''' back in bottom-to-top order.
    ''' </summary>
    Sub sendSelectedBackward()
        On Error GoTo errorhandler
        Dim thereIsSelected As Boolean
        Dim dd As DDComponent

        Me.Cursor = Cursors.WaitCursor
        'make sure we are not poutting any of the selected below the bottoms
        thereIsSelected = False

        For Each dd In layeredDDComponents
            If dd.Selected Then
                If dd.orderedID = bottomDDComponent.component.orderedID Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    thereIsSelected = True
                End If
            End If
        Next

        ' An empty selection leaves thereIsSelected False, so no ordering snapshot is stored.
        If thereIsSelected Then saveOrdering()
        ' Each read of layeredDDComponents builds a new Collection, so moving items during this
        ' loop does not change the list being walked.
        For Each dd In layeredDDComponents
            If dd.Selected Then dd.orderingMoveBackward()
        Next

        validateSettings(True)
        updateBackground(True, False)
        Me.Cursor = Cursors.Default

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:sendSelectedBackward", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' The top of the chain is the last entry in layeredDDComponents. A selected item at position
    ''' Count is already in front, so the method returns with nothing changed. With four layers and
    ''' items 2 and 4 selected, nothing moves.
    ''' </summary>
    Sub bringSelectedToFront()
        On Error GoTo errorhandler
        Dim thereIsSelected As Boolean
        Dim dd As DDComponent
        Dim itemsCount As Integer
        Dim currentItem As Integer


        Me.Cursor = Cursors.WaitCursor

        With layeredDDComponents
            currentItem = 0
            itemsCount = .Count

            thereIsSelected = False

            ' currentItem counts 1-based positions from the bottom so that each can be compared
            ' with itemsCount.
            For Each dd In layeredDDComponents
                currentItem = currentItem + 1
                If dd.Selected Then
                    If currentItem = itemsCount Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        thereIsSelected = True
                    End If
                End If
            Next

            If thereIsSelected Then saveOrdering()

            'this will move from bottom to top
            For Each dd In layeredDDComponents
                If dd.Selected Then
                    dd.orderingMoveFront()
                End If
            Next

            validateSettings(True)
            updateBackground(True, False)
        End With

        Me.Cursor = Cursors.Default

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:bringSelectedToFront", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Moves each selected item one step forward unless one of them is already on top. The
    ''' candidates are gathered topmost first with Insert(0), so for layers A, B, C, D with A and C
    ''' selected, C moves before A.
    ''' </summary>
    Sub bringSelectedForeward()
        On Error GoTo errorhandler
        Dim dd As DDComponent
        Dim itemsCount As Integer
        Dim currentItem As Integer
        Dim ddToSwapList As New ArrayList
        'make sure we are not poutting any of the selected on top
        Me.Cursor = Cursors.WaitCursor

        With layeredDDComponents
            currentItem = 0
            itemsCount = .Count()

            For Each dd In layeredDDComponents
                currentItem = currentItem + 1
                If dd.Selected Then
                    ' The item is inserted before the top check, but the list is cleared on that
                    ' path, so nothing moves.
                    ddToSwapList.Insert(0, dd)
                    If currentItem = itemsCount Then
                        ddToSwapList.Clear()
                        ddToSwapList = Nothing
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            Next
            ' The ordering snapshot is skipped when nothing is selected.
            If ddToSwapList.Count > 0 Then saveOrdering()

            'moving forward from the top to the bottom
            For Each dd In ddToSwapList
                dd.orderingMoveForward()
            Next

            ddToSwapList.Clear()
            ddToSwapList = Nothing

            validateSettings(True)
            updateBackground(True, False)

        End With
        Me.Cursor = Cursors.Default

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:bringSelectedForeward", False, True, 0, Nothing)
    End Sub

    'SelectedDDComponents as Collection of DDComponent


    Sub selectComponent(ByVal dd As DDComponent)
        ' Adds dd to the selection and sets the setter flags. mIsLineSelected is set before the
        ' duplicate check, so selecting a line that is already selected still sets it.
        If TypeOf dd.DdSubComponent1 Is DDLine Then mIsLineSelected = True

        If mSelectedDDComponents Is Nothing Then mSelectedDDComponents = New Collection

        ' onSelected runs before the duplicate test, so it is called again for a component that is
        ' already selected.
        dd.DdSubComponent1.onSelected()

        Dim tempDD As DDComponent
        ' The loop returns on a repeated componentID. Collection.Add would throw on a duplicate
        ' key.
        For Each tempDD In mSelectedDDComponents
            If tempDD.DdSubComponent1.componentID = dd.DdSubComponent1.componentID Then
                Exit Sub
            End If
        Next

        'adding the DDComponent to the Canvas list
        mSelectedDDComponents.Add(dd, CStr(dd.DdSubComponent1.componentID))

        ' In a multiple selection, the parent component becomes setter if it is selected;
        ' otherwise the newly added item does. A single selection has no setter. For example,
        ' selecting a third item with the parent unselected makes that item the setter.
        If mSelectedDDComponents.Count > 1 Then
            If ParentDDComponent.Selected Then
                ParentDDComponent.setter = True
            Else
                dd.setter = True
            End If
        Else
            dd.setter = False
        End If

        ' While drawSelectionRectangle is True, the item is added but revalidation and the
        ' SelectedObjectChange event are skipped.
        If drawSelectionRectangle Then Exit Sub
        metaFileValid = False
        validateSettings(True, True)
        RaiseEvent SelectedObjectChange()
    End Sub

    ''' <summary>
    ''' Removes dd from the selection by matching componentID and removing at its counted 1-based
    ''' position. If it was the shared setter, the last remaining item takes over as setter when
    ''' more than one item remains.
    ''' </summary>
    Sub unSelectComponent(ByVal dd As DDComponent)
        If mSelectedDDComponents Is Nothing Then Exit Sub
        Dim i As Integer
        Dim tempDD As DDComponent
        For Each tempDD In mSelectedDDComponents
            ' i tracks the 1-based position of tempDD so that Remove can take an index.
            i = i + 1
            If tempDD.DdSubComponent1.componentID = dd.DdSubComponent1.componentID Then
                Dim shouldMakeNewSetter As Boolean
                'u n s e l e c t i n g    t h e    P R I M A R Y   C O M P O N E N T (move handles to newer "Selected" WITH WiDe SeLeCTOr).
                If Not DDComponent.ddsetter Is Nothing Then
                    If dd.DdSubComponent1.componentID = DDComponent.ddsetter.DdSubComponent1.componentID Then
                        dd.setter = False
                        shouldMakeNewSetter = True
                    End If
                End If

                'R E M O V I N G    T H E    C O M P O N E N T    F R O M    T H E    C A N V A S    D D   C O M P O N E N T S ' LIST
                mSelectedDDComponents.Remove(i)
                ' With A, B, C selected and C as setter, unselecting C leaves A and B, and B
                ' becomes setter. With A and B selected, unselecting B leaves one item and no new
                ' setter.
                If mSelectedDDComponents.Count > 1 And shouldMakeNewSetter Then
                    'L A S T    O P P O R T U N I T Y   T O   R E S E T    T H E    S E T T E R 
                    CType(mSelectedDDComponents(mSelectedDDComponents.Count), DDComponent).setter = True
                End If
            End If
        Next

        ' A single remaining item is never a setter, which matches the rule in selectComponent.
        If mSelectedDDComponents.Count = 1 Then
            'D E S E L E C T    T H E    L A S T     C O M P O N E N T
            CType(mSelectedDDComponents(1), DDComponent).setter = False
        Else
            'Nothing more, cause everything was done in the loop.
        End If
    End Sub

    Function isLineSelected() As Boolean
        isLineSelected = mIsLineSelected
    End Function


    ''' <summary>
    ''' The collection is created on first use. The live collection is returned, not a copy, so
    ''' callers that add or remove items change the selection itself.
    ''' </summary>
    Function selectedDDComponents() As Collection
        On Error GoTo errorhandler
        If mSelectedDDComponents Is Nothing Then mSelectedDDComponents = New Collection
        selectedDDComponents = mSelectedDDComponents
        Exit Function
ErrorHandler:
        Debugger.errorOut("DDCanvas:selectedDDComponents", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' With no selection the result is Nothing. With one item it is that item, even though its
    ''' setter flag is False. With more items it is the shared DDComponent.ddsetter.
    ''' </summary>
    Function getPrimarySelectedComponent() As DDComponent
        On Error GoTo errorhandler
        Dim numselectedDDComponents As Integer

        numselectedDDComponents = selectedDDComponents.Count
        If numselectedDDComponents = 0 Then
            getPrimarySelectedComponent = Nothing
        ElseIf numselectedDDComponents = 1 Then
            getPrimarySelectedComponent = DirectCast(selectedDDComponents.Item(1), DDComponent)
        Else
            getPrimarySelectedComponent = DDComponent.ddsetter
        End If
        Exit Function
ErrorHandler:
        Debugger.errorOut("DDCanvas:getPrimarySelectedComponent", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' A vertical line is added as angle_90 and a horizontal one as angle_0; the general and
    ''' diagonal menu items use addLine's default.
    ''' </summary>
    Private Sub miAddLineV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddLineV.Click
        On Error GoTo errorhandler
        addLine(RotationAngles.angle_90)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddLine_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddLineH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddLineH.Click
        On Error GoTo errorhandler
        addLine(RotationAngles.angle_0)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddLine_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddLine.Click, miAddLineD.Click
        On Error GoTo errorhandler
        addLine()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddLine_Click", False, True, 0, Nothing)
    End Sub


    Private Sub miAddText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddText.Click
        On Error GoTo errorhandler
        addText()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddText_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddImage.Click
        On Error GoTo errorhandler
        addImage()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddImage_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The generic barcode item and the linear item both add a linear barcode.
    ''' </summary>
    Private Sub miAddBarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcode.Click, miAddBarcodeLinear.Click
        On Error GoTo errorhandler
        addBarcode_Linear()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddBarcode_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddBarcodeQRCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeQRCode.Click
        On Error GoTo errorhandler
        addBarcode_QRCode()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddBarcodeQRCode_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddBarcodePDF417_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodePDF417.Click
        On Error GoTo errorhandler
        addBarcode_PDF417()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddBarcodePDF417_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddBarcodeMaxicode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeMaxicode.Click
        On Error GoTo errorhandler
        addBarcode_Maxicode()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddBarcodeMaxicode_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddBarcodeDataMatrix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeDataMatrix.Click
        On Error GoTo errorhandler
        addBarcode_DataMatrix()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddBarcodeDataMatrix_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddBarcodeRSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeRSS.Click
        On Error GoTo errorhandler
        addBarCode_Databar()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddBarcodeRSS_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddBarcodeAztec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeAztec.Click
        On Error GoTo errorhandler
        addBarcode_Aztec()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddBarcodeAztec_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddShapeRectangle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddShapeRectangle.Click
        On Error GoTo errorhandler
        ' Shapes and MICR are added with no source component and True as the final argument.
        addShape(Nothing, DDShapes.Rectangle, True)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddShapeRectangle_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddShapeEllipse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddShapeEllipse.Click
        On Error GoTo errorhandler
        addShape(Nothing, DDShapes.Ellipse, True)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddShapeEllipse_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddMICR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddMICR.Click
        On Error GoTo errorhandler
        addMICR(Nothing, True)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAddMICR_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Each align handler aligns the selection on the canvas from getCanvas against the shared
    ''' setter component.
    ''' </summary>
    Private Sub miAlignHorizontalTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalTop.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignHorizontalTopto(DDComponent.ddsetter)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignHorizontalTop_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignHorizontalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalMiddle.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignHorizontalMiddleto(DDComponent.ddsetter)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignHorizontalMiddle_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignHorizontalBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalBottom.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignHorizontalBottomto(DDComponent.ddsetter)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignHorizontalBottom_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignVerticalLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalLeft.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignVerticalLeftto(DDComponent.ddsetter)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignVerticalLeft_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignVerticalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalMiddle.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignVerticalMiddleto(DDComponent.ddsetter)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignVerticalMiddle_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignVerticalRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalRight.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignVerticalRightto(DDComponent.ddsetter)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignVerticalRight_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignCenter.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignCenterto(DDComponent.ddsetter)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignCenter_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The spacing handlers run on Me once a canvas is known to exist.
    ''' </summary>
    Private Sub miSpacingHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSpacingHorizontal.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        spaceHorizontal()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miSpacingHorizontal_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miSpacingVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSpacingVertical.Click
        On Error GoTo errorhandler
        If getCanvas Is Nothing Then Exit Sub
        spaceVertical()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miAlignCenter_Click", False, True, 0, Nothing)
    End Sub


    Private Sub miPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPaste.Click
        On Error GoTo errorhandler
        paste(Nothing)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miPaste_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miUndo.Click
        undo()
    End Sub

    Private Sub miRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRedo.Click
        redo()
    End Sub

    Private Sub miProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miProperties.Click
        On Error GoTo errorhandler
        showPropertyWindow()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:miProperties_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Hit-tests the last mouse-down point. A component under it opens its own property window;
    ''' otherwise a canvas settings dialog opens modally, owned by the parent form.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorhandler
        Dim subDD As DDComponent

        subDD = Me.getComponentOverLocation(Me.lastMouseDownLocation.X, Me.lastMouseDownLocation.Y).ClickControl
        If Not subDD Is Nothing Then
            subDD.DdSubComponent1.showPropertyWindow()
        Else 'When the mouse is over the canvas
            propertyWindow_DDSubComponent = New frmDDCanvas(Me)
            propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        End If
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:showPropertyWindow", False, True, 0, Nothing)
    End Sub

    ' This method will be called after changing the setings using the property window
    Public Sub setUnits(ByVal unitType As supportedUnits)
        ' Stores the new unit type, then reassigns showGridLines to itself and refreshes the
        ' control.
        On Error GoTo errorhandler
        If Me.mUnits <> unitType Then
            Me.mUnits = unitType
        End If
        showGridLines = showGridLines
        Me.Refresh()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:setUnits", False, True, 0, Nothing)
    End Sub

    Overrides ReadOnly Property Units() As supportedUnits
        Get
            Units = mUnits
        End Get
    End Property

    ''' <summary>
    ''' Reapplies size and location to every contained component under the new ratio. An unchanged
    ''' ratio returns early unless force is True. With no parent form, or a hidden one, the call
    ''' returns without storing the ratio, so a later call has to set it again.
    ''' </summary>
    Sub setZoom(ByVal zoomRatio As Single, Optional ByVal force As Boolean = False)
        On Error GoTo errorhandler
        Dim dd As DDComponent
        If mZoomRatio = zoomRatio And Not force Then Exit Sub 'the zoomratio is validated
        If ParentForm Is Nothing Then Exit Sub
        If Not ParentForm.Visible Then Exit Sub

        ' zooming is True only while components and the canvas are resized for the new ratio.
        Me.zooming = True

        Me.mZoomRatio = zoomRatio
        For Each dd In containedDDComponents()
            'adjusting the size to zoom
            dd.DdSubComponent1.componentSize() = dd.DdSubComponent1.componentSize
            ' The value read with False is written back with True.
            dd.DdSubComponent1.componentLocation(True) = dd.DdSubComponent1.componentLocation(False)
            ' After the resize, line components also have their start and end points rebuilt.
            If TypeOf dd.DdSubComponent1 Is DDLine Then dd.DdSubComponent1.fixStartAndEndPoints()
        Next

        componentSize() = componentSize 'This causes more error when zooming in due to rounding. 

        Me.zooming = False
        ' The background is redrawn only after zooming is cleared.
        Me.updateBackground(True, True)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:setZoom", False, True, 0, Nothing)
    End Sub

    Overrides ReadOnly Property Zoom() As Single
        Get
            Zoom = mZoomRatio
        End Get
    End Property

    ''' <summary>
    ''' Unlinks an item, matched by orderedID, from the z-order chain. If it is the bottom node, the
    ''' next node up becomes the bottom, or Nothing if it was alone. Otherwise the walk stops at the
    ''' node below the item and links that node past it.
    ''' </summary>
    Sub removeFromLayeredList(ByVal itemToRemover As DDComponent)
        On Error GoTo errorhandler
        Dim currentLayeredDDComponent As LayeredDDComponent
        Dim found As Boolean
        'when the item is found, we will just remove it.

        If getCanvas Is Nothing Then Exit Sub
        currentLayeredDDComponent = getCanvas.bottomDDComponent
        If currentLayeredDDComponent Is Nothing Then Exit Sub

        'if the element to be remove is in the botom, then we jsut take the next one as the bottom
        If currentLayeredDDComponent.component.orderedID = itemToRemover.orderedID Then
            getCanvas.bottomDDComponent = getCanvas.bottomDDComponent.nextComponentForward
        Else 'if it is in the middle, then we are going to take it out before the linking
            ' The loop ends either when the next node matches or when the chain runs out.
            Do While Not currentLayeredDDComponent.nextComponentForward Is Nothing And Not found
                'The code will run until it found nothing or hit the  item and bypass (or cross) the selected one, 
                If currentLayeredDDComponent.nextComponentForward.component.orderedID = itemToRemover.orderedID Then
                    found = True
                Else
                    'the next one is not the one, so let's go ahead in the chain
                    currentLayeredDDComponent = currentLayeredDDComponent.nextComponentForward
                End If
            Loop
            If Not currentLayeredDDComponent.nextComponentForward Is Nothing Then 'if it was not found then exit
                If currentLayeredDDComponent.nextComponentForward.component.orderedID = itemToRemover.orderedID Then 'if the new removed one is found, jsut bypass by linking directly to the next one
                    If Not currentLayeredDDComponent.nextComponentForward.nextComponentForward Is Nothing Then 'if it is not the last one
                        ' Both branches link past the removed node; when it was the top, the node
                        ' below becomes the new end.
                        currentLayeredDDComponent.nextComponentForward = currentLayeredDDComponent.nextComponentForward.nextComponentForward
                    Else
                        currentLayeredDDComponent.nextComponentForward = Nothing
                    End If
                End If
            Else
                ' Reaching the end of the chain without a match shows a message box, and the chain
                ' is left unchanged.
                MsgBox("Error: Component Not Found - can not remove (DDCanvas:removeFromLayerList)")
            End If
        End If
        metaFileValid = False
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:removeFromLayeredList", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Appends the item at the top of the z-order chain by walking up from the bottom, and returns
    ''' the incremented orderItemsCount. For the canvas itself it exits before incrementing and
    ''' returns 0.
    ''' </summary>
    Function addToLayeredList(ByVal itemToAdd As DDComponent) As Integer
        On Error GoTo errorhandler
        Dim layeredSearch As LayeredDDComponent

        'I N S E R T   I T E M    
        If Me Is itemToAdd.DdSubComponent1 Then Exit Function
        If bottomDDComponent Is Nothing Then
            bottomDDComponent = New LayeredDDComponent(itemToAdd)
        Else 'search to the last one and put this item above
            layeredSearch = bottomDDComponent
            Do While Not layeredSearch.nextComponentForward Is Nothing
                layeredSearch = layeredSearch.nextComponentForward
            Loop
            ' The new node goes above the current top, so a newly added component is in front of
            ' all existing ones.
            layeredSearch.nextComponentForward = New LayeredDDComponent(itemToAdd)
        End If
        orderItemsCount = orderItemsCount + 1
        addToLayeredList = orderItemsCount
        Exit Function
ErrorHandler:
        Debugger.errorOut("DDCanvas:addToLayeredList", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Builds a fresh Collection on each read, with the bottom component at index 1 and the top one
    ''' at Count. It returns Nothing when there is no canvas, and an empty collection when the chain
    ''' is empty.
    ''' </summary>
    ReadOnly Property layeredDDComponents() As Collection
        Get
            Dim currentLayeredDDComponent As LayeredDDComponent
            Dim tmpColl As Collection

            If getCanvas Is Nothing Then Exit Property
            tmpColl = New Collection
            currentLayeredDDComponent = getCanvas.bottomDDComponent
            If Not currentLayeredDDComponent Is Nothing Then
                tmpColl.Add(currentLayeredDDComponent.component)
                While Not currentLayeredDDComponent.nextComponentForward Is Nothing
                    currentLayeredDDComponent = currentLayeredDDComponent.nextComponentForward
                    tmpColl.Add(currentLayeredDDComponent.component)
                End While
            End If
            layeredDDComponents = tmpColl
        End Get
    End Property

    ''' <summary>
    ''' A resize clears the metafile flag and redraws the background.
    ''' </summary>
    Private Sub DDCanvas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.metaFileValid = False
        updateBackground(False, False)
    End Sub


    ''' <summary>
    ''' Before the menu opens, each item is enabled to match the current state. Align needs at least
    ''' two selected items, undo and redo need non-empty lists, paste needs clipboard content, and
    ''' spacing needs canExecuteAnEvenSpacingOperation to return True.
    ''' </summary>
    Private Sub cmCanvas_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmCanvas.Popup
        If Me.selectedDDComponents.Count > 1 Then
            miAlign.Enabled = True
        Else
            miAlign.Enabled = False
        End If

        If Me.undoListCount = 0 Then
            miUndo.Enabled = False
        Else
            miUndo.Enabled = True
        End If
        If Me.redoListCount = 0 Then
            miRedo.Enabled = False
        Else
            miRedo.Enabled = True
        End If

        If Me.isClipboardFull Then
            miPaste.Enabled = True
        Else
            miPaste.Enabled = False
        End If

        If canExecuteAnEvenSpacingOperation() Then
            miSpacing.Enabled = True
        Else
            miSpacing.Enabled = False
        End If
    End Sub

    Private Sub DDCanvas_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim increment As Integer
        ' One notch gives Delta 120. With 3 scroll lines the increment is 3; scrolling down gives
        ' Delta -120, so the scroll value rises by 3.
        increment = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)

        ' Past either limit, the value is clamped. scrollAtMin_neg_Or_Max_pos records the edge as
        ' 1 or -1, so further wheel turns at that edge skip the scroll handler and the redraw.
        If Me.DesignSpaceParent.VScrollBar1.Value - increment > Me.DesignSpaceParent.VScrollBar1.Maximum Then
            Me.DesignSpaceParent.VScrollBar1.Value = Me.DesignSpaceParent.VScrollBar1.Maximum
            If Me.scrollAtMin_neg_Or_Max_pos <> 1 Then
                Me.scrollAtMin_neg_Or_Max_pos = 1
                Me.DesignSpaceParent.VScrollBar1_Scroll(Nothing, Nothing)
                Me.updateBackground(True, False)
            End If
        ElseIf Me.DesignSpaceParent.VScrollBar1.Value - increment < Me.DesignSpaceParent.VScrollBar1.Minimum Then
            Me.DesignSpaceParent.VScrollBar1.Value = Me.DesignSpaceParent.VScrollBar1.Minimum

            If Me.scrollAtMin_neg_Or_Max_pos <> -1 Then
                Me.scrollAtMin_neg_Or_Max_pos = -1
                Me.DesignSpaceParent.VScrollBar1_Scroll(Nothing, Nothing)
                Me.updateBackground(True, False)
            End If
        Else
            ' Inside the range, the value changes, the scroll handler and redraw run, and the edge
            ' marker returns to 0.
            Me.DesignSpaceParent.VScrollBar1.Value -= increment

            Dim pos As Single
            pos = Me.DesignSpaceParent.VScrollBar1.Value / Me.getCanvasGraphicsGDI.DpiY / Me.Zoom
            Me.DesignSpaceParent.VScrollBar1_Scroll(Nothing, Nothing)
            Me.scrollAtMin_neg_Or_Max_pos = 0
            Me.updateBackground(True, False)
        End If
    End Sub

End Class
