' Routes the Edit, View and Tools commands of the main window to the label designer inside
' whichever MDI child is active, whether they come from classic menu items or ribbon buttons.
' Nearly every handler follows one pattern. It quits when no child is active and acts only when
' that child is a frmMidaDexDocument. It then reaches down through DesignSpace1, LabelComponent1
' and DDCanvas1, and sends any runtime error to errorOut with a handler name. The shared clipboard
' field lets a copy in one document feed a paste into another. The view and data-set routines copy
' document state into paired menu and ribbon controls so that both stay in step.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Xml
Imports System.Globalization

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

#Region "Locals"
    ''' <summary>
    ''' Holds the XML node produced by the last copy. It lives on the main form rather than on a
    ''' document, so it outlives the document it came from and can be pasted into any open document.
    ''' It stays Nothing until the first copy made with a selection, and paste does nothing until
    ''' then.
    ''' </summary>
    Public globalxmlClipboard As XmlNode
#End Region

#Region "Edit Add Item"
    ''' <summary>
    ''' The menu item and the ribbon button are both wired to this handler, so the two entry points
    ''' behave identically; the canvas builds the barcode item itself.
    ''' </summary>
    Private Sub miEditAddItemBarcodeRSS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAddItemBarcodeRSS.Click, ribButInsertRSSBarcode.Click
        ' Any runtime error in the body jumps to ErrHand, which reports through errorOut instead
        ' of letting the exception escape the click event; every handler below repeats this shape.
        On Error GoTo ErrHand
        ' With no active child there is nothing to edit; other kinds of child form fail the TypeOf
        ' test below and are ignored the same way.
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.aDDBarCode_Databar()
        End If
        ' Leaving here is needed so that a successful run does not fall through into the error
        ' label and report an error that never happened.
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAddItemBarcodeRSS_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Three controls, including the diagonal menu item, share this handler; addLine is called with
    ''' no angle, unlike the horizontal and vertical handlers below, which pass one.
    ''' </summary>
    Private Sub miEditAddItemLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAddItemLineDiagonal.Click, ribButInsertLine.Click, miEditAddItemLine.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.addLine()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAddItemLine_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Passes angle_0 for a horizontal line; the vertical handler below differs only by passing
    ''' angle_90, so a change to line creation usually belongs in all three line handlers.
    ''' </summary>
    Private Sub miEditAddItemLineHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertLineHorizontal.Click, miHorizontalLine.Click, miEditAddItemLineHorizontal.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.addLine(RotationAngles.angle_0)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAddItemLine_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemLineVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertLineVertical.Click, miVerticalLine.Click, miEditAddItemLineVertical.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.addLine(RotationAngles.angle_90)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAddItemLine_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The rectangle handler below is identical apart from DDShapes.Rectangle, so a change to how
    ''' shapes are added belongs in both.
    ''' </summary>
    Private Sub miEditAddItemShapeEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertEllipse.Click, miEditAddItemShapeEllipse.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            Dim xml As System.Xml.XmlNode = Nothing
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.addShape(xml, DDShapes.Ellipse, True)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAddItemShapeEllipse_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemShapeRectangle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertRectangle.Click, miEditAddItemShapeRectangle.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            Dim xml As System.Xml.XmlNode = Nothing
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.addShape(xml, DDShapes.Rectangle, True)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAddItemShapeRectangle_Click", False, True, 0, Nothing)
    End Sub

#End Region

#Region "Edit Rotation"
    ''' <summary>
    ''' Rotation acts on the current selection of the canvas; a flip is a half turn, passed as
    ''' angle_180.
    ''' </summary>
    Private Sub miEditRotateFlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditRotateFlip.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.rotateSelected(RotationAngles.angle_180)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditRotateFlip_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' A clockwise quarter turn is passed as angle_90; the counterclockwise handler passes
    ''' angle_270, three quarter turns the same way, which ends where a 90 degree counterclockwise
    ''' turn would.
    ''' </summary>
    Private Sub miEditRotateClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditRotateClockwise.Click, ribButRotateRight.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.rotateSelected(RotationAngles.angle_90)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditRotateClockwise_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditRotateCounterClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditRotateCounterClockwise.Click, ribButRotateLeft.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.rotateSelected(RotationAngles.angle_270)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditRotateCounterClockwise_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Order"
    ''' <summary>
    ''' Front and back call bringSelectedToFront and sendSelectedToBack, while the forward and
    ''' backward handlers below call the separate bringSelectedForeward and sendSelectedBackward.
    ''' Each ribbon command has both a plain button and a dropdown entry wired to the same handler.
    ''' </summary>
    Private Sub miOrderBringFront_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOrderBringFront.Click, ribButBringFront_dropdown.Click, ribButBringFront.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.bringSelectedToFront()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miOrderBringFront_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditOrderSendBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditOrderSendBack.Click, ribButSendBack.Click, ribButSendBack_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.sendSelectedToBack()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditOrderSendBack_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Only ribbon controls raise this handler and its backward partner; unlike front and back,
    ''' neither has a menu item in its Handles list.
    ''' </summary>
    Private Sub miOrderBringForeward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButBringForward.Click, ribButBringForward_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.bringSelectedForeward()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miOrderBringForeward_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditOrderSendBackward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButSendBackward.Click, ribButSendBackward_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.sendSelectedBackward()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditOrderSendBackward_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Alignment"
#Region "Horizontal Alignment"
    ''' <summary>
    ''' Alignment needs a reference, so the primary selected component is passed in and the
    ''' selection lines up with it. The Count test keeps getPrimarySelectedComponent from being
    ''' asked for when nothing is selected, and the same guard repeats in each alignment handler.
    ''' </summary>
    Private Sub miEditAlignHorizontalTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAlignHorizontalTop.Click, ribButAlignTop.Click, ribButAlignTop_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .alignHorizontalTopto(.getPrimarySelectedComponent())
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAlignHorizontalTop_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The horizontal region covers top, middle and bottom, and the vertical region that follows
    ''' covers left, middle and right; each is a separate canvas method taking the same reference
    ''' component.
    ''' </summary>
    Private Sub miEditAlignHorizontalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAlignHorizontalMiddle.Click, ribButAlignMiddle.Click, ribButAlignMiddle_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .alignHorizontalMiddleto(.getPrimarySelectedComponent())
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAlignHorizontalMiddle_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAlignHorizontalBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAlignHorizontalBottom.Click, ribButAlignBottom.Click, ribButAlignBottom_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .alignHorizontalBottomto(.getPrimarySelectedComponent())
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAlignHorizontalBottom_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Vertical Alignment"
    Private Sub miEditAlignVerticalLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAlignVerticalLeft.Click, ribButAlignLeft.Click, ribButAlignLeft_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .alignVerticalLeftto(.getPrimarySelectedComponent())
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAlignVerticalLeft_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The menu item is named VerticalMiddle while the ribbon controls are named AlignCenter; both
    ''' reach alignVerticalMiddleto, which is separate from alignCenterto in the handler further
    ''' down.
    ''' </summary>
    Private Sub miEditAlignVerticalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAlignVerticalMiddle.Click, ribButAlignCenter.Click, ribButAlignCenter_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .alignVerticalMiddleto(.getPrimarySelectedComponent())
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAlignVerticalMiddle_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAlignVerticalRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAlignVerticalRight.Click, ribButAlignRight.Click, ribButAlignRight_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .alignVerticalRightto(.getPrimarySelectedComponent())
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAlignVerticalRight_Click", False, True, 0, Nothing)
    End Sub
#End Region


    ''' <summary>
    ''' Aligns to the primary component through alignCenterto. Only the dropdown ribbon entry and
    ''' the menu item are wired here, and no plain ribbon button is.
    ''' </summary>
    Private Sub miEditAlignCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEditAlignCenter.Click, ribButAlignBoth_dropdown.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .alignCenterto(.getPrimarySelectedComponent())
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditAlignCenter_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Spacing"
    ''' <summary>
    ''' Spacing needs three or more selected components, so the Count &gt; 2 test silently ignores
    ''' the click otherwise. With two items there is only one gap and nothing to even out; for
    ''' example, three selected items run spaceHorizontal, while two do nothing.
    ''' </summary>
    Private Sub miEditSpacingHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditSpacingHorizontal.Click, ribButSpacingHorizontal.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 2 Then
                    .spaceHorizontal()
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditSpacingHorizontal_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' This is the vertical counterpart, with the same minimum of three selected items before
    ''' spaceVertical runs.
    ''' </summary>
    Private Sub miEditSpacingVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditSpacingVertical.Click, ribButSpacingVertically.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 2 Then
                    .spaceVertical()
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditSpacingHorizontal_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Select All"
    ''' <summary>
    ''' Selects every component on the canvas, after which copy, delete, alignment and spacing all
    ''' act on the whole label.
    ''' </summary>
    Private Sub miEditSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditSelectAll.Click, ribButSelectAll.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.selectAll()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditSelectAll_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Copy"
    ''' <summary>
    ''' Copy only replaces the clipboard when something is selected, so clicking Copy with an empty
    ''' selection keeps the previous content available for paste.
    ''' </summary>
    Private Sub miEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditCopy.Click, ribButCopy.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    ' The canvas turns the selection into an XmlNode, and that node is what gets
                    ' stored. Because paste takes the node and not live components, it can be
                    ' pasted into a different document.
                    globalxmlClipboard = .copy()
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditCopy_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Paste"
    ''' <summary>
    ''' Both guards must pass: a document must be active and a copy must already have happened. The
    ''' clipboard is not cleared after pasting, so repeated pastes reuse the same node.
    ''' </summary>
    Private Sub miEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditPaste.Click, ribButPaste.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            If globalxmlClipboard Is Nothing Then Exit Sub
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.paste(globalxmlClipboard)
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditPaste_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Undo"
    ''' <summary>
    ''' Undo and redo go to DesignSpace1 rather than to the canvas, so each document form's own
    ''' design space receives the request; the quick-access toolbar buttons are wired here as well.
    ''' </summary>
    Private Sub miEditUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditUndo.Click, ribButUndo.Click, ribButQuickAccessUndo.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.undo()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditUndo_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Redo"
    Private Sub miEditRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditRedo.Click, ribButQuickAccessRedo.Click, ribButRedo.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.redo()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditRedo_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Edit Delete"
    ''' <summary>
    ''' Deletes the current canvas selection; the ribbon panel's own click is routed here too,
    ''' alongside the menu item and the ribbon button.
    ''' </summary>
    Private Sub miEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditDelete.Click, ribButDelete.Click, ribPanelDelete.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.deleteSelected()
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditDelete_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Alter label Properties"
    ''' <summary>
    ''' With a selection, the property window of the primary selected component's DdSubComponent1
    ''' opens. With no selection, the canvas's own property window opens instead, but only while the
    ''' canvas is visible.
    ''' </summary>
    Private Sub miEditProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditProperties.Click, ribButProperties.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With oVbForm.DesignSpace1.LabelComponent1.DDCanvas1
                If .selectedDDComponents().Count > 0 Then
                    .getPrimarySelectedComponent.DdSubComponent1.showPropertyWindow()
                Else
                    If .Visible = False Then Exit Sub
                    .showPropertyWindow()
                End If
            End With
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miEditProperties_Click", False, True, 0, Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' Brings the View menu and ribbon into line with the active document. The panels start hidden
    ''' and are shown, with their checks set from DesignSpace1, only when a design document is
    ''' active. Ribbon1_ActiveTabChanged also calls this with Nothing arguments whenever the View
    ''' tab is opened.
    ''' </summary>
    Private Sub miView_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miView.Select
        On Error GoTo ErrHand
        ' The measurement and zoom panels are hidden first, so every path that is not a document
        ' leaves them hidden without repeating these lines.
        ribPanelMeasurement.Visible = False
        ribPanelZoom2.Visible = False
        If Me.ActiveMdiChild Is Nothing Then
            miViewUnitsInCentimeters.Checked = False
            miViewUnitsInInches.Checked = False
            miViewShowGridLines.Checked = False

            ribButMeasureInches.Checked = False
            ribButMeasureCM.Checked = False
            ribCbShowGridLines.Checked = False
            ' This early exit also skips showMenuStates, so with no child open the menu states are
            ' not refreshed by this routine.
            Exit Sub
        End If
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            ribPanelMeasurement.Visible = True
            ribPanelZoom2.Visible = True
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            ' The unit decides which of the inch and centimeter controls is checked; the menu item
            ' and the ribbon button for each unit are set together here so they never disagree.
            Select Case oVbForm.DesignSpace1.units()
                Case supportedUnits.inch
                    miViewUnitsInCentimeters.Checked = False
                    miViewUnitsInInches.Checked = True

                    ribButMeasureCM.Checked = False
                    ribButMeasureInches.Checked = True
                Case supportedUnits.cm
                    miViewUnitsInCentimeters.Checked = True
                    miViewUnitsInInches.Checked = False

                    ribButMeasureCM.Checked = True
                    ribButMeasureInches.Checked = False
                Case Else
                    ' Any unit other than inch or cm shows a message box and leaves the unit
                    ' checks as they were; the grid line state below is still refreshed.
                    MsgBox("Unsupported Units (frmMidaDexMain:miView_Select)", MsgBoxStyle.Critical)
            End Select

            ' The canvas holds the grid line state; the menu item copies it and the ribbon
            ' checkbox then copies the menu item.
            miViewShowGridLines.Checked = oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.showGridLines

            ribCbShowGridLines.Checked = miViewShowGridLines.Checked
        Else
            ' Another kind of child is active, so every check is cleared to keep state from an
            ' earlier document from showing.
            miViewUnitsInCentimeters.Checked = False
            miViewUnitsInInches.Checked = False
            miViewShowGridLines.Checked = False

            ribButMeasureCM.Checked = False
            ribButMeasureInches.Checked = False
            ribCbShowGridLines.Checked = False
        End If
        ' The sender is passed straight through, so it is Nothing when this routine runs from the
        ' tab change rather than from the menu.
        showMenuStates(sender, miView)
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miView_Select", False, True, 0, Nothing)
    End Sub

#Region "Zoom"
    ''' <summary>
    ''' DesignSpace1 changes the zoom first; the status bar text and both enabled flags are then
    ''' derived from the new Zoom value.
    ''' </summary>
    Private Sub miViewZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewZoomIn.Click, ribButZoomIn.Click, ribButZoomIn2.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.zoomIn()
            ' The percentage is truncated, not rounded. Zoom*100 becomes a string in the current
            ' culture and is split on that culture's decimal separator, keeping the part before
            ' it. For Zoom 1.255 this gives "125.5" or "125,5", then "Zoom: 125%"; a whole value
            ' such as 150 has no separator and passes through unchanged.
            oVbForm.sbPnlZoom.Text = "Zoom: " & Split(CStr(oVbForm.DesignSpace1.Zoom * 100), CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0) & "%"
            ' The limits are tested by exact equality, so zooming in is disabled only when Zoom
            ' lands exactly on MaxZoomRatio. The zoom-out flag is recomputed as well, so it turns
            ' back on once a zoom in has left MinZoomRatio.
            If oVbForm.DesignSpace1.Zoom = DesignSpace.MaxZoomRatio Then
                zoomInEnabled = False
            Else
                zoomInEnabled = True
            End If
            If oVbForm.DesignSpace1.Zoom = DesignSpace.MinZoomRatio Then
                zoomOutEnabled = False
            Else
                zoomOutEnabled = True
            End If
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miViewZoomIn_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' This mirrors zoom in; both flags are recomputed after every step in either direction, so
    ''' zoom in becomes available again as soon as this step leaves the maximum.
    ''' </summary>
    Private Sub miViewZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewZoomOut.Click, ribButZoomOut.Click, ribButZoomOut2.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            oVbForm.DesignSpace1.zoomOut()
            oVbForm.sbPnlZoom.Text = "Zoom: " & Split(CStr(oVbForm.DesignSpace1.Zoom * 100), CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0) & "%"
            If oVbForm.DesignSpace1.Zoom = DesignSpace.MaxZoomRatio Then
                zoomInEnabled = False
            Else
                zoomInEnabled = True
            End If
            If oVbForm.DesignSpace1.Zoom = DesignSpace.MinZoomRatio Then
                zoomOutEnabled = False
            Else
                zoomOutEnabled = True
            End If
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miViewZoomOut_Click", False, True, 0, Nothing)
    End Sub

#End Region

#Region "Measurement Mode"
    ''' <summary>
    ''' The menu and ribbon checks are set as a pair before the unit changes, and the centimeter
    ''' handler below does the same with the roles swapped; miView_Select later reads
    ''' DesignSpace1.units back to rebuild these checks.
    ''' </summary>
    Private Sub miViewUnitsInInches_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewUnitsInInches.Click, ribButMeasureInches.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            miViewUnitsInInches.Checked = True
            miViewUnitsInCentimeters.Checked = False

            ribButMeasureInches.Checked = True
            ribButMeasureCM.Checked = False
            oVbForm.DesignSpace1.units = supportedUnits.inch
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miViewUnitsInInches_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miViewUnitsInCentimeters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewUnitsInCentimeters.Click, ribButMeasureCM.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            miViewUnitsInCentimeters.Checked = True
            miViewUnitsInInches.Checked = False

            ribButMeasureInches.Checked = False
            ribButMeasureCM.Checked = True

            oVbForm.DesignSpace1.units = supportedUnits.cm
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miViewUnitsInCentimeters_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Show Grid Lines"
    ''' <summary>
    ''' The menu item's Checked flag is the single source of the grid line state: it is flipped,
    ''' copied to the ribbon checkbox, then pushed to the canvas, so clicking either control toggles
    ''' both. For example, with grid lines off, clicking the ribbon box sets the menu item to True,
    ''' the ribbon box to True, and the canvas to show lines.
    ''' </summary>
    Private Sub miViewShowGridLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewShowGridLines.Click, ribCbShowGridLines.Click
        On Error GoTo ErrHand
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            miViewShowGridLines.Checked = Not miViewShowGridLines.Checked
            ribCbShowGridLines.Checked = miViewShowGridLines.Checked
            oVbForm.DesignSpace1.LabelComponent1.DDCanvas1.showGridLines = miViewShowGridLines.Checked
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:miViewShowGridLines_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Tools Externl Data"
    ''' <summary>
    ''' Refreshes the context-dependent controls only for the tab just opened: the Tools tab
    ''' rebuilds the data-set commands, and the View tab reruns the View refresh with no sender.
    ''' </summary>
    Private Sub Ribbon1_ActiveTabChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ribbon1.ActiveTabChanged
        If Ribbon1.ActiveTab Is ribTabTools Then
            updateContextDependentDataSetOptions()
        ElseIf Ribbon1.ActiveTab Is ribTabView Then
            miView_Select(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' On the classic menu path, the data-set items are updated before showMenuStates works on the
    ''' menu.
    ''' </summary>
    Private Sub miToolsDataSets_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToolsDataSets.Select
        updateContextDependentDataSetOptions()
        showMenuStates(sender, miToolsDataSets)
    End Sub

    ''' <summary>
    ''' Decides which data-set commands show on both the Tools menu and the ribbon, based on the
    ''' open external data editors and the active child's linked data. Being Public, it can also be
    ''' called from outside this form.
    ''' </summary>
    Public Sub updateContextDependentDataSetOptions()
        On Error GoTo ErrHand
        ' Create and Link stay available only while no external data editor among the MDI children
        ' is open and visible. A single visible editor turns bCreate off for the rest of the loop,
        ' while a hidden editor does not count.
        Dim bCreate As Boolean = True
        Dim oForm As Form
        For Each oForm In MdiChildren
            If TypeOf oForm Is frmExternalDataEditor Then
                If oForm.Visible = True Then bCreate = False
            End If
        Next
        miToolsDataSetsCreateExternalData.Visible = bCreate
        miToolsDataSetsLinkExternalData.Visible = bCreate

        ribButDataSetsCreate.Visible = bCreate
        ribButDataSetsLink.Visible = bCreate

        ribPanelDatasets.Visible = bCreate

        ' No child is open: Create keeps its visibility from bCreate and gets its default caption,
        ' while the Link menu item, both edit and manage commands and the whole ribbon panel are
        ' hidden.
        If Me.ActiveMdiChild Is Nothing Then
            miToolsDataSetsCreateExternalData.Text = "Create Data Set"
            ribButDataSetsEdit.Visible = False

            ribButDataSetsManage.Visible = False

            miToolsDataSetsLinkExternalData.Visible = False
            miToolsDataSetsEditDataSet.Visible = False
            miToolsDataSetsManageDataSets.Visible = False

            ribPanelDatasets.Visible = False
        ElseIf TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim oVbForm As frmMidaDexDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)

            With oVbForm.DesignSpace1.LabelComponent1
                ' Edit starts hidden, and the scan switches it on when any linked data entry is of
                ' Embedded type; the loop indexes ExternalDataSet from 1 to AllLinkedData.Count,
                ' so entries are one-based.
                miToolsDataSetsEditDataSet.Visible = False
                ribButDataSetsEdit.Visible = False
                If Not .ExternalDataSet Is Nothing Then
                    Dim l As Integer
                    For l = 1 To .ExternalDataSet.AllLinkedData.Count
                        If .ExternalDataSet(l).ExternalDataType = LinkedData.ExternalDataTypes.Embedded Then
                            miToolsDataSetsEditDataSet.Visible = True
                            ribButDataSetsEdit.Visible = True
                            Exit For
                        End If
                    Next
                End If


                ' This chain runs after the scan and decides Manage, and its last two branches
                ' also set Edit. When the first entry has no linkedDataTable, Edit ends hidden;
                ' when it has one, Edit ends visible whatever the scan found.
                If .ExternalDataSet Is Nothing Then
                    miToolsDataSetsManageDataSets.Visible = False
                    ribButDataSetsManage.Visible = False
                ElseIf .ExternalDataSet.AllLinkedData.Count = 0 Then
                    miToolsDataSetsManageDataSets.Visible = False
                    ribButDataSetsManage.Visible = False
                ElseIf .ExternalDataSet(1).linkedDataTable Is Nothing Then
                    miToolsDataSetsManageDataSets.Visible = False
                    ribButDataSetsManage.Visible = False
                    miToolsDataSetsEditDataSet.Visible = False
                    ribButDataSetsEdit.Visible = False
                Else
                    miToolsDataSetsManageDataSets.Visible = True
                    ribButDataSetsManage.Visible = True
                    miToolsDataSetsEditDataSet.Visible = True
                    ribButDataSetsEdit.Visible = True
                End If
            End With

            ' The ribbon panel shows when at least one of Create, Edit or Link is visible, and
            ' Manage is not part of the test. For example, with a visible editor open, Create and
            ' Link are hidden; if there is also no linked table, Edit is hidden too and the panel
            ' hides.
            If (Not ribButDataSetsCreate.Visible = True) And (Not ribButDataSetsEdit.Visible = True) And (Not ribButDataSetsLink.Visible = True) Then
                ribPanelDatasets.Visible = False
            Else
                ribPanelDatasets.Visible = True
            End If

            ' Once the data-set controls are settled, the database refresh icon is updated for
            ' this document.
            updateDB_RefreshIcon(oVbForm)
        Else
            ' Some other kind of child is active, so the Create caption is reset and the create,
            ' link and edit commands and the ribbon panel are hidden.
            miToolsDataSetsCreateExternalData.Text = "Create Data Set"
            miToolsDataSetsCreateExternalData.Visible = False
            ribButDataSetsCreate.Visible = False

            ribButDataSetsEdit.Visible = False

            ribButDataSetsLink.Visible = False

            ribPanelDatasets.Visible = False

            miToolsDataSetsLinkExternalData.Visible = False
        End If
        Exit Sub
ErrHand:
        errorOut("frmMidaDexMain:updateContxtDependentDataSetOptions", False, True, 0, Nothing)
    End Sub

#End Region

End Class
