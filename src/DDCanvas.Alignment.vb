' Moves, spaces, deselects and deletes the canvas's selected components, finds which component or
' handle lies under a point, and caches the Graphics objects used to draw the canvas. Each layout
' command follows the same path: it gathers the selected subcomponents other than the canvas,
' passes them to saveComponentsState before changing any coordinate, moves them, and calls
' helpAlign to redraw once. canExecuteAnEvenSpacingOperation guards both spacing commands, and
' those commands rely on that guard for a non-empty item list. The on-screen and offscreen
' Graphics are kept in fields together with the zoom and size they were made at, and are rebuilt
' when either changes; ReleaseCanvasGraphicsGDI drops the on-screen one.
Imports System.Collections.ObjectModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.Ribbon
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports System.IO.Path
Partial Public Class DDCanvas
    Inherits DDSubComponent
    '**********************************************************************************************************************************
#Region "Variables and Events"


#End Region 'Variables and Events
    '**********************************************************************************************************************************
#Region "Functions and Subs"

#Region "Selection Rubberband"
    '**********************************************************************************************************************************
#End Region 'Selection Rubberband
    '**********************************************************************************************************************************
#Region "Layout Algorithms"
    '**********************************************************************************************************************************
    Public Sub alignVerticalLeftto(ByVal setter As DDComponent) 'moves all DD objects so their left is in the same location as setter
        On Error GoTo errorHandler


        Dim dd As DDComponent
        Dim refComponentLeft As Single

        ' The offset is subtracted only when aligning to the canvas itself, turning the canvas's
        ' own left (its place beside the ruler) into the label's 0. For any other setter it stays
        ' 0, so items take the setter's component coordinates directly.
        If setter.ddSubComponent1 Is Me Then
            refComponentLeft = setter.ddSubComponent1.componentLeft
        End If

        ' Only the subcomponents that will move are gathered, so the undo snapshot and the move
        ' loop cover exactly the same set.
        Dim ddSubs As New Microsoft.VisualBasic.Collection
        For Each dd In selectedDDComponents()
            If Not dd.setter And Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            End If
        Next
        ' The snapshot is taken before any coordinate changes, so it holds the old positions. When
        ' nothing qualifies, no state is saved and the loop below does nothing.
        If ddSubs.Count > 0 Then
            Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)
        End If

        Dim ddsub As DDSubComponent
        For Each ddsub In ddSubs
            ddsub.componentLeft = setter.ddSubComponent1.componentLeft - refComponentLeft
        Next
        ' Empties the collection by removing its first item Count times. The For bound is read
        ' once at loop start, so each pass drops whatever is now first until none remain.
        Dim i As Integer
        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        ' Redraws once, after all items have moved, rather than once per item.
        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignVerticalLeftto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Vertical counterpart of alignVerticalLeftto. Each item's componentTop becomes the setter's,
    ''' less the canvas's own componentTop when the canvas is the setter. Example: a setter at top
    ''' 45 puts every item's top at 45.
    ''' </summary>
    Public Sub alignHorizontalTopto(ByVal setter As DDComponent)
        'moves all DD objects so their top is in the same location as setter
        On Error GoTo errorHandler

        Dim dd As DDComponent
        Dim refComponentTop As Single

        If setter.ddSubComponent1 Is Me Then
            refComponentTop = setter.ddSubComponent1.componentTop
        End If

        Dim ddSubs As New Microsoft.VisualBasic.Collection
        For Each dd In selectedDDComponents()
            If Not dd.setter And Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            End If
        Next
        If ddSubs.Count > 0 Then
            Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)
        End If

        Dim ddsub As DDSubComponent
        For Each ddsub In ddSubs
            ddsub.componentTop = setter.ddSubComponent1.componentTop - refComponentTop
        Next

        Dim i As Integer
        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignHorizontalTopto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Centres each item horizontally on the setter: new left = setter left + setter width / 2 −
    ''' item width / 2. Example: a setter at left 100 with width 60 has its middle at 130, so an
    ''' item of width 20 goes to left 120. With the canvas as setter its left cancels out, so on a
    ''' canvas of width 200 that item lands at 100 − 10 = 90.
    ''' </summary>
    Public Sub alignVerticalMiddleto(ByVal setter As DDComponent)
        'moves all DD objects so their VertialMiddle is in the same location as setter
        On Error GoTo errorHandler

        Dim dd As DDComponent
        Dim refComponentLeft As Single

        If setter.ddSubComponent1 Is Me Then
            refComponentLeft = setter.ddSubComponent1.componentLeft
        End If

        Dim ddSubs As New Microsoft.VisualBasic.Collection
        For Each dd In selectedDDComponents()
            If Not dd.setter And Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            End If
        Next
        If ddSubs.Count > 0 Then
            Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)
        End If

        Dim ddsub As DDSubComponent
        For Each ddsub In ddSubs
            ddsub.componentLeft = setter.ddSubComponent1.componentLeft + setter.ddSubComponent1.componentWidth / 2 - ddsub.componentWidth / 2 - refComponentLeft
        Next

        Dim i As Integer
        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignVerticalMiddleto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Centres each item vertically on the setter. Example: a setter at top 50 with height 40 has
    ''' its middle at 70, so an item of height 10 gets top 65. An item taller than the setter ends
    ''' up with its top above the setter's top.
    ''' </summary>
    Public Sub alignHorizontalMiddleto(ByVal setter As DDComponent)
        'moves all DD objects so their HorizontalMiddle is in the same location as setter
        On Error GoTo errorHandler

        Dim dd As DDComponent
        Dim refComponentTop As Single

        If setter.ddSubComponent1 Is Me Then
            refComponentTop = setter.ddSubComponent1.componentTop
        End If

        Dim ddSubs As New Microsoft.VisualBasic.Collection
        For Each dd In selectedDDComponents()
            If Not dd.setter And Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            End If
        Next
        If ddSubs.Count > 0 Then
            Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)
        End If

        Dim ddsub As DDSubComponent
        For Each ddsub In ddSubs
            ddsub.componentTop = setter.ddSubComponent1.componentTop + setter.ddSubComponent1.componentHeight / 2 - ddsub.componentHeight / 2 - refComponentTop
        Next
        Dim i As Integer
        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignHorizontalMiddleto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Lines up right edges: new left = setter left + setter width − item width. Example: a setter
    ''' at left 100 with width 60 ends at 160, so an item of width 20 gets left 140. An item wider
    ''' than the setter starts left of the setter's left.
    ''' </summary>
    Public Sub alignVerticalRightto(ByVal setter As DDComponent)
        'moves all DD objects so their Right is in the same location as setter
        On Error GoTo errorHandler

        Dim dd As DDComponent
        Dim refComponentLeft As Single

        If setter.ddSubComponent1 Is Me Then
            refComponentLeft = setter.ddSubComponent1.componentLeft
        End If

        Dim ddSubs As New Microsoft.VisualBasic.Collection
        For Each dd In selectedDDComponents()
            If Not dd.setter And Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            End If
        Next
        If ddSubs.Count > 0 Then
            Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)
        End If

        Dim ddsub As DDSubComponent
        For Each ddsub In ddSubs
            ddsub.componentLeft = setter.ddSubComponent1.componentLeft + setter.ddSubComponent1.componentWidth - ddsub.componentWidth - refComponentLeft
        Next
        Dim i As Integer
        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignVerticalRightto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Lines up bottom edges: new top = setter top + setter height − item height. Example: a setter
    ''' at top 50 with height 40 ends at 90, so an item of height 30 gets top 60.
    ''' </summary>
    Public Sub alignHorizontalBottomto(ByVal setter As DDComponent)
        'moves all DD objects so their Bottom is in the same location as setter
        On Error GoTo errorHandler

        Dim dd As DDComponent
        Dim refComponentTop As Single

        If setter.ddSubComponent1 Is Me Then
            refComponentTop = setter.ddSubComponent1.componentTop
        End If

        Dim ddSubs As New Microsoft.VisualBasic.Collection
        For Each dd In selectedDDComponents()
            If Not dd.setter And Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            End If
        Next
        If ddSubs.Count > 0 Then
            Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)
        End If

        Dim ddsub As DDSubComponent
        For Each ddsub In ddSubs
            ddsub.componentTop = setter.ddSubComponent1.componentTop + setter.ddSubComponent1.componentHeight - ddsub.componentHeight - refComponentTop
        Next
        Dim i As Integer
        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignHorizontalBottomto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Centres each item on the setter on both axes, using the same formulas as
    ''' alignVerticalMiddleto and alignHorizontalMiddleto. Example: a setter at (100, 50) of size
    ''' 60×40 has its centre at (130, 70), so a 20×10 item goes to (120, 65).
    ''' </summary>
    Public Sub alignCenterto(ByVal setter As DDComponent)
        'moves all DD objects so their Center (both horizontal and vertical are in the same location as setter
        On Error GoTo errorHandler

        Dim dd As DDComponent
        Dim refComponentLeft, refComponentTop As Single

        If setter.ddSubComponent1 Is Me Then
            refComponentLeft = setter.ddSubComponent1.componentLeft
            refComponentTop = setter.ddSubComponent1.componentTop
        End If

        Dim ddSubs As New Microsoft.VisualBasic.Collection
        For Each dd In selectedDDComponents()
            If Not dd.setter And Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            End If
        Next
        If ddSubs.Count > 0 Then
            Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)
        End If

        Dim ddsub As DDSubComponent
        For Each ddsub In ddSubs
            ' Both coordinates are set in one assignment to componentLocation, unlike the
            ' single-axis methods, which write componentLeft or componentTop.
            ddsub.componentLocation(False) = New exactPoint(setter.ddSubComponent1.componentLeft + setter.ddSubComponent1.componentWidth / 2 - ddsub.componentWidth / 2 - refComponentLeft, setter.ddSubComponent1.componentTop + setter.ddSubComponent1.componentHeight / 2 - ddsub.componentHeight / 2 - refComponentTop)
        Next
        Dim i As Integer
        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignCenterto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Shared finish for every layout command. It sets metaFileValid to False, then calls
    ''' validateSettings(True) and updateBackground(True, False). Unlike deleteSelected, it does not
    ''' call Refresh.
    ''' </summary>
    Private Sub helpAlign()
        Me.metaFileValid = False
        Me.validateSettings(True)
        Me.updateBackground(True, False)
    End Sub
    ''' <summary>
    ''' Spacing needs at least one item to move. Without the canvas, the leftmost and rightmost (or
    ''' topmost and bottommost) items stay put as anchors, so three items are needed. With the
    ''' canvas selected, every item moves, so two are enough.
    ''' </summary>
    Public Function canExecuteAnEvenSpacingOperation() As Boolean
        Dim hasCanvas As Boolean = False
        Dim selectedComponents As Integer = 0
        For Each dd As DDComponent In selectedDDComponents()
            If TypeOf dd.ddSubComponent1 Is DDCanvas Then
                hasCanvas = True
            Else
                selectedComponents += 1
            End If
        Next
        ' Example: the canvas plus two items gives required 2 and returns True; two items without
        ' the canvas gives required 3 and returns False. The canvas is never counted in
        ' selectedComponents.
        Dim required As Integer = 3
        If hasCanvas Then required = 2
        If selectedComponents >= required Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Spreads the selected items across a horizontal span, either between the two outermost items
    ''' or across the whole canvas width when the canvas is selected. The inner items are placed one
    ''' by one in their current left-to-right order, with equal gaps between them, or at an even
    ''' step when they cannot fit.
    ''' </summary>
    Public Sub spaceHorizontal()
        'spaces the DD objects from MostLeft to MostRight
        On Error GoTo errorHandler

        ' Passing this guard means ddSubs holds at least two items, so ddSubs.Item(1) below always
        ' exists.
        If Not canExecuteAnEvenSpacingOperation() Then
            Exit Sub
        End If

        Dim freeSpace As Single
        Dim i As Integer
        Dim newComponentNextLeft As Single
        Dim xMostLeft As DDSubComponent
        Dim xMostRight As DDSubComponent
        Dim space As Single
        Dim largestSubComponent As Single
        Dim spacingType As spacingTypes = spacingTypes.equalSpacing
        Dim ddSubs As New Microsoft.VisualBasic.Collection
        Dim includeCanvas As Boolean = False


        'save the state of the existing ddcomponents
        For Each dd As DDComponent In selectedDDComponents()
            If Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            Else
                includeCanvas = True
            End If
        Next
        ' State is saved for every non-canvas item, including the outer anchors that will not
        ' move.
        Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)


        ' Both extremes start at the first item. With the canvas included they stay there, and the
        ' values they produce are overwritten below.
        xMostLeft = ddSubs.Item(1)
        xMostRight = ddSubs.Item(1)


        'get the most left and most right objects
        If Not includeCanvas Then
            For Each ddsub As DDSubComponent In ddSubs
                If xMostLeft.componentLeft > ddsub.componentLeft Then xMostLeft = ddsub
                ' The leftmost item is judged by its left edge and the rightmost by its right
                ' edge, so one wide item can be both. Strict comparisons keep the earlier item on
                ' ties.
                If xMostRight.componentLeft + xMostRight.componentWidth < ddsub.componentLeft + ddsub.componentWidth Then xMostRight = ddsub
            Next
        End If


        'remove the outter most objects so we can redistribute the inner objects
        Dim ddSubs2 As New Microsoft.VisualBasic.Collection
        Dim sumOfSubComponentWidths As Single
        'store all of the subcomponents except the outermost ones, and determin available space...
        For Each ddsub As DDSubComponent In ddSubs
            ' Without the canvas, the anchors are left out of ddSubs2 and only inner widths are
            ' summed. An item that is both leftmost and rightmost is excluded once, and the rest
            ' are spaced inside its span.
            If includeCanvas Or (Not xMostLeft Is ddsub And Not xMostRight Is ddsub) Then
                ddSubs2.Add(ddsub)
                sumOfSubComponentWidths += ddsub.componentWidth
            End If
        Next

        ' Defaults are for two distinct anchors: placement starts at the leftmost item's right
        ' edge, and the span runs from its left edge to the rightmost item's right edge.
        newComponentNextLeft = xMostLeft.componentLeft + xMostLeft.componentWidth
        freeSpace = Abs((xMostRight.componentLeft + xMostRight.componentWidth) - xMostLeft.componentLeft)
        If includeCanvas Then
            newComponentNextLeft = 0
            freeSpace = Me.getCanvas.componentWidth
        ElseIf xMostLeft Is xMostRight Then
            newComponentNextLeft = xMostLeft.componentLeft
            freeSpace = xMostLeft.componentWidth
        Else
            ' The anchors occupy part of the span, so their widths are added to what the gaps must
            ' leave room for.
            sumOfSubComponentWidths += xMostLeft.componentWidth + xMostRight.componentWidth
        End If

        'determing spacing
        i = ddSubs2.Count + 1
        ' With n inner items there are n + 1 gaps. Example: anchors at left 0 and left 90, each of
        ' width 10, give a span of 100. Inner items of width 20 and 20 bring the sum to 60, so
        ' space = 40 / 3 ≈ 13.33. The items then land at 23.33 and 56.67, and the second ends
        ' 13.33 short of 90.
        space = (freeSpace - sumOfSubComponentWidths) / i

        'if the space is negative, change the method to distribute all ibjects with the same amount of free space
        If space < 0 Then
            ' Distribute mode is chosen as soon as any inner item is narrower than the overlap per
            ' gap. When several items qualify, the recalculation repeats with the same inputs and
            ' gives the same start and space. If none qualifies, equal spacing is kept and the
            ' negative gaps make neighbours overlap.
            for each ddsub as ddsubcomponent in ddsubs2
                'check to see if this object is larger than the average amount of space
                If System.Math.Abs(space) > ddsub.componentWidth Then
                    spacingType = spacingTypes.distributeItemEvenly

                    'find out which is the largest Sub Component
                    'then recalc the space
                    'use the new space to place the objects
                    If Not includeCanvas And Not xMostLeft Is xMostRight Then newComponentNextLeft = xMostLeft.componentLeft
                    For Each ddsub2 As DDSubComponent In ddSubs2
                        'Find the largest object in the canvas
                        If largestSubComponent < ddsub2.componentWidth Then largestSubComponent = ddsub2.componentWidth
                    Next
                    ' Example: anchors at 0 and 90 with width 10 each, and inner widths 2 and 95.
                    ' The sum is 117, so space = −17 / 3 ≈ −5.67, which is wider than the 2-wide
                    ' item. The largest inner width is 95, so space becomes 5 / 3 ≈ 1.67 starting
                    ' from 0, and the items go to 1.67 and 3.33.
                    space = (freeSpace - largestSubComponent) / i
                End If
            next
        End If


        'rearange all components from left to right
        While (ddSubs2.count > 0)
            ' Each pass picks the remaining item with the smallest current left; ties go to the
            ' earlier one in the collection. The inner items therefore keep their existing
            ' left-to-right order.
            Dim mostLeft As Integer = 0
            for i = 1 to ddSubs2.count
                if i = 1 then
                    mostLeft = 1
                elseif DirectCast(ddSubs2.item(i), DDSubComponent).componentLeft < DirectCast(ddSubs2.item(mostLeft), DDSubComponent).componentLeft then
                    mostLeft = i
                end if
            next
            
            Dim tmp As DDSubComponent = DirectCast(ddSubs2.item(mostLeft), DDSubComponent)
            tmp.componentLeft = newComponentNextLeft + space
                
            ' Equal spacing advances past the placed item's width plus one gap. Distribute mode
            ' advances by the gap alone, so the items overlap at a constant step.
            if spacingType = DDCanvas.spacingTypes.equalSpacing then
                newComponentNextLeft = newComponentNextLeft + space + tmp.componentWidth
            else
                newComponentNextLeft = newComponentNextLeft + space
            end if

            ' Removing the placed item ensures each item is placed once and lets the While loop
            ' end.
            ddsubs2.Remove(mostLeft)
        End While

        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignHorizontalRightto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The same procedure as spaceHorizontal, applied to tops and heights. Example with the canvas
    ''' selected: a canvas of height 300 and items of height 50 and 100 give space = (300 − 150) / 3
    ''' = 50, so the tops become 50 and 150 and the second item ends 50 above the bottom.
    ''' </summary>
    Public Sub spaceVertical()
        'spaces the DD objects from TopMost to BottomMost
        On Error GoTo errorHandler

        If Not canExecuteAnEvenSpacingOperation() Then
            Exit Sub
        End If

        Dim spacingType As spacingTypes = spacingTypes.equalSpacing
        Dim i As Integer
        Dim newComponentNextVPos As Single
        Dim ddTopMost As DDSubComponent
        Dim ddBottomMost As DDSubComponent
        Dim space As Single
        Dim largestSubComponent As Single
        Dim freeSpace As Single
        Dim ddSubs As New Microsoft.VisualBasic.Collection
        Dim includeCanvas As Boolean = False


        'save the state of the existing ddcomponents
        For Each dd As DDComponent In selectedDDComponents()
            If Not TypeOf dd.ddSubComponent1 Is DDCanvas Then
                ddSubs.Add(dd.ddSubComponent1)
            Else
                includeCanvas = True
            End If
        Next
        Me.saveComponentsState(ddSubs, actionTypes.canvasChangeDDComponentState)


        ' Both extremes start at the first item, which exists because the guard requires at least
        ' two non-canvas items.
        ddTopMost = ddSubs.Item(1)
        ddBottomMost = ddSubs.Item(1)

        'get the top most and bottom most objects
        If Not includeCanvas Then
            For Each ddsub As DDSubComponent In ddSubs
                If ddTopMost.componentTop > ddsub.componentTop Then ddTopMost = ddsub
                ' The bottommost item is judged by its bottom edge, the topmost by its top edge.
                If ddBottomMost.componentTop + ddBottomMost.componentHeight < ddsub.componentTop + ddsub.componentHeight Then ddBottomMost = ddsub
            Next
        End If

        'remove the outter most objects so we can redistribue the inner objects
        Dim ddSubs2 As New Microsoft.VisualBasic.Collection
        Dim sumOfSubComponentHeights As Single
        'store all of the subcomponents except the outermost ones, and determin available space...
        For Each ddsub As DDSubComponent In ddSubs
            If includeCanvas Or (Not ddTopMost Is ddsub And Not ddBottomMost Is ddsub) Then
                ddSubs2.Add(ddsub)
                sumOfSubComponentHeights += ddsub.componentHeight
            End If
        Next

        ' Placement starts at the topmost item's bottom edge; the span runs from its top to the
        ' bottommost item's bottom.
        newComponentNextVPos = ddTopMost.componentTop + ddTopMost.componentHeight
        freeSpace = Abs((ddBottomMost.componentTop + ddBottomMost.componentHeight) - ddTopMost.componentTop)
        If includeCanvas Then
            newComponentNextVPos = 0
            freeSpace = Me.getCanvas.componentHeight
        ElseIf ddTopMost Is ddBottomMost Then
            newComponentNextVPos = ddTopMost.componentTop
            freeSpace = ddTopMost.componentHeight
        Else
            sumOfSubComponentHeights += ddTopMost.componentHeight + ddBottomMost.componentHeight
        End If

        'determing spacing
        i = ddSubs2.Count + 1
        ' n inner items leave n + 1 gaps, as in spaceHorizontal.
        space = (freeSpace - sumOfSubComponentHeights) / i

        'if the space is negative, change the method to distribute all ibjects with thae same amount of free space
        If space < 0 Then
            ' Distribute mode applies when some inner item is shorter than the overlap per gap.
            ' The recomputed start and space are identical whichever item triggers it.
            For Each ddsub As DDSubComponent In ddSubs2
                If System.Math.Abs(space) > ddsub.componentHeight Then
                    spacingType = spacingTypes.distributeItemEvenly

                    'find out which is the largest Sub Component
                    'then recalc the space
                    'use the new space to place the objects
                    If Not includeCanvas And Not ddTopMost Is ddBottomMost Then newComponentNextVPos = ddTopMost.componentTop
                    For Each ddsub2 As DDSubComponent In ddSubs2
                        'Find the largest object in the canvas
                        If largestSubComponent < ddsub2.componentHeight Then largestSubComponent = ddsub2.componentHeight
                    Next
                    space = (freeSpace - largestSubComponent) / i
                End If
            Next
        End If


        'rearange all components from top to bottom
        While (ddSubs2.Count > 0)
            Dim mostTop As Integer = 0
            ' Picks the remaining item with the smallest current top, so the vertical order is
            ' preserved; ties go to the earlier item.
            For i = 1 To ddSubs2.Count
                If i = 1 Then
                    mostTop = 1
                ElseIf DirectCast(ddSubs2.Item(i), DDSubComponent).componentTop < DirectCast(ddSubs2.Item(mostTop), DDSubComponent).componentTop Then
                    mostTop = i
                End If
            Next

            Dim tmp As DDSubComponent = DirectCast(ddSubs2.Item(mostTop), DDSubComponent)
            tmp.componentTop = newComponentNextVPos + space

            ' Equal spacing steps past the item's height plus the gap; distribute mode steps by
            ' the gap alone.
            If spacingType = DDCanvas.spacingTypes.equalSpacing Then
                newComponentNextVPos = newComponentNextVPos + space + tmp.componentHeight
            Else
                newComponentNextVPos = newComponentNextVPos + space
            End If

            ddSubs2.Remove(mostTop)
        End While

        For i = 1 To ddSubs.Count
            ddSubs.Remove(1)
        Next
        ddSubs = Nothing

        Me.helpAlign()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:alignVerticalRightto", False, True, 0, Nothing)
    End Sub
#End Region 'Layout Algorithms
    '**********************************************************************************************************************************
    Public Sub unSelectAll()
        'Makes all objects non selected
        On Error GoTo errorHandler

        ' mIsLineSelected is cleared before the early exit, so it is reset even when nothing is
        ' selected.
        mIsLineSelected = False

        ' With nothing selected, the method returns without touching metaFileValid or raising
        ' SelectedObjectChange.
        If Me.selectedDDComponents.Count = 0 Then Exit Sub

        'make myself non selected
        If Me.parentDDComponent().Selected Then Me.parentDDComponent().Selected = False

        ' Every selected component is deselected. Only non-canvas ones also get Visible set to
        ' False; the canvas's own component keeps its visibility.
        Dim ddsub As DDComponent
        For Each ddsub In selectedDDComponents()
            If ddsub.Selected Then
                ddsub.Selected = False
            End If
            If Not TypeOf ddsub.ddSubComponent1 Is DDCanvas Then
                ddsub.Visible = False
            End If
        Next
        ' The redraw flag and the event are set once, after all components have been changed.
        metaFileValid = False
        RaiseEvent SelectedObjectChange()


        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:unSelectAll", False, True, 0, Nothing)
    End Sub
    Public Sub deleteSelected()
        'takes out all objects that are selected
        On Error GoTo errorHandler

        mIsLineSelected = False

        ' Deletion targets are collected first, so deleteMe runs outside the loop over
        ' selectedDDComponents(). The canvas is never deleted.
        Dim ddSubsToDelete As New Microsoft.VisualBasic.Collection

        For Each ddsub As DDComponent In selectedDDComponents()
            If Not TypeOf ddsub.ddSubComponent1 Is DDCanvas Then
                ddSubsToDelete.Add(ddsub.ddSubComponent1)
            End If
        Next

        'Save state for undo
        If ddSubsToDelete.Count > 0 Then
            ' State is saved before any deleteMe call, while the items still exist. It uses the
            ' canvasAddDDComponent action type rather than the change-state type used by the
            ' layout commands.
            Me.saveComponentsState(ddSubsToDelete, actionTypes.canvasAddDDComponent)
        End If

        For Each ddsub As DDSubComponent In ddSubsToDelete
            ' ActionOccured is raised before each item's deleteMe, so NodeName is read while the
            ' item is still intact.
            RaiseEvent ActionOccured("Deleting " + ddsub.NodeName)
            ddsub.deleteMe()
        Next

        Dim i As Integer
        For i = 1 To ddSubsToDelete.Count
            ddSubsToDelete.Remove(1)
        Next
        ddSubsToDelete = Nothing

        ' Unlike helpAlign, this passes False as the first argument to updateBackground and also
        ' calls Refresh. SelectedObjectChange is raised only after the redraw.
        Me.metaFileValid = False
        Me.validateSettings(True)
        Me.updateBackground(False, False)
        Me.Refresh()

        RaiseEvent SelectedObjectChange()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDCanvas:deleteSelected", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Returns the component under a point, plus the handle hit if that component is selected.
    ''' Candidates are compared in layeredDDComponents() order. A handle hit outranks a body hit,
    ''' and among body hits the smaller area wins.
    ''' </summary>
    Public Function getComponentOverLocation(ByVal dx As Single, ByVal dy As Single) As ClickedVirtualControl
        ' Scroll offsets are in pixels and are scaled by zoom before being added. Example: scrollX
        ' 50 at zoom 2 turns dx 10 into 110, in the same space as dd.left and dd.top.
        dx += Me.DesignSpaceParent.ScrollX_Offset_px * Me.zoom
        dy += Me.DesignSpaceParent.ScrollY_Offset_px * Me.zoom
        Dim retVal As DDComponent = Nothing
        Dim handleTypeSelectedHit As ClickedVirtualControl.HandleTypes = ClickedVirtualControl.HandleTypes.None

        For Each dd As DDComponent In Me.layeredDDComponents()
            Dim ddLeft As Single = dd.left
            Dim ddTop As Single = dd.top
            Dim ddWidth As Single = dd.width
            Dim ddHeight As Single = dd.height

            If dd.isLine Then
                Dim ddline As DDLine = dd.ddSubComponent1
                If ddline.isVertical Then
                ElseIf ddline.isHorizontal Then
                End If
            End If

            'Find out if the click is inside...if it is, return the sub who's z-index is highest
            If ddLeft + 1 < dx And ddLeft + ddWidth + 1 > dx Then
                ' Combined with the test above, a point counts only strictly between left + 1 and
                ' left + width + 1. Example: for left 10 and width 20, dx must be just over 11 and
                ' just under 31. The vertical axis works the same way.
                If ddTop + 1 < dy And ddTop + ddHeight + 1 > dy Then
                    'the is the current candidate for being active, is it the first, or the smallest size?
                    Dim currentHandleClicked As ClickedVirtualControl.HandleTypes = ClickedVirtualControl.HandleTypes.None

                    'because clicking on a handel should give you that componets actions handles, regardless whether or not
                    'the obj is selected, the find Handle hit code must be before the selected criteria

                    If dd.Selected Then
                        'What handle?
                        If dd.isLine And dx > dd.originPoint.Location.X And dx < dd.originPoint.Location.X + dd.originPoint.Width And dy > dd.originPoint.Location.Y And dy < dd.originPoint.Location.Y + dd.originPoint.Height Then
                            ' On a selected line, the originPoint and endPoint rectangles are
                            ' tested before any box handle, so the endpoints win where the zones
                            ' overlap.
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.originPointLineHandle
                        ElseIf dd.isLine And dx > dd.endPoint.Location.X And dx < dd.endPoint.Location.X + dd.endPoint.Width And dy > dd.endPoint.Location.Y And dy < dd.endPoint.Location.Y + dd.endPoint.Height Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.endPointLineHandle
                        ElseIf dx < ddLeft + dd.ldd.Width And dy <= ddTop + dd.ldd.Height Then
                            ' Box handles are sized by dd.ldd's Width and Height. Corners are
                            ' tested before edge midpoints, so where the zones overlap on a small
                            ' item, the corner wins.
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.TopLeftHandle
                        ElseIf dy <= ddTop + dd.ldd.Height And ddLeft + ddWidth - dx <= (dd.ldd.Width / 2) Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.TopRightHandle
                        ElseIf ddLeft + ddWidth - (dd.ldd.Width / 2) - 1 <= dx And ddTop + ddHeight - (dd.ldd.Height / 2) - 1 <= dy Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.BottomRightHandle
                        ElseIf dx > ddLeft + 2 And dx < ddLeft + dd.ldd.Width And ddTop + ddHeight - (dd.ldd.Height / 2) - 1 <= dy Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.BottomLeftHandle
                        ElseIf ddLeft + (ddWidth / 2) - (dd.ldd.Width / 2) < dx And ddLeft + (ddWidth / 2) + (dd.ldd.Width / 2) >= dx And dy <= ddTop + dd.ldd.Height Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.TopHandle
                        ElseIf dx < ddLeft + dd.ldd.Width And ddTop + (ddHeight / 2) - (dd.ldd.Height / 2) <= dy And ddTop + (ddHeight / 2) + (dd.ldd.Height / 2) >= dy Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.LeftHandle
                        ElseIf ddLeft + (ddWidth / 2) - (dd.ldd.Width / 2) < dx And ddLeft + (ddWidth / 2) + (dd.ldd.Width / 2) >= dx And ddTop + ddHeight - (dd.ldd.Height / 2) - 1 <= dy Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.BottomHandle
                        ElseIf ddTop + (ddHeight / 2) - (dd.ldd.Height / 2) <= dy And ddTop + (ddHeight / 2) + (dd.ldd.Height / 2) >= dy And ddLeft + ddWidth - (dd.ldd.Width / 2) - 1 <= dx Then
                            currentHandleClicked = ClickedVirtualControl.HandleTypes.RightHandle
                        End If
                    End If

                    ' The first component hit becomes the candidate, whatever its size.
                    If retVal Is Nothing Then
                        retVal = dd
                        handleTypeSelectedHit = currentHandleClicked
                    ElseIf (retVal.Width * retVal.Height >= dd.width * dd.height) And handleTypeSelectedHit = ClickedVirtualControl.HandleTypes.None Or currentHandleClicked <> ClickedVirtualControl.HandleTypes.None And handleTypeSelectedHit = ClickedVirtualControl.HandleTypes.None Then
                        retVal = dd
                        handleTypeSelectedHit = currentHandleClicked
                    End If
                End If
            End If
        Next

        ' If nothing was hit, this returns a Nothing component with HandleTypes.None.
        Return New ClickedVirtualControl(retVal, handleTypeSelectedHit)
    End Function
#Region "graphics"
    ''' <summary>
    ''' Reads through getCanvasGraphicsGDI, so the zoom and size checks run, and keeps the result in
    ''' canvasGraphics.
    ''' </summary>
    Private ReadOnly Property getCanvasGraphics() As Graphics
        Get
            canvasGraphics = getCanvasGraphicsGDI()
            Return canvasGraphics
        End Get
    End Property
    ''' <summary>
    ''' Flushes without disposing, so the cached Graphics remains usable for later draws.
    ''' </summary>
    Private Sub ReleaseCanvasGraphics()
        ' What was drawn on the shared canvas Graphics shows only once it is flushed (seen under Mono).
        If canvasGraphicsGDI IsNot Nothing Then canvasGraphicsGDI.Flush(Drawing2D.FlushIntention.Sync)
    End Sub
    ''' <summary>
    ''' Creates the on-screen Graphics lazily with CreateGraphics and records the zoom, width and
    ''' height it was made at. A change in any of these makes the next read dispose the old object
    ''' and create a new one. Callers must not dispose the result themselves;
    ''' ReleaseCanvasGraphicsGDI does that and clears the field.
    ''' </summary>
    Public ReadOnly Property getCanvasGraphicsGDI() As Graphics
        Get
            'Only dispose GDI if it's made from CreateGraphics, if it's from a bmp, free it anytime
            If canvasGraphicsGDI Is Nothing Then
                canvasGraphicsGDIGoodAtZoom = Me.zoom
                canvasGraphicsGDI = Me.CreateGraphics
                cachedWidthofMe = Me.width
                cachedHeightofMe = Me.height
            Else
                ' Zoom is checked first; both branches rebuild in the same way and re-record all
                ' three values.
                If canvasGraphicsGDIGoodAtZoom <> Me.zoom Then
                    canvasGraphicsGDIGoodAtZoom = Me.zoom
                    canvasGraphicsGDI.Dispose()
                    canvasGraphicsGDI = Me.CreateGraphics
                    cachedWidthofMe = Me.width
                    cachedHeightofMe = Me.height
                ElseIf cachedWidthofMe <> Me.width Or cachedHeightofMe <> Me.height Then
                    canvasGraphicsGDIGoodAtZoom = Me.zoom
                    canvasGraphicsGDI.Dispose()
                    canvasGraphicsGDI = Me.CreateGraphics
                    cachedWidthofMe = Me.width
                    cachedHeightofMe = Me.height
                End If
            End If
            Return canvasGraphicsGDI

        End Get
    End Property
    ''' <summary>
    ''' Same caching scheme as getCanvasGraphicsGDI, but draws into mDoubleBackGroundBMP. The
    ''' Graphics stays tied to the bitmap held when it was made and is rebuilt only when zoom or the
    ''' control's width or height changes.
    ''' </summary>
    Public ReadOnly Property getCanvasOffscreenGraphicsGDI() As Graphics
        Get
            If canvasOffscreenGraphicsGDI Is Nothing Then
                canvasOffscreenGraphicsGDIGoodAtZoom = Me.zoom
                canvasOffscreenGraphicsGDI = System.Drawing.Graphics.FromImage(mDoubleBackGroundBMP)
                cachedWidthofMeOffscreen = Me.width
                cachedHeightofMeOffscreen = Me.height
            Else
                If canvasOffscreenGraphicsGDIGoodAtZoom <> Me.zoom Then
                    canvasOffscreenGraphicsGDIGoodAtZoom = Me.zoom
                    canvasOffscreenGraphicsGDI.Dispose()
                    canvasOffscreenGraphicsGDI = System.Drawing.Graphics.FromImage(mDoubleBackGroundBMP)
                    cachedWidthofMeOffscreen = Me.width
                    cachedHeightofMeOffscreen = Me.height
                ElseIf cachedWidthofMeOffscreen <> Me.width Or cachedHeightofMeOffscreen <> Me.height Then
                    canvasOffscreenGraphicsGDIGoodAtZoom = Me.zoom
                    canvasOffscreenGraphicsGDI.Dispose()
                    canvasOffscreenGraphicsGDI = System.Drawing.Graphics.FromImage(mDoubleBackGroundBMP)
                    cachedWidthofMeOffscreen = Me.width
                    cachedHeightofMeOffscreen = Me.height
                End If
            End If
            Return canvasOffscreenGraphicsGDI

        End Get
    End Property
    ''' <summary>
    ''' Disposes the cached on-screen Graphics and sets the field to Nothing, so the next
    ''' getCanvasGraphicsGDI read creates a fresh one. The offscreen Graphics is left as it is.
    ''' </summary>
    Public Sub ReleaseCanvasGraphicsGDI()
        'Only dispose GDI if it's made from CreateGraphics, if it's from a bmp, free it anytime
        If canvasGraphicsGDI IsNot Nothing Then
            canvasGraphicsGDI.Dispose()
        End If
        canvasGraphicsGDI = Nothing
    End Sub

#End Region
#End Region 'Functions and Subs
    '**********************************************************************************************************************************

End Class
