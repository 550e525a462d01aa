' Wraps a Maxicode barcode control (Barcode1) as a label sub-component: it saves the barcode's
' settings to an XML blueprint element, loads them back, and renders the barcode either as a
' cached metafile for the design canvas or directly onto a caller's Graphics. validateSettings
' does most of the work. It copies the first linked data value into the barcode, maps the
' component rotation onto the barcode's rotation enum, switches the barcode to the owner's cached
' printer DPI, sizes the component in points from the barcode picture, and then calls
' updateMetaFile. The inherited flags doNotDrawMe, metaFileValid, stopPaint and stopResize decide
' whether the metafile is rebuilt, left empty or kept. A first linked value of "NULL" suppresses
' drawing on every path.
Imports MidaDex.Windows.Forms.Maxicode
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class DDBarcode_Maxicode
    Inherits DDLinkedSubComponent
    ''' <summary>
    ''' Element name written when saving and compared without regard to case when loading a
    ''' blueprint.
    ''' </summary>
    Private Const mNodeName As String = "Barcode_Maxicode"
#Region "Public Properties"
    ''' <summary>
    ''' Returns the wrapped control itself, so settings changed through this property change what
    ''' this component renders.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.Maxicode.Maxicode
        Get
            Barcode = Barcode1
        End Get
    End Property
#End Region
#Region "DD Related Items"
    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal value As LabelComponent)
            MyBase.OwnerLabelComponent = value
            'assume the resolution if the desired resolution.  ensure our 
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            ' The DPI is assigned before the mode switches to Custom, so the barcode is generated
            ' for the printer's resolution rather than the screen's.
            Barcode1.Resolution = MidaDex.Windows.Forms.Maxicode.Resolutions.Custom
        End Set
    End Property
    'called by the super graphic only
    Public Sub New()
        On Error GoTo errorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        'TYPICALLY SHOULD START WITH 0 DEGREE ROTATION!
        Me.Angle(False) = RotationAngles.angle_0
        ' Gives the first linked value a 12-digit default, so a new barcode has data to encode
        ' before the user supplies any.
        LinkedDataValues(1).mStandardValue = "123456789012"
        'KEEP ON SCREEN SO THAT THE USER CAN CLICK ON ONE
        Barcode1.Resolution = MidaDex.Windows.Forms.Maxicode.Resolutions.Screen
        Exit Sub
errorHandler:
        Debugger.errorOut("DDBarcode_Maxicode:New", False, True, 0, Nothing)
    End Sub

    'included just so that the compiler puckers up and gets started compiling properly
    Public Shadows ReadOnly Property NodeName() As String
        Get
            ' Shadows the base NodeName, so within this class NodeName gives this element's name
            ' while MyBase.NodeName still gives the base-class element name that the loader looks
            ' for among child nodes.
            Return mNodeName
        End Get
    End Property
    'will apply the bPrint to the object passed in.
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            ' Any runtime error jumps to errorHandler, which reports through Debugger.errorOut,
            ' and the remaining attributes and child nodes are not processed.
            On Error GoTo errorHandler
            'INPUT: Value must = <node_name>....</node_name> 
            'OUTPUT: this instance of the node must equal the 'Value' passed in,
            Dim n As Integer, c As Integer, att() As String, vec() As String
            With Value
                ' A node without child elements is skipped completely, including its attributes,
                ' so a saved element must contain the base-class child for anything to load.
                If Not .HasChildNodes Then GoTo Completed
                If Not UCase(.Name) = UCase(NodeName) Then
                    MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                    GoTo Completed
                End If
                ' Painting is switched off while the many barcode properties are set one after
                ' another, and it is switched back on once every attribute and child has been
                ' read.
                Barcode1.DoPaint = False
                For n = 0 To .Attributes.Count - 1
                    Select Case UCase(.Attributes(n).Name)
                        Case UCase("ApplyTilde")
                            ' Boolean and enum attributes are assigned from their stored text by
                            ' Visual Basic's implicit conversion, matching the getter, which
                            ' writes enums as integers (for example, EncodingMode "2" becomes enum
                            ' value 2).
                            Barcode1.ApplyTilde = .Attributes(n).Value
                        Case UCase("BackColor")
                            ' Colors are stored as signed ARGB integers from Color.ToArgb, so the
                            ' attribute text is converted to an integer and rebuilt with FromArgb.
                            Barcode1.BackColor = System.Drawing.Color.FromArgb(.Attributes(n).Value)
                        Case UCase("CaptionAbove")
                            Barcode1.CaptionAbove = .Attributes(n).Value
                        Case UCase("CaptionBelow")
                            Barcode1.CaptionBelow = .Attributes(n).Value
                        Case UCase("CaptionBottomAlignment")
                            Barcode1.CaptionBottomAlignment = .Attributes(n).Value
                        Case UCase("CaptionBottomColor")
                            Barcode1.CaptionBottomColor = System.Drawing.Color.FromArgb(.Attributes(n).Value)
                        Case UCase("CaptionBottomSpace")
                            ' Parsed with CI_US to match the ToString(CI_US) used when saving, so
                            ' the decimal separator in the stored text does not depend on the
                            ' machine's current culture.
                            Barcode1.CaptionBottomSpace = Convert.ToSingle(.Attributes(n).Value, CI_US)
                        Case UCase("CaptionFontAbove")
                            ' The font text has the form name::size::style. A size part of 8.25
                            ' and a style part of 1 give an 8.25-pixel bold font, because the font
                            ' is always built with GraphicsUnit.Pixel. Fewer than three parts
                            ' raise an error that goes to errorHandler.
                            att = Split(.Attributes(n).Value, "::")
                            Barcode1.CaptionFontAbove = New Font(att(0), Convert.ToSingle(att(1), CI_US), CType(CInt(att(2)), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Pixel)
                        Case UCase("CaptionFontBelow")
                            vec = Split(.Attributes(n).Value, "::")
                            Barcode1.CaptionFontBelow = New Font(vec(0), Convert.ToSingle(vec(1), CI_US), CType(CInt(vec(2)), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Pixel)
                        Case UCase("CaptionTopAlignment")
                            Barcode1.CaptionTopAlignment = .Attributes(n).Value
                        Case UCase("CaptionTopColor")
                            Barcode1.CaptionTopColor = System.Drawing.Color.FromArgb(.Attributes(n).Value)
                        Case UCase("CaptionTopSpace")
                            Barcode1.CaptionTopSpace = Convert.ToSingle(.Attributes(n).Value, CI_US)
                        Case UCase("EncodingMode")
                            Barcode1.EncodingMode = .Attributes(n).Value
                        Case UCase("ForeColor")
                            Barcode1.ForeColor = System.Drawing.Color.FromArgb(.Attributes(n).Value)
                        Case UCase("Resolution")
                            Barcode1.Resolution = .Attributes(n).Value
                        Case UCase("CountryCode")
                            Barcode1.CountryCode = .Attributes(n).Value
                        Case UCase("NumberOfCodes")
                            Barcode1.NumberOfCodes = .Attributes(n).Value
                        Case UCase("PositionOfCode")
                            Barcode1.PositionOfCode = .Attributes(n).Value
                        Case UCase("ServiceClass")
                            Barcode1.ServiceClass = .Attributes(n).Value
                        Case UCase("ZipCode")
                            Barcode1.ZipCode = .Attributes(n).Value
                        Case Else
                            ' An unknown attribute only shows a message box, and loading continues
                            ' with the next attribute.
                            MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(n).Name)
                    End Select
                Next
                For c = 0 To .ChildNodes.Count - 1
                    ' Only a child named like the base-class element is handed to the base setter,
                    ' which restores the inherited settings. Every other child produces a message
                    ' and is ignored.
                    If .ChildNodes(c).Name = MyBase.NodeName Then
                        MyBase.bluePrint = .ChildNodes(c)
                    Else
                        MsgBox(NodeName & " was unable to parse " & .ChildNodes(c).OuterXml & " FOR " & .ChildNodes(c).Name & " NODE")
                    End If
                Next
                Barcode1.DoPaint = True
            End With
Completed:
            Exit Property
errorHandler:
            Debugger.errorOut("DDBarcode_Maxicode:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    'returns node
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            ' Builds one element named mNodeName, adds one attribute for each barcode setting in
            ' the format the setter parses, appends the element to parentNode, and then lets the
            ' base class add its own child. On error, Nothing is returned after the report.
            On Error GoTo errorHandler
            Dim bPrint As System.Xml.XmlNode, doc As System.Xml.XmlDocument, att As System.Xml.XmlAttribute, d As System.Xml.XmlNode
            'NEEDS TO RETURN XML REPRESENTING THIS VBOBJECT
            doc = parentNode.OwnerDocument
            bPrint = doc.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")
            att = doc.CreateAttribute("ApplyTilde")
            att.Value = Barcode1.ApplyTilde
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("BackColor")
            att.Value = Barcode1.BackColor.ToArgb
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionAbove")
            att.Value = Barcode1.CaptionAbove
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionBelow")
            att.Value = Barcode1.CaptionBelow
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionBottomAlignment")
            ' Enum settings are stored as their integer values. Colors go through ToArgb, and
            ' single values go through ToString(CI_US), so a load on another culture reads them
            ' back unchanged.
            att.Value = CStr(CInt(Barcode1.CaptionBottomAlignment))
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionBottomColor")
            att.Value = Barcode1.CaptionBottomColor.ToArgb
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionBottomSpace")
            att.Value = Barcode1.CaptionBottomSpace.ToString(CI_US)
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionFontAbove")
            ' Writes name::size::style. Style is written as its integer, and Size is written in
            ' the font's own unit, which the loader then reads back as pixels.
            att.Value = Barcode1.CaptionFontAbove.Name & "::" & Barcode1.CaptionFontAbove.Size.ToString(CI_US) & "::" & CStr(Barcode1.CaptionFontAbove.Style)
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionFontBelow")
            att.Value = Barcode1.CaptionFontBelow.Name & "::" & Barcode1.CaptionFontBelow.Size.ToString(CI_US) & "::" & CStr(Barcode1.CaptionFontBelow.Style)
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionTopAlignment")
            att.Value = CInt(Barcode1.CaptionTopAlignment)
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionTopColor")
            att.Value = Barcode1.CaptionTopColor.ToArgb
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CaptionTopSpace")
            att.Value = Barcode1.CaptionTopSpace.ToString(CI_US)
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("EncodingMode")
            att.Value = CInt(Barcode1.EncodingMode)
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("ForeColor")
            att.Value = Barcode1.ForeColor.ToArgb
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("Resolution")
            att.Value = CInt(Barcode1.Resolution)
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("CountryCode")
            att.Value = Barcode1.CountryCode
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("NumberOfCodes")
            att.Value = Barcode1.NumberOfCodes
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("PositionOfCode")
            att.Value = Barcode1.PositionOfCode
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("ServiceClass")
            att.Value = Barcode1.ServiceClass
            bPrint.Attributes.Append(att)
            att = doc.CreateAttribute("ZipCode")
            att.Value = Barcode1.ZipCode
            bPrint.Attributes.Append(att)
            doc = Nothing
            ' The element is attached to the parent first and then passed to the base getter as
            ' its parent node. includingSubComponents and saveLocation are not forwarded, because
            ' the base call always uses True and "". The node that the base returns in d is not
            ' used.
            parentNode.AppendChild(bPrint)
            d = MyBase.bluePrint(bPrint, True, "")

            Return bPrint
errorHandler:
            Debugger.errorOut("DDBarcode_Maxicode:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Paints the barcode straight onto a caller's Graphics for printing or preview, instead of
    ''' using the cached metafile. Offsets are converted to pixels for Barcode1.PaintOnGraphics.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        ' The caller's page unit is saved here and restored on both the success and error paths,
        ' because the Point and Display cases switch g to pixels.
        Dim xUnit As System.Drawing.GraphicsUnit = g.PageUnit
        Try
            ' A "NULL" data value draws nothing, so empty fields leave a blank area on the label.
            If Me.Value(1) = "NULL" Then Exit Sub 'don't print null fields
            'assume the offsets are already in the units of the graphic that we are working with and just pass them straight
            Select Case g.PageUnit 'see if the offset needs to be converted to pixels in order to work on the passed in graphis
                ' Offsets are already pixels, so they pass through unchanged.
                Case System.Drawing.GraphicsUnit.Pixel
                Case System.Drawing.GraphicsUnit.Point
                    g.PageUnit = GraphicsUnit.Pixel
                    ' Points become inches through RulerConverter and are then multiplied by the
                    ' device DPI. If 72 points convert to 1 inch and DpiX is 300, the barcode
                    ' starts at pixel 300.
                    xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
                Case System.Drawing.GraphicsUnit.Display
                    g.PageUnit = GraphicsUnit.Pixel
                    xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
                ' For any other page unit a message is shown and nothing is drawn. The page unit
                ' has not been changed yet at this point.
                Case Else
                    MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & CStr(g.PageUnit))
                    Exit Sub
            End Select
            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
            g.PageUnit = xUnit
        Catch ex As Exception
            ' Errors from painting are drawn as text at the offsets, so a bad barcode shows up on
            ' the output instead of failing silently.
            drawErrorText(g, ex.Message, xOffset, yOffset)
            g.PageUnit = xUnit
        End Try
    End Sub

    '/// <summary>
    '/// Updates the metafile.
    '/// </summary>
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        ' Disposes the previous cached metafile and records a new EMF+ metafile against a device
        ' context from this control. It draws Barcode1.IndependentEMF scaled to the component
        ' size, stores the result in mMetaFile and marks it valid. tracer holds the text of the
        ' step about to run, so the error box can name it.
        Dim tracer As String, isError As Boolean, newMetaFile As System.Drawing.Imaging.Metafile = Nothing
        Dim hdc As IntPtr
        Dim metaFile1 As System.Drawing.Imaging.Metafile, metaGraphics As Graphics, newGraphics As System.Drawing.Graphics
        tracer = ""
        Try
            tracer = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()
            mMetaFile = Nothing
            'MAY NEED TO DO SOMETHING HERE(GDI PLUS LEAK!)

            Try

                ' Reading IndependentEMF.Width acts as a probe. If the barcode cannot produce its
                ' image, isError is set and the component is flagged not to draw, so an empty
                ' metafile is recorded instead.
                tracer = "If Barcode1.IndependentEMF.Width > 0 Then"
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch ex As Exception
                isError = True
                doNotDrawMe = True
            End Try
            tracer = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            newGraphics = Me.CreateGraphics()
            tracer = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            hdc = newGraphics.GetHdc()
            tracer = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            metaFile1 = New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)
            tracer = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            metaGraphics = Graphics.FromImage(metaFile1)
            tracer = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Points are used so that componentWidth and componentHeight, which validateSettings
            ' computes in points, map directly onto the drawing.
            metaGraphics.PageUnit = GraphicsUnit.Point
            tracer = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' For a "NULL" value or a failed probe, the metafile stays empty, but it is still
            ' stored and marked valid below.
            If Not Me.Value(1) = "NULL" And Not isError Then
                tracer = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If
            tracer = "metaGraphics.Dispose()"
            metaGraphics.Dispose()
            tracer = "newGraphics.ReleaseHdc(hdc)"
            ' The device context is released only after the metafile graphics is disposed. hdc is
            ' then cleared, so the failure path no longer holds this handle.
            newGraphics.ReleaseHdc(hdc)
            hdc = IntPtr.Zero
            tracer = "newGraphics.Dispose()"
            newGraphics.Dispose()

            tracer = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            tracer = "Return metaFile1"
            metaFileValid = True
            newMetaFile = metaFile1
        Catch ex As Exception
            MsgBox("An error occured executing the following line of code" & vbCr & tracer & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_Maxicode:updateMetafile  - ERROR")
            Err.Clear()
            ' All objects created so far are handed to releaseFailedRecording. newMetaFile is
            ' still Nothing in this case, so the function returns Nothing.
            releaseFailedRecording(metaGraphics, newGraphics, hdc, metaFile1)
        End Try
        Return newMetaFile
    End Function

    ''' <summary>
    ''' Brings Barcode1 in line with the component's value, rotation and printer resolution, resizes
    ''' the component to the barcode's printed size, and rebuilds the metafile when it is missing,
    ''' invalid or out of date.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Dim newHeight As Single, newWidth As Single, newAngle As Windows.Forms.Maxicode.RotationAngles
        'This procedure updates and paints the barcode
        Try
            ' A change in data invalidates the cached metafile, so the second block below rebuilds
            ' it.
            If Barcode1.DataToEncode <> Value(1) Then Barcode1.DataToEncode = Value(1) : metaFileValid = False
            'INITIALIZE DEFAULTS BACK TO SCREEN RESOLUTION SO THAT THE . . . .
            If Barcode1.IndependentEMF.Width > 0 Then

            End If
            If Not Value(1) = "NULL" Then
                stopPaint = False
                ' The component was previously suppressed, for example after a NULL value or an
                ' error. Data and rotation are reapplied and a metafile is built, then marked
                ' invalid again so the block below rebuilds it at the final size.
                If doNotDrawMe Then
                    doNotDrawMe = False
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Value(1)
                    metaFileValid = False
                    updateMetaFile()
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                End If
            Else 'so we don't print it when we are in design mode
                ' NULL value: painting stops, and on the first such call the component is flagged
                ' not to draw. On later calls the existing metafile is accepted as valid. Sizing
                ' is skipped in both cases.
                stopPaint = True
                If doNotDrawMe Then
                    metaFileValid = True
                Else
                    doNotDrawMe = True
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' Only the first failure rebuilds the metafile, which the probe leaves empty, and
            ' refreshes the control. Repeated failures while already suppressed do nothing more.
            If Not doNotDrawMe Then
                doNotDrawMe = True
                metaFileValid = False
                updateMetaFile()
                Refresh()
            End If
            Exit Sub
        End Try
        Try
            ' Sizing and metafile rebuilding need a canvas, so nothing more happens until the
            ' component is placed on one.
            If getCanvas Is Nothing Then Exit Sub
            stopPaint = True
            If mMetaFile Is Nothing Or Not metaFileValid Or Not Barcode1.DataToEncode = Value(1) Then
                If Barcode1.DataToEncode <> Value(1) Then Barcode1.DataToEncode = Value(1)
                ' Maps the component's four rotation values onto the barcode's own rotation enum.
                ' The barcode property is assigned only when it differs.
                Select Case Me.Angle(False)
                    Case RotationAngles.angle_0
                        newAngle = Windows.Forms.Maxicode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        newAngle = Windows.Forms.Maxicode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        newAngle = Windows.Forms.Maxicode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        newAngle = Windows.Forms.Maxicode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If newAngle <> Barcode1.RotationAngle Then Barcode1.RotationAngle = newAngle
                ' The barcode is regenerated at the owner's cached printer DPI and printer name
                ' whenever either the DPI or the Custom mode has drifted.
                If Not Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or Not Barcode1.Resolution = Windows.Forms.Maxicode.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = Windows.Forms.Maxicode.Resolutions.Custom
                    Barcode1.ResolutionPrinterToUse = OwnerLabelComponent.PrintingLayout.PrinterName
                End If
                Dim newGraphics As System.Drawing.Graphics = Me.CreateGraphics()
                ' Size in points comes from picture pixels divided by DPI, which gives inches. A
                ' 300-pixel-wide picture at 300 DPI is 1 inch, which UnitsToPoints then converts
                ' to points.
                newWidth = RulerConverter.UnitsToPoints(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                newHeight = RulerConverter.UnitsToPoints(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                newGraphics.Dispose()
                ' componentSize is reassigned only when the measured size differs, so an unchanged
                ' barcode does not resize the component.
                If Not componentWidth = newWidth Or Not componentHeight = newHeight Then
                    componentSize = New exactSize(newWidth, newHeight)
                End If
                updateMetaFile()
            End If
            stopPaint = False
        Catch ex As Exception
            Debugger.errorOut("DDBarcode_Maxicode:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        showPropertyWindow()
    End Sub
    ''' <summary>
    ''' Error reports from this handler use the label "DDBarcode_DataMatrix:DDBarcode_Load".
    ''' </summary>
    Private Sub DDBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        ' The parent can be dragged but not stretched, because validateSettings sets the size from
        ' the barcode picture.
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False
        ' Clearing metaFileValid makes the next validateSettings rebuild the metafile.
        metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub
    Private Sub DDBarcode_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo errorHandler
        ' stopResize blocks re-entry, because validateSettings can change componentSize and so
        ' raise Resize again while it is still running.
        If stopResize Then Exit Sub
        stopResize = True
        Me.validateSettings()
        stopResize = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDImage:DDBarcode_Resize", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Holds the last property dialog, so it can be disposed before the next one is created.
    ''' </summary>
    Dim propertyWindow_DDSubComponent As frmDDBarcode_Maxicode
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler
        ' A new dialog is created on every call. The previous one is released first.
        If propertyWindow_DDSubComponent IsNot Nothing Then propertyWindow_DDSubComponent.Dispose()
        propertyWindow_DDSubComponent = New frmDDBarcode_Maxicode(Me)
        ' The dialog is modal. After it closes, the canvas metafile is invalidated, revalidated
        ' and repainted, so any edits made in the dialog show up.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        Me.getCanvas.metaFileValid = False
        Me.getCanvas.validateSettings(True, True)
        Me.getCanvas.Refresh()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
#End Region
End Class
