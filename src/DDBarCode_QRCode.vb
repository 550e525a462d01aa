' Wraps a QR code barcode control, Barcode1, as a label sub-component that can be saved to XML,
' reloaded from it, kept in sync with its linked data value and drawn for screen or print. The
' bluePrint setter reads XML attributes into the control and the bluePrint getter writes the same
' attribute names back, passing base-class data through a child element. validateSettings is the
' central refresh path: it copies the linked value into the control, applies rotation and printer
' resolution, resizes the component to the generated symbol and calls updateMetaFile to rebuild
' the cached metafile. The flags doNotDrawMe, stopPaint and metaFileValid, together with
' mMetaFile, are shared between these methods. drawSelf paints the symbol directly onto any
' Graphics whose page unit is Pixel, Point or Display.
Imports System.Xml

Public Class DDBarCode_QRCode

    ''' <summary>
    ''' Gives access to the embedded QR control; the bluePrint members go through this property,
    ''' while the other methods use Barcode1 directly, and both refer to the same control.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.QRCodeBarcode.QRCodeBarcode
        Get
            Return Barcode1
        End Get
    End Property

    ''' <summary>
    ''' Assigning an owner also switches the symbol to the owner's cached printer resolution, so the
    ''' size later computed in validateSettings from picture pixels divided by this DPI matches the
    ''' printed output.
    ''' </summary>
    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            MyBase.OwnerLabelComponent = Value

            ' The custom DPI is set before the resolution mode changes to Custom, so the control
            ' already has the printer DPI when that mode takes effect; validateSettings applies
            ' both values in the same order.
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Barcode1.Resolution = MidaDex.Windows.Forms.QRCodeBarcode.Resolutions.Custom
        End Set
    End Property

    ''' <summary>
    ''' Sets screen-resolution drawing, empty captions and a default standard value; any error is
    ''' sent to errorOut rather than thrown to the caller.
    ''' </summary>
    Public Sub New()
        On Error GoTo errorHandler
        InitializeComponent()

        'Default the rotational angle to 0 so the strings do not appear backwards
        Angle(False) = RotationAngles.angle_0

        'Set the standard data to something that will represent the string
        Me.LinkedDataValues(1).mStandardValue = "123456789012"

        'Control the Screen drawing when it is not printing
        Barcode1.Resolution() = MidaDex.Windows.Forms.QRCodeBarcode.Resolutions.Screen
        Barcode1.CaptionAbove() = ""
        Barcode1.CaptionBelow() = ""

        'Set the Captioning to something normal
        Barcode1.CaptionBottomAlignment() = StringAlignment.Center
        Barcode1.CaptionBottomColor() = System.Drawing.Color.Black
        Barcode1.CaptionBottomSpace() = (0.1)
        ' Caption fonts are built in pixel units, which is the unit the bluePrint setter also uses
        ' when it rebuilds fonts from saved XML.
        Barcode1.CaptionFontAbove() = New System.Drawing.Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Barcode1.CaptionFontBelow() = New System.Drawing.Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Pixel)


        Exit Sub
errorHandler: errorOut("DDBarcode_QRCode:New", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Element name written by the bluePrint getter and required, ignoring case, by the bluePrint
    ''' setter.
    ''' </summary>
    Const mNodeName As String = "Barcode_QRCode"
    Private propertyWindow_DDSubComponent As frmDDBarCode_QRCode

    ''' <summary>
    ''' Shadows the base NodeName, so Me.NodeName inside this class returns "Barcode_QRCode", while
    ''' MyBase.NodeName still names the child element that holds base-class data.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Loads settings from an element produced by the bluePrint getter. Attribute names are
    ''' compared in upper case, so case differences do not matter, and they can appear in any order.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal nodeToBuildFrom As XmlNode)
            On Error GoTo errorHandler
            'see if the passed nodeToBuildFrom is holding DDBarcode_QRCode data
            If nodeToBuildFrom.HasChildNodes Then
                Dim n As Integer
                Dim m As Integer

                With nodeToBuildFrom
                    If UCase(.Name) = UCase(Me.NodeName) Then
                        ' Painting is suspended so that each property assignment below does not
                        ' redraw the control; it is turned back on after parsing or in the error
                        ' handler.
                        Barcode1.DoPaint = False

                        'NODE matches up
                        For m = 0 To .Attributes.Count - 1
                            Select Case UCase(.Attributes(m).Name)
                                Case UCase("ApplyTilde")
                                    Me.Barcode.ApplyTilde() = CBool(.Attributes(m).Value)
                                Case UCase("BackColor")
                                    ' Colors are stored as signed ARGB integers; opaque black, for
                                    ' example, is saved as -16777216 and restored to the same
                                    ' color here.
                                    Me.Barcode.BackColor() = Color.FromArgb(CInt(.Attributes(m).Value))
                                Case UCase("CaptionAbove")
                                    Me.Barcode.CaptionAbove() = .Attributes(m).Value
                                Case UCase("CaptionBelow")
                                    Me.Barcode.CaptionBelow() = .Attributes(m).Value
                                Case UCase("CaptionBottomAlignment")
                                    ' Enumeration values are stored as plain integers and
                                    ' converted back with CInt; for example,
                                    ' StringAlignment.Center is stored as 1.
                                    Me.Barcode.CaptionBottomAlignment() = CInt(.Attributes(m).Value)
                                Case UCase("CaptionBottomColor")
                                    Me.Barcode.CaptionBottomColor() = Color.FromArgb(CInt(.Attributes(m).Value))
                                Case UCase("CaptionBottomSpace")
                                    ' Parsed with CI_US, the same format provider the getter
                                    ' writes with, so decimal text such as "0.1" is read the same
                                    ' way whatever the machine's culture.
                                    Me.Barcode.CaptionBottomSpace() = Convert.ToSingle(.Attributes(m).Value, CI_US)
                                Case UCase("CaptionFontAbove")
                                    Dim a() As String
                                    ' Fonts are stored as "Name::Size::Style"; for example,
                                    ' "Arial::9::0" becomes 9-pixel Arial with style 0 (Regular).
                                    ' A value with fewer than three parts raises an index error
                                    ' and goes to the error handler.
                                    a = Split(.Attributes(m).Value, "::")
                                    Me.Barcode.CaptionFontAbove() = New Font(a(0), Convert.ToSingle(a(1), CI_US), CInt(a(2)), GraphicsUnit.Pixel)
                                Case UCase("CaptionFontBelow")
                                    Dim a() As String
                                    a = Split(.Attributes(m).Value, "::")
                                    Me.Barcode.CaptionFontBelow() = New Font(a(0), Convert.ToSingle(a(1), CI_US), CInt(a(2)), GraphicsUnit.Pixel)
                                Case UCase("CaptionTopAlignment")
                                    Me.Barcode.CaptionTopAlignment() = CInt(.Attributes(m).Value)
                                Case UCase("CaptionTopColor")
                                    Me.Barcode.CaptionTopColor() = Color.FromArgb(CInt(.Attributes(m).Value))
                                Case UCase("CaptionTopSpace")
                                    Me.Barcode.CaptionTopSpace() = Convert.ToSingle(.Attributes(m).Value, CI_US)
                                Case UCase("EncodingMode")
                                    Me.Barcode.EncodingMode() = CInt(.Attributes(m).Value)
                                Case UCase("ForeColor")
                                    Me.Barcode.ForeColor() = Color.FromArgb(CInt(.Attributes(m).Value))
                                Case UCase("Resolution")
                                    Me.Barcode.Resolution() = CInt(.Attributes(m).Value)
                                Case UCase("TopMarginCM")
                                    Me.Barcode.TopMarginCM() = Convert.ToSingle(.Attributes(m).Value, CI_US)
                                Case UCase("LeftMarginCM")
                                    Me.Barcode.LeftMarginCM() = Convert.ToSingle(.Attributes(m).Value, CI_US)
                                Case UCase("ErrorCorrection")
                                    Me.Barcode.ErrorCorrection() = CInt(.Attributes(m).Value)
                                Case UCase("Version")
                                    Me.Barcode.Version() = CInt(.Attributes(m).Value)
                                Case UCase("XDimensionCM")
                                    Me.Barcode.XDimensionCM() = Convert.ToSingle(.Attributes(m).Value, CI_US)
                                Case Else
                                    ' An unknown attribute only shows a message; the loop then
                                    ' continues with the remaining attributes.
                                    MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & .Attributes(m).Name)
                            End Select
                        Next

                        ' Each child whose name equals the base NodeName is passed to the
                        ' base-class setter; any other child is reported and skipped.
                        For n = 0 To nodeToBuildFrom.ChildNodes.Count - 1
                            If nodeToBuildFrom.ChildNodes(n).Name = MyBase.NodeName Then
                                MyBase.bluePrint() = nodeToBuildFrom.ChildNodes(n)
                            Else
                                MsgBox(Me.NodeName & " was unable to parse " & nodeToBuildFrom.ChildNodes(n).OuterXml() & " FOR " & nodeToBuildFrom.ChildNodes(n).Name & " NODE")
                            End If
                        Next

                        Barcode1.DoPaint = True
                    Else
                        ' Reached when the element name is not this component's node name; nothing
                        ' is applied.
                        MsgBox(Me.NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                    End If
                End With

            End If
            Exit Property
' Painting is turned back on before the error is reported. Any attributes and child nodes after
' the one that failed are left unapplied.
errorHandler: Barcode1.DoPaint = True
            errorOut("DDBarcode_QRCode:bluePrint", False, True, 0, Nothing)

        End Set
    End Property

    ''' <summary>
    ''' Builds this component's element in the parent's document, writes one attribute for each
    ''' setting the setter reads, appends the element to the parent and then lets the base class add
    ''' its own data beneath it. The includingSubComponents and saveLocation arguments are not used
    ''' here, and the base class is always called with True and "".
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            On Error GoTo errorHandler
            Dim ownerDoc As XmlDocument = parentNode.OwnerDocument
            Dim myNode As XmlNode = ownerDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
            Dim newAttribute As XmlAttribute

            'Add this class's bluePrint snippet Lines
            newAttribute = ownerDoc.CreateAttribute("ApplyTilde")
            ' The Boolean is converted implicitly to "True" or "False", which CBool in the setter
            ' reads back.
            newAttribute.Value = Me.Barcode.ApplyTilde()
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("BackColor")
            newAttribute.Value = Me.Barcode.BackColor.ToArgb()
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionAbove")
            newAttribute.Value = Me.Barcode.CaptionAbove()
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionBelow")
            newAttribute.Value = Me.Barcode.CaptionBelow()
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionBottomAlignment")
            newAttribute.Value = CInt(Me.Barcode.CaptionBottomAlignment)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionBottomColor")
            newAttribute.Value = Me.Barcode.CaptionBottomColor().ToArgb()
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionBottomSpace")
            newAttribute.Value = Me.Barcode.CaptionBottomSpace.ToString(CI_US)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionFontAbove")
            ' Writes the font as name, size and integer style joined by "::", the three-part
            ' layout that the setter splits apart.
            newAttribute.Value = Me.Barcode.CaptionFontAbove.Name & "::" & Me.Barcode.CaptionFontAbove.Size.ToString(CI_US) & "::" & CInt(Me.Barcode.CaptionFontAbove.Style)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionFontBelow")
            newAttribute.Value = Me.Barcode.CaptionFontBelow.Name & "::" & Me.Barcode.CaptionFontBelow.Size.ToString(CI_US) & "::" & CInt(Me.Barcode.CaptionFontBelow.Style)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionTopAlignment")
            newAttribute.Value = CInt(Me.Barcode.CaptionTopAlignment)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionTopColor")
            newAttribute.Value = Me.Barcode.CaptionTopColor().ToArgb()
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("CaptionTopSpace")
            newAttribute.Value = Me.Barcode.CaptionTopSpace.ToString(CI_US)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("EncodingMode")
            newAttribute.Value = CInt(Me.Barcode.EncodingMode)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("ForeColor")
            newAttribute.Value = Me.Barcode.ForeColor().ToArgb()
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("Resolution")
            newAttribute.Value = CInt(Me.Barcode.Resolution)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("TopMarginCM")
            newAttribute.Value = Me.Barcode.TopMarginCM.ToString(CI_US)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("LeftMarginCM")
            newAttribute.Value = Me.Barcode.LeftMarginCM.ToString(CI_US)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("ErrorCorrection")
            newAttribute.Value = CInt(Me.Barcode.ErrorCorrection)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("Version")
            newAttribute.Value = CInt(Me.Barcode.Version)
            myNode.Attributes.Append(newAttribute)

            newAttribute = ownerDoc.CreateAttribute("XDimensionCM")
            newAttribute.Value = Me.Barcode.XDimensionCM.ToString(CI_US)
            myNode.Attributes.Append(newAttribute)


            ' The element is attached to the parent before the base call, so the base class
            ' receives a node that is already in the tree; the base's return value is not needed.
            parentNode.AppendChild(myNode)
            Dim ignoreTheNodeThatComesBack As XmlNode = MyBase.bluePrint(myNode, True, "")

            Return myNode
errorHandler: errorOut("DDBarcode_QRCode:bluePrint", False, True, 0, Nothing)

        End Get
    End Property

    ''' <summary>
    ''' Paints the symbol directly onto g at the given offsets. Nothing is drawn while the linked
    ''' value is the "NULL" marker. Point and Display surfaces are switched to Pixel units and the
    ''' offsets are converted to device pixels using the surface DPI; the original page unit is
    ''' restored afterwards.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Try

            'Do not draw if there is no string data to encode
            If Value(1) = "NULL" Then Exit Sub

            Dim oldPageUnit As GraphicsUnit = g.PageUnit
            ' With Pixel units the offsets are already in pixels, so they pass through unchanged.
            If g.PageUnit = GraphicsUnit.Pixel Then
                'meta files are always drawn in Inch
            ElseIf g.PageUnit = GraphicsUnit.Point Then
                'meta files are always drawn in Inch
                g.PageUnit = GraphicsUnit.Pixel

                ' The offset is converted from points to inches and then multiplied by the DPI; at
                ' 72 points per inch, an offset of 72 points on a 300 DPI surface becomes 300
                ' pixels.
                xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                'meta files are always drawn in Inch
                g.PageUnit = GraphicsUnit.Pixel

                'convert to points
                xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                ' Display units are first converted to points and then follow the same
                ' inch-and-DPI conversion as the Point case.
                yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY

            Else
                ' Any other page unit, such as Millimeter or Inch, is not handled; the method
                ' shows a message and returns without drawing, leaving the page unit unchanged.
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & CInt(g.PageUnit))
                Exit Sub
            End If

            'Update the Picture before drawing anything on the label
            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
            ' The caller's page unit is restored so that later drawing on g continues in the
            ' caller's units.
            g.PageUnit = oldPageUnit

        Catch ex As Exception
            ' Any failure while drawing is shown as error text at the offsets instead of the
            ' symbol.
            drawErrorText(g, ex.Message, xOffset, yOffset)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the cached metafile: it disposes the old one, checks whether the control can supply
    ''' its symbol image, records an EMF+ metafile against a screen device context, draws the symbol
    ''' stretched to the component size, then caches the result and marks it valid. lineOfCode keeps
    ''' a description of the current step for the error message. On failure, the partly created
    ''' objects are passed to releaseFailedRecording and Nothing is returned.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        Dim lineOfCode As String = ""
        Dim smallEMF As Boolean
        Dim hdc As IntPtr
        Dim metaFile1 As Imaging.Metafile, newGraphics, g As Graphics
        Try
            'dispose of the old metafile before creating a new one
            lineOfCode = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The old metafile is disposed and cleared first, so a failure later in this method
            ' leaves mMetaFile as Nothing rather than a disposed object.
            If Not mMetaFile Is Nothing Then
                mMetaFile.Dispose()
                mMetaFile = Nothing
            End If

            'Create the metafile

            Try
                lineOfCode = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' This only probes the symbol: reading IndependentEMF.Width throws when the
                ' control could not build the symbol, and that sets smallEMF and doNotDrawMe so an
                ' empty metafile is recorded instead.
                If Barcode1.IndependentEMF.Width > 0 Then
                    'do nothing
                End If
            Catch ex As Exception
                smallEMF = True
                doNotDrawMe = True
            End Try
            lineOfCode = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            newGraphics = Me.CreateGraphics()
            lineOfCode = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            ' The screen device context is the reference device for the new metafile. It is held
            ' until the recording is finished and is then released before newGraphics is disposed.
            hdc = newGraphics.GetHdc()
            lineOfCode = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            metaFile1 = New Imaging.Metafile(hdc, Imaging.EmfType.EmfPlusOnly)
            lineOfCode = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            g = Graphics.FromImage(metaFile1)
            lineOfCode = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Point units let componentWidth and componentHeight, which validateSettings computes
            ' in points, set the drawn size of the symbol directly.
            g.PageUnit = GraphicsUnit.Point

            'draw the QR code symbol (which is the independent EMF)
            lineOfCode = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' The symbol is drawn only when the data is not the "NULL" marker and the probe
            ' succeeded; otherwise the metafile stays blank.
            If Not (Me.Value(1) = "NULL") And Not (smallEMF) Then
                'draw the symbol
                lineOfCode = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                g.DrawImage(Barcode1.IndependentEMF, 0, 0, Me.componentWidth, Me.componentHeight)
            End If

            lineOfCode = "metaGraphics.Dispose()"
            ' Disposing the recording Graphics ends the recording, and this must happen before the
            ' metafile is cached or drawn.
            g.Dispose()
            lineOfCode = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            ' The handle is zeroed after release to mark that it is no longer held.
            hdc = IntPtr.Zero
            lineOfCode = "newGraphics.Dispose()"
            newGraphics.Dispose()
            lineOfCode = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            lineOfCode = "Return metaFile1"
            ' The metafile is marked valid only after every step has succeeded.
            metaFileValid = True
            Return metaFile1
        Catch
            MsgBox("An error occured executing the following line of code" & vbCr & lineOfCode & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_QRCode:updateMetafile  - ERROR")
            Err.Clear()
            releaseFailedRecording(g, newGraphics, hdc, metaFile1)
        End Try
    End Function


    ''' <summary>
    ''' Works in two phases. The first keeps Barcode1.DataToEncode equal to the linked value and
    ''' handles moves into and out of the "NULL" marker through doNotDrawMe and stopPaint. The
    ''' second phase runs only when a canvas exists and the metafile is missing, invalid or out of
    ''' date; it applies rotation and printer resolution, resizes the component to the symbol and
    ''' rebuilds the metafile.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Dim myRotation As MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles
        Try
            ' Changing the encoded data makes the cached metafile stale.
            If Barcode1.DataToEncode <> Me.Value(1) Then
                Barcode1.DataToEncode() = Me.Value(1)
                metaFileValid = False
            End If

            'making sure that the emf was created when the Barcode1.DataToEncode changed
            'the metafile can fail when thre is too much data, this check is only needed for the experimental black-box feature and crash code
            If Barcode1.IndependentEMF.Width > 0 Then
                'all is well, the symbol was able to initialize the EMF
            Else
                'there was an error trying to build the QR code, so skip it
            End If

            ' For the "NULL" marker, painting is stopped and the method returns before the second
            ' phase. The first such call only sets doNotDrawMe; repeated calls mark the metafile
            ' valid so it is not rebuilt.
            If Me.Value(1) = "NULL" Then
                stopPaint = True
                If doNotDrawMe = True Then
                    metaFileValid = True
                    Exit Sub
                End If
                doNotDrawMe = True
                Exit Sub
            Else
                stopPaint = False
                ' Coming back from the hidden state, the data is set again and the metafile is
                ' rebuilt at once. It is then marked invalid again, so the second phase
                ' regenerates it with the current rotation, resolution and size.
                If doNotDrawMe = True Then
                    doNotDrawMe = False
                    Barcode1.RotationAngle() = Barcode1.RotationAngle
                    'The Barcode1.DataToEncode is different now
                    Barcode1.DataToEncode() = Me.Value(1)
                    metaFileValid = False
                    'Update the Picture before drawing anything on the label
                    updateMetaFile()
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                End If
            End If

        Catch ex As Exception
            ' If the first phase fails while the component was still drawing, it switches to the
            ' hidden state, rebuilds the metafile and repaints. If it was already hidden, it just
            ' returns.
            If doNotDrawMe = False Then
                'tried to draw something but it failed. Remain blank now
                doNotDrawMe = True
                metaFileValid = False
                Me.updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        Try
            If getCanvas Is Nothing Then
                Exit Sub
            End If

            ' stopPaint stays set while rotation, resolution, size and metafile are being updated;
            ' it is cleared at the end of the update or in the handler below.
            stopPaint = True

            If mMetaFile Is Nothing Or metaFileValid = False Or (Barcode1.DataToEncode <> Me.Value(1)) Then
                If Barcode1.DataToEncode <> Me.Value(1) Then
                    Barcode1.DataToEncode() = Me.Value(1)
                End If

                ' Maps the label's rotation setting to the control's own rotation enumeration; the
                ' control's rotation is changed only when the two differ.
                Select Case Angle(False)
                    Case RotationAngles.angle_0
                        myRotation = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        myRotation = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        myRotation = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        myRotation = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If Barcode1.RotationAngle <> myRotation Then
                    Barcode1.RotationAngle() = myRotation
                End If


                ' Forces the symbol to render at the owner's cached printer resolution, the same
                ' setting the OwnerLabelComponent setter applies.
                If Barcode1.ResolutionCustomDPI <> OwnerLabelComponent.PrintingLayout.cachedPrinterResolution _
                    Or Barcode1.Resolution <> MidaDex.Windows.Forms.QRCodeBarcode.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI() = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution() = MidaDex.Windows.Forms.QRCodeBarcode.Resolutions.Custom
                End If


                'determine the automatic width and height if not set by the user
                'to keep the logic the same in the calculations bellow convert Widths back to points from pixels
                Dim tmpGraphics As Graphics = Me.CreateGraphics
                ' Picture pixels divided by DPI give inches, which are then converted to points;
                ' for example, a 600-pixel-wide picture at 300 DPI is 2 inches, or 144 points.
                Dim currentWidth As Single = RulerConverter.UnitsToPoints(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                Dim currentHeight As Single = RulerConverter.UnitsToPoints(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                tmpGraphics.Dispose()

                ' The component size always follows the generated symbol. For this reason, the
                ' Load handler turns off stretching in both directions.
                If Me.componentWidth <> currentWidth Or Me.componentHeight <> currentHeight Then
                    'Update the width and height to match the scaled EMF values that created the image
                    'the idea is that the percentage of increase should always be the same
                    Me.componentSize = New exactSize(currentWidth, currentHeight)
                End If


                'Update the Picture before drawing anything on the label
                updateMetaFile()
            End If
            stopPaint = False

        Catch ex As Exception
            stopPaint = False
            errorOut("DDBarcode_QRCode:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the symbol opens the same property dialog as showPropertyWindow.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        Me.showPropertyWindow()
    End Sub


    ''' <summary>
    ''' The component can be dragged but not stretched, because validateSettings sets its size from
    ''' the symbol. The cleared flag makes the first validation rebuild the metafile.
    ''' </summary>
    Private Sub DDBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False
        Me.metaFileValid = False
        Exit Sub
errorHandler: errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Shows a modal dialog for this component and disposes it once it closes. The canvas is then
    ''' invalidated, revalidated and repainted so the new settings take effect. If there is no
    ''' canvas, the resulting error goes to errorOut.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler

        ' A new dialog is created each time and released once it closes.
        Me.propertyWindow_DDSubComponent = New frmDDBarCode_QRCode(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()

        Me.getCanvas.metaFileValid = False
        'the barcode management does not resize the symbol based on font size and other factors
        Me.getCanvas.validateSettings(True, True)
        Me.getCanvas.Refresh()
        Exit Sub
errorHandler: errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)

    End Sub

End Class
