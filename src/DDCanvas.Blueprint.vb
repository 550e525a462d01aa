Imports System.ComponentModel
Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Imaging
Imports System.Xml
Imports System.Drawing.Printing

Partial Public Class DDCanvas
    Inherits DDSubComponent

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmCanvas = New System.Windows.Forms.ContextMenu()
        Me.miAddItem = New System.Windows.Forms.MenuItem()
        Me.miAddText = New System.Windows.Forms.MenuItem()
        Me.miAddImage = New System.Windows.Forms.MenuItem()
        Me.miAddBarcode = New System.Windows.Forms.MenuItem()
        Me.miAddBarcodeAztec = New System.Windows.Forms.MenuItem()
        Me.miAddBarcodeRSS = New System.Windows.Forms.MenuItem()
        Me.miAddBarcodeDataMatrix = New System.Windows.Forms.MenuItem()
        Me.miAddBarcodeLinear = New System.Windows.Forms.MenuItem()
        Me.miAddBarcodeMaxicode = New System.Windows.Forms.MenuItem()
        Me.miAddBarcodePDF417 = New System.Windows.Forms.MenuItem()
        Me.miAddBarcodeQRCode = New System.Windows.Forms.MenuItem()
        Me.miAddShape = New System.Windows.Forms.MenuItem()
        Me.miAddShapeEllipse = New System.Windows.Forms.MenuItem()
        Me.miAddShapeRectangle = New System.Windows.Forms.MenuItem()
        Me.miAddLine = New System.Windows.Forms.MenuItem()
        Me.miAddLineH = New System.Windows.Forms.MenuItem()
        Me.miAddLineV = New System.Windows.Forms.MenuItem()
        Me.miAddLineD = New System.Windows.Forms.MenuItem()
        Me.miAddMICR = New System.Windows.Forms.MenuItem()
        Me.miAddRFID = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.miAlign = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontal = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontalTop = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontalMiddle = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontalBottom = New System.Windows.Forms.MenuItem()
        Me.miAlignVertical = New System.Windows.Forms.MenuItem()
        Me.miAlignVerticalLeft = New System.Windows.Forms.MenuItem()
        Me.miAlignVerticalMiddle = New System.Windows.Forms.MenuItem()
        Me.miAlignVerticalRight = New System.Windows.Forms.MenuItem()
        Me.miAlignCenter = New System.Windows.Forms.MenuItem()
        Me.miSpacing = New System.Windows.Forms.MenuItem()
        Me.miSpacingHorizontal = New System.Windows.Forms.MenuItem()
        Me.miSpacingVertical = New System.Windows.Forms.MenuItem()
        Me.miSeperatorAlign = New System.Windows.Forms.MenuItem()
        Me.miPaste = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.miUndo = New System.Windows.Forms.MenuItem()
        Me.miRedo = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.miProperties = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 0
        Me.ToolTip1.ReshowDelay = 0
        '
        'cmCanvas
        '
        Me.cmCanvas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddItem, Me.MenuItem2, Me.miAlign, Me.miSpacing, Me.miSeperatorAlign, Me.miPaste, Me.MenuItem5, Me.miUndo, Me.miRedo, Me.MenuItem4, Me.miProperties})
        '
        'miAddItem
        '
        Me.miAddItem.Index = 0
        Me.miAddItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddText, Me.miAddImage, Me.miAddBarcode, Me.miAddShape, Me.miAddLine, Me.miAddMICR, Me.miAddRFID})
        Me.miAddItem.Text = "Add Item"
        '
        'miAddText
        '
        Me.miAddText.Index = 0
        Me.miAddText.Text = "Text"
        '
        'miAddImage
        '
        Me.miAddImage.Index = 1
        Me.miAddImage.Text = "Image"
        '
        'miAddBarcode
        '
        Me.miAddBarcode.Index = 2
        Me.miAddBarcode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddBarcodeAztec, Me.miAddBarcodeRSS, Me.miAddBarcodeDataMatrix, Me.miAddBarcodeLinear, Me.miAddBarcodeMaxicode, Me.miAddBarcodePDF417, Me.miAddBarcodeQRCode})
        Me.miAddBarcode.Text = "Barcode"
        '
        'miAddBarcodeAztec
        '
        Me.miAddBarcodeAztec.Index = 0
        Me.miAddBarcodeAztec.Text = "Aztec"
        '
        'miAddBarcodeRSS
        '
        Me.miAddBarcodeRSS.Index = 1
        Me.miAddBarcodeRSS.Text = "DataBar"
        '
        'miAddBarcodeDataMatrix
        '
        Me.miAddBarcodeDataMatrix.Index = 2
        Me.miAddBarcodeDataMatrix.Text = "DataMatrix"
        '
        'miAddBarcodeLinear
        '
        Me.miAddBarcodeLinear.Index = 3
        Me.miAddBarcodeLinear.Text = "Linear"
        '
        'miAddBarcodeMaxicode
        '
        Me.miAddBarcodeMaxicode.Index = 4
        Me.miAddBarcodeMaxicode.Text = "Maxicode"
        '
        'miAddBarcodePDF417
        '
        Me.miAddBarcodePDF417.Index = 5
        Me.miAddBarcodePDF417.Text = "PDF417"
        '
        'miAddBarcodeQRCode
        '
        Me.miAddBarcodeQRCode.Index = 6
        Me.miAddBarcodeQRCode.Text = "QRCode"
        '
        'miAddShape
        '
        Me.miAddShape.Index = 3
        Me.miAddShape.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddShapeEllipse, Me.miAddShapeRectangle})
        Me.miAddShape.Text = "Shape"
        '
        'miAddShapeEllipse
        '
        Me.miAddShapeEllipse.Index = 0
        Me.miAddShapeEllipse.Text = "Ellipse"
        '
        'miAddShapeRectangle
        '
        Me.miAddShapeRectangle.Index = 1
        Me.miAddShapeRectangle.Text = "Rectangle"
        '
        'miAddLine
        '
        Me.miAddLine.Index = 4
        Me.miAddLine.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddLineH, Me.miAddLineV, Me.miAddLineD})
        Me.miAddLine.Text = "Line"
        '
        'miAddLineH
        '
        Me.miAddLineH.Index = 0
        Me.miAddLineH.Text = "Horizontal"
        '
        'miAddLineV
        '
        Me.miAddLineV.Index = 1
        Me.miAddLineV.Text = "Vertical"
        '
        'miAddLineD
        '
        Me.miAddLineD.Index = 2
        Me.miAddLineD.Text = "Diagonal"
        '
        'miAddMICR
        '
        Me.miAddMICR.Index = 5
        Me.miAddMICR.Text = "MICR"
        '
        'miAddRFID
        '
        Me.miAddRFID.Index = 6
        Me.miAddRFID.Text = "RFID"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'miAlign
        '
        Me.miAlign.Index = 2
        Me.miAlign.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignHorizontal, Me.miAlignVertical, Me.miAlignCenter})
        Me.miAlign.Text = "Align"
        '
        'miAlignHorizontal
        '
        Me.miAlignHorizontal.Index = 0
        Me.miAlignHorizontal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignHorizontalTop, Me.miAlignHorizontalMiddle, Me.miAlignHorizontalBottom})
        Me.miAlignHorizontal.Text = "Horizontal"
        '
        'miAlignHorizontalTop
        '
        Me.miAlignHorizontalTop.Index = 0
        Me.miAlignHorizontalTop.Text = "Top"
        '
        'miAlignHorizontalMiddle
        '
        Me.miAlignHorizontalMiddle.Index = 1
        Me.miAlignHorizontalMiddle.Text = "Middle"
        '
        'miAlignHorizontalBottom
        '
        Me.miAlignHorizontalBottom.Index = 2
        Me.miAlignHorizontalBottom.Text = "Bottom"
        '
        'miAlignVertical
        '
        Me.miAlignVertical.Index = 1
        Me.miAlignVertical.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignVerticalLeft, Me.miAlignVerticalMiddle, Me.miAlignVerticalRight})
        Me.miAlignVertical.Text = "Vertical"
        '
        'miAlignVerticalLeft
        '
        Me.miAlignVerticalLeft.Index = 0
        Me.miAlignVerticalLeft.Text = "Left"
        '
        'miAlignVerticalMiddle
        '
        Me.miAlignVerticalMiddle.Index = 1
        Me.miAlignVerticalMiddle.Text = "Middle"
        '
        'miAlignVerticalRight
        '
        Me.miAlignVerticalRight.Index = 2
        Me.miAlignVerticalRight.Text = "Right"
        '
        'miAlignCenter
        '
        Me.miAlignCenter.Index = 2
        Me.miAlignCenter.Text = "Center"
        '
        'miSpacing
        '
        Me.miSpacing.Index = 3
        Me.miSpacing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSpacingHorizontal, Me.miSpacingVertical})
        Me.miSpacing.Text = "Spacing"
        '
        'miSpacingHorizontal
        '
        Me.miSpacingHorizontal.Index = 0
        Me.miSpacingHorizontal.Text = "Horizontal"
        '
        'miSpacingVertical
        '
        Me.miSpacingVertical.Index = 1
        Me.miSpacingVertical.Text = "Vertical"
        '
        'miSeperatorAlign
        '
        Me.miSeperatorAlign.Index = 4
        Me.miSeperatorAlign.Text = "-"
        '
        'miPaste
        '
        Me.miPaste.Index = 5
        Me.miPaste.Text = "Paste"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "-"
        '
        'miUndo
        '
        Me.miUndo.Index = 7
        Me.miUndo.Text = "Undo"
        '
        'miRedo
        '
        Me.miRedo.Index = 8
        Me.miRedo.Text = "Redo"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 9
        Me.MenuItem4.Text = "-"
        '
        'miProperties
        '
        Me.miProperties.Index = 10
        Me.miProperties.Text = "Properties"
        '
        'DDCanvas
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ContextMenu = Me.cmCanvas
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "DDCanvas"
        Me.Size = New System.Drawing.Size(576, 192)
        Me.ResumeLayout(False)

    End Sub
#Region "Object Factory Properties"
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Builds a Canvas element that holds LabelColor, ShowGridLines and the base component's
    ''' blueprint, plus, when includingSubComponents is set, LabelFields and every component's
    ''' blueprint. The element is appended to parentNode and also returned.
    ''' </summary>
    Public Overrides Function get_bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        ' On error, errorOut runs and the function returns Nothing.
        On Error GoTo L0

        Dim ddNode, labelFieldsNode, ddSubComponentNode As XmlNode
        Dim ownerDoc As XmlDocument = parentNode.OwnerDocument
        Dim attr As XmlAttribute
        ddNode = ownerDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

        attr = ownerDoc.CreateAttribute("LabelColor")
        ' The colour is stored as its signed ARGB integer text, and the setter turns it back with
        ' Color.FromArgb(CInt(...)). Both sides must keep that form; for example, opaque white is
        ' written as -1.
        attr.Value = labelColor.ToArgb
        ddNode.Attributes.Append(attr)
        attr = ownerDoc.CreateAttribute("ShowGridLines")
        attr.Value = showGridLines
        ddNode.Attributes.Append(attr)
        ' Child calls receive ddNode, so parentNode is untouched until the final append; a failure
        ' part-way leaves it unchanged.
        ddNode.AppendChild(MyBase.bluePrint(ddNode))

        If includingSubComponents Then
            ' Each of these calls gets ddNode as the parent to write under. Their return values
            ' are not appended here.
            labelFieldsNode = Me.LabelFields.bluePrint(ddNode, True, "")

            ' Components are written in layeredDDComponents order.
            For Each cDDC As DDComponent In layeredDDComponents

                ' includingSubComponents and saveLocation are passed through unchanged, so each
                ' component's subtree follows the same settings as the canvas.
                ddSubComponentNode = cDDC.DdSubComponent1.bluePrint(ddNode, includingSubComponents, saveLocation)

            Next


        End If
        ownerDoc = Nothing
        parentNode.AppendChild(ddNode)
        Return ddNode

L0:         Debugger.errorOut("DDCanvas:bluePrint", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Reads back what get_bluePrint writes. A pasted Canvas holds only items, so the label's own
    ''' attributes are applied only when present. Items are added without clearing the selection,
    ''' so all those just added stay selected.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo L0
            ' The element name is matched without regard to case. Any other element only shows a
            ' message box, and nothing is loaded from it.
            If UCase(Value.Name) = UCase(mNodeName) Then
                Dim i As Integer
                ' An unknown attribute shows a message and loading goes on with the next
                ' attribute, so one stray attribute does not stop the load.
                For i = 0 To Value.Attributes.Count - 1
                    Select Case UCase(Value.Attributes(i).Name)
                        Case UCase("LabelColor")
                            ' Text that CInt or CBool cannot convert raises an error and jumps to
                            ' L0. That skips the remaining attributes and every child node.
                            labelColor = Color.FromArgb(CInt(Value.Attributes(i).Value))
                        Case UCase("ShowGridLines")
                            showGridLines = CBool(Value.Attributes(i).Value)
                        Case Else
                            MsgBox("Error: " & mNodeName & "-unknown attribute:" & Value.Attributes(i).Name)
                    End Select
                Next
                ' Children are handled in document order, so items are added in the order
                ' get_bluePrint wrote them, which is layeredDDComponents order.
                For i = 0 To Value.ChildNodes.Count - 1
                    ' The base node needs an exact, case-sensitive name match, while LabelFields
                    ' is matched without regard to case. Every other child is treated as an item.
                    If Value.ChildNodes(i).Name = MyBase.NodeName Then
                        MyBase.bluePrint = Value.ChildNodes(i)
                    ElseIf UCase(Value.ChildNodes(i).Name) = UCase(LabelFields.NodeName) Then
                        LabelFields.blueprint = Value.ChildNodes(i)
                    Else
                        addItem(Value.ChildNodes(i), False)
                    End If
                Next
            Else
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
            End If
            ' Without this exit, a successful load would fall through into the error handler.
            Exit Property
L0:         Debugger.errorOut("DDCanvas:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Handles are not drawn while zooming; otherwise only the selected components get handles.
        If zooming Then Return
        ' On each paint, every selected component redraws its handles onto the paint event's
        ' Graphics.
        For Each DDC As DDComponent In selectedDDComponents()
            DDC.refreshHandles(e.Graphics, False)

        Next
    End Sub
    ''' <summary>
    ''' Recomputes the printable range on every hover, so changes to the printer or stock take
    ''' effect without reopening the label. With no spooler or no installed printer, the whole label
    ''' counts as printable and printerOK is cleared.
    ''' </summary>
    Private Sub DDCanvas_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        ' Or evaluates both sides, so InstalledPrinters is read even when the spooler check has
        ' already failed.
        If Not WMIFunctions.isSpoolerRuning Or PrinterSettings.InstalledPrinters.Count = 0 Then
            printerOK = False
            minLeftInRange = 0
            minTopInRange = 0
            ' In this fallback the allowed range is exactly the label, from 0 to componentWidth
            ' across and from 0 to componentHeight down.
            maxRightInRange = componentWidth
            maxBottomInRange = componentHeight
            Return
        End If
        Dim printableHeight As Single
        Dim printableWidth As Single
        ' Every limit below is in points from the label's own top-left corner and comes from the
        ' owner label's PrintingLayout.
        With OwnerLabelComponent.PrintingLayout
            ' Printer margins are in thousandths of an inch. Only the part of the printer's
            ' minimum margin beyond the stock's own margin falls on the label. For example, 18
            ' points of printer margin against a 10-point stock margin blocks the first 8 points.
            If RulerConverter.UnitsToPoints(CSng(.minLeftMargin / 1000), supportedUnits.inch) > .LabelStockDefinition.MarginLeft Then
                minLeftInRange = RulerConverter.UnitsToPoints(CSng(.minLeftMargin / 1000), supportedUnits.inch) - .LabelStockDefinition.MarginLeft
            Else
                minLeftInRange = 0
            End If
            ' Thermal printers never get a top limit, so minTopInRange stays 0 for them.
            If Not .isThermalPrinter And RulerConverter.UnitsToPoints(.minTopMargin / 1000, supportedUnits.inch) > .LabelStockDefinition.MarginTop Then
                minTopInRange = RulerConverter.UnitsToPoints(.minTopMargin / 1000, supportedUnits.inch) - .LabelStockDefinition.MarginTop
            Else
                minTopInRange = 0
            End If

            ' The printer's usable width is its printable width minus its right margin. It narrows
            ' the limit only when it is smaller than the stock's paper width minus the stock's
            ' right margin; otherwise the limit is the label's own right edge.
            If RulerConverter.UnitsToPoints(CSng(.PrintableAreaWidth - .minRightMargin) / 1000, supportedUnits.inch) < .LabelStockDefinition.PaperWidth - .LabelStockDefinition.MarginRight Then
                printableWidth = RulerConverter.UnitsToPoints(CSng(.PrintableAreaWidth - .minRightMargin) / 1000, supportedUnits.inch)
                ' The label width plus the space left over after all columns, the gaps between
                ' them and the left margin. With printable width 600, 2 columns of 250, spacing 20
                ' and margin 10, the leftover is 70, so the limit is 320. A negative leftover
                ' pulls the limit inside the label.
                maxRightInRange = componentWidth + (printableWidth - (.LabelStockDefinition.horizontalSpacing * (.LabelStockDefinition.ColsPerPage - 1)) - (componentWidth * .LabelStockDefinition.ColsPerPage) - .LabelStockDefinition.MarginLeft)
            Else
                maxRightInRange = componentWidth
            End If
            ' With no paper size selected, the printer's printable height is used instead.
            If .CurrentPaperSize Is Nothing Then
                printableHeight = RulerConverter.UnitsToPoints(CSng(.PrintableAreaHeight) / 1000, supportedUnits.inch)
            Else
                ' PaperSize.Height is in hundredths of an inch, hence 100 rather than 1000.
                printableHeight = RulerConverter.UnitsToPoints(CSng(.CurrentPaperSize.Height) / 100, supportedUnits.inch)
            End If
            ' The bottom limit works like the right one but uses rows and MarginTop, and an exact
            ' tie also counts here. For example, with printable height 800, a bottom margin of 20,
            ' 3 rows of 200, spacing 10 and MarginTop 30, the leftover is 800-20-20-600-30 = 130,
            ' so the limit is 330.
            If Not .isThermalPrinter And printableHeight - RulerConverter.UnitsToPoints(.minBottomMargin / 1000, supportedUnits.inch) <= .LabelStockDefinition.PaperHeight - .LabelStockDefinition.MarginBottom Then
                maxBottomInRange = componentHeight + printableHeight - RulerConverter.UnitsToPoints(.minBottomMargin / 1000, supportedUnits.inch) - (.LabelStockDefinition.verticalSpacing * (.LabelStockDefinition.RowsPerPage - 1)) - (componentHeight * .LabelStockDefinition.RowsPerPage) - .LabelStockDefinition.MarginTop
            Else
                ' Thermal printers, and stock that ends above the printer's usable height, keep
                ' the label's own bottom edge as the limit.
                maxBottomInRange = componentHeight
            End If
        End With


        ' printerOK depends on these exact sentinel strings, so any change to their wording
        ' elsewhere must be matched here.
        If OwnerLabelComponent.PrintingLayout.PrinterName <> "<no default printer>" And OwnerLabelComponent.PrintingLayout.cachedPrintSettings_PrinterName <> "Default printer is not set." Then
            printerOK = True
        Else
            printerOK = False
        End If

    End Sub

    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)

        ' All four arguments pass through unchanged, and the extra flag is always False from this
        ' entry point.
        drawSelfExtended(g, xOffset, yOffset, printing, False)
    End Sub
End Class
