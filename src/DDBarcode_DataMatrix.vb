' Wraps a Data Matrix barcode control as a label sub-component: it loads and saves its settings as
' a blueprint XML element, keeps the barcode's data, rotation and resolution in step with the
' component, and renders the barcode for screen and print. The blueprint setter and getter mirror
' each other attribute by attribute and pass the nested base node to the base class, so the two
' must change together. validateSettings pushes Value(1) into Barcode1, sizes the component from
' the barcode picture and calls updateMetaFile, which records the picture into mMetaFile. The
' shared flags doNotDrawMe, stopPaint and metaFileValid steer which of these steps run. drawSelf
' paints Barcode1 straight onto a caller's graphics after converting offsets to pixels, and the
' literal value "NULL" in Value(1) suppresses drawing in drawSelf, updateMetaFile and
' validateSettings.
Imports System.Xml
Imports System.Drawing.Imaging

Partial Public Class DDBarcode_DataMatrix

    Inherits DDLinkedSubComponent


#Region "developer defined methods (overrides,new)"

    ''' <summary>
    ''' Exposes the designer-created Barcode1 so the property dialog and the blueprint code read and
    ''' write the same control instance.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.DataMatrixBarcode.DataMatrixBarcode
        Get
            Return Barcode1
        End Get
    End Property


    ''' <summary>
    ''' initlize default values for the ddbarcode control (primary work is done in the new control designer generated code)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        ' The handler is installed only after MyBase.New, so a failure in InitializeComponent or
        ' in the default assignments is reported through Debugger.errorOut instead of propagating
        ' out of the constructor.
        On Error GoTo ErrorHandler

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call

        Me.Angle(False) = RotationAngles.angle_0
        ' Sample data for the first linked value, so a newly placed component has something to
        ' encode and draw before the user supplies real data.
        LinkedDataValues(1).mStandardValue = "123456789012"
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDBarcode_DataMatrix:New", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Setting the owner also syncs the barcode's custom DPI to the owner's cached printer
    ''' resolution. The base setter must run first because the next lines read OwnerLabelComponent
    ''' back through the getter.
    ''' </summary>
    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            MyBase.OwnerLabelComponent = Value

            'If programmers do not specify the resolution to use for this component
            'use the resolution for the current printer

            Me.Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            ' Resolution is switched to Custom after the DPI is stored, so the custom value is in
            ' place when the mode changes; validateSettings repeats this pair whenever either
            ' setting drifts.
            Barcode1.Resolution = MidaDex.Windows.Forms.DataMatrixBarcode.Resolutions.Custom 'Set the resolution to use a custom value
        End Set
    End Property


    ''' <summary>
    ''' paint the barcode
    ''' </summary>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)

        ' The caller's page unit is saved because the conversions below switch the graphics to
        ' pixels. Finally restores it even when Exit Sub leaves early or painting throws.
        Dim currentPageUnit As GraphicsUnit = g.PageUnit
        Try
            ' A value of exactly "NULL" means nothing is painted; the Finally block still runs on
            ' this exit.
            If Me.Value(1) = "NULL" Then

                Exit Sub
            End If
            ' Pixel graphics need no conversion; the offsets are passed to PaintOnGraphics
            ' unchanged.
            If g.PageUnit = GraphicsUnit.Pixel Then

            ElseIf g.PageUnit = GraphicsUnit.Point Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Point offsets are turned into inches and then multiplied by the device DPI. For
                ' example, an offset that converts to 0.5 inch on a graphics with DpiX 300 becomes
                ' 150 pixels.
                xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Display offsets go display units to points, then to inches, then to pixels at
                ' the graphics' own DPI, so the same placement holds on screen and printer
                ' graphics.
                xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                ' Any other page unit (for example Millimeter or Inch) is rejected with a message
                ' and nothing is drawn.
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                Exit Sub
            End If

            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
            g.PageUnit = currentPageUnit
        Catch ex As Exception
            ' The Catch runs before Finally, so the error text is drawn while the page unit may
            ' still be Pixel, using the offsets as converted so far.
            drawErrorText(g, ex.Message, xOffset, yOffset)
        Finally
            g.PageUnit = currentPageUnit
        End Try


    End Sub


#End Region


#Region "Properties"
    ''' <summary>
    ''' return the name of this component as it appears in the blueprint xml file
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            ' Returns the constant element name. Shadows hides the base NodeName, so inside this
            ' class NodeName and MyBase.NodeName are different names, which the child-node loop in
            ' the setter relies on.
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' loads the blueprint xml node into this control
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            ' The handler below uses Resume Next, so any failing statement is reported and skipped
            ' rather than aborting the whole load.
            On Error GoTo ErrorHandler
            Dim i, j As Integer
            ' XML attributes are not child nodes, so an element with attributes but no children is
            ' ignored entirely. Nodes written by the getter always contain the base node as a
            ' child.
            If Value.HasChildNodes = True Then

                'Get the attributes of xlNodes
                With Value
                    Dim s1() As String
                    Dim s2() As String
                    ' Element names are compared upper-cased, so the match is case-insensitive.
                    If UCase(.Name) = UCase(NodeName) Then
                        ' Painting is held off while attributes are applied one by one and turned
                        ' back on below. An error is reported by ErrorHandler and loading goes on
                        ' with the next statement.
                        Barcode1.DoPaint = False
                        Dim tempStr As String

                        ' Attribute names are also upper-cased before comparison. The attributes
                        ' are applied in document order, one branch per known name.
                        For i = 0 To .Attributes.Count - 1
                            tempStr = UCase(.Attributes(i).Name)
                            If tempStr = UCase("ApplyTilde") Then
                                ' Boolean, string and integer attributes rely on VB's implicit
                                ' string conversion. They read back exactly what the getter wrote
                                ' with default ToString or CStr formatting.
                                Me.Barcode.ApplyTilde = .Attributes(i).Value
                            ElseIf tempStr = UCase("BackColor") Then
                                ' Colors are stored as signed 32-bit ARGB integer text produced by
                                ' ToArgb in the getter, so opaque colors appear as negative
                                ' numbers.
                                Me.Barcode.BackColor = Color.FromArgb(.Attributes(i).Value)
                            ElseIf tempStr = UCase("CaptionAbove") Then
                                Me.Barcode.CaptionAbove = .Attributes(i).Value
                            ElseIf tempStr = UCase("CaptionBelow") Then
                                Me.Barcode.CaptionBelow = .Attributes(i).Value
                            ElseIf tempStr = UCase("CaptionBottomAlignment") Then
                                Me.Barcode.CaptionBottomAlignment = CType(.Attributes(i).Value, StringAlignment)
                            ElseIf tempStr = UCase("CaptionBottomColor") Then
                                Me.Barcode.CaptionBottomColor = Color.FromArgb(.Attributes(i).Value)
                            ElseIf tempStr = UCase("CaptionBottomSpace") Then
                                ' Floating values are parsed with CI_US to match the getter's
                                ' ToString(CI_US), so a file holding "0.5" loads the same on
                                ' machines whose culture uses a comma decimal separator.
                                Me.Barcode.CaptionBottomSpace = Convert.ToSingle(.Attributes(i).Value, CI_US)
                            ElseIf tempStr = UCase("CaptionFontAbove") Then
                                ' Fonts are stored as "name::size::style", for example
                                ' "Arial::9::0". The size is parsed with CI_US and the style is
                                ' the integer FontStyle flags. The font is always rebuilt in pixel
                                ' units. A value with fewer than three parts raises, is reported
                                ' through ErrorHandler, and the load goes on.
                                s1 = Split(.Attributes(i).Value, "::")
                                Me.Barcode.CaptionFontAbove = New Font(s1(0), Convert.ToSingle(s1(1), CI_US), CType(s1(2), FontStyle), GraphicsUnit.Pixel)
                            ElseIf tempStr = UCase("CaptionFontBelow") Then
                                ' Same name::size::style layout and pixel unit as the caption font
                                ' above.
                                s2 = Split(.Attributes(i).Value, "::")
                                Me.Barcode.CaptionFontBelow = New Font(s2(0), Convert.ToSingle(s2(1), CI_US), CType(s2(2), FontStyle), GraphicsUnit.Pixel)
                            ElseIf tempStr = UCase("CaptionTopAlignment") Then
                                Me.Barcode.CaptionTopAlignment = CType(.Attributes(i).Value, StringAlignment)
                            ElseIf tempStr = UCase("CaptionTopColor") Then
                                Me.Barcode.CaptionTopColor = Color.FromArgb(.Attributes(i).Value)
                            ElseIf tempStr = UCase("CaptionTopSpace") Then
                                Me.Barcode.CaptionTopSpace = Convert.ToSingle(.Attributes(i).Value, CI_US)
                            ElseIf tempStr = UCase("EncodingMode") Then
                                Me.Barcode.EncodingMode = CType(.Attributes(i).Value, Integer)
                            ElseIf tempStr = UCase("ForeColor") Then
                                Me.Barcode.ForeColor = Color.FromArgb(.Attributes(i).Value)
                            ElseIf tempStr = UCase("LeftMarginCM") Then
                                Me.Barcode.LeftMarginCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                            ElseIf tempStr = UCase("PreferredFormat") Then
                                Me.Barcode.PreferredFormat = CType(.Attributes(i).Value, Integer)
                            ElseIf tempStr = UCase("Resolution") Then
                                ' A resolution loaded here can be replaced later by Custom and the
                                ' printer DPI, through the OwnerLabelComponent setter or
                                ' validateSettings.
                                Me.Barcode.Resolution = CType(.Attributes(i).Value, Integer)
                            ElseIf tempStr = UCase("TopMarginCM") Then
                                Me.Barcode.TopMarginCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                            ElseIf tempStr = UCase("XDimensionCM") Then
                                Me.Barcode.XDimensionCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                            ElseIf tempStr = UCase("XDimensionMILS") Then
                                Me.Barcode.XDimensionMILS = Convert.ToSingle(.Attributes(i).Value, CI_US)
                            Else
                                ' Unknown attributes are reported, but the loop continues with the
                                ' remaining attributes.
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(i).Name)
                            End If
                        Next
                        For j = 0 To .ChildNodes.Count - 1
                            ' Only the child element named after the base class is accepted and
                            ' handed to the base blueprint setter, which loads the shared
                            ' component settings. The getter writes that child.
                            If .ChildNodes(j).Name = MyBase.NodeName Then
                                MyBase.bluePrint = .ChildNodes(j)
                            Else
                                MsgBox(NodeName + " was unable to parse " + .ChildNodes(j).OuterXml + " FOR " + .ChildNodes(j).Name + " NODE")
                            End If
                        Next

                        ' Painting is re-enabled only after both the attributes and the base node
                        ' have been applied.
                        Barcode1.DoPaint = True
                    Else    'Can't parse so stick error message into value field
                        ' A node for a different component type is reported and leaves every
                        ' setting unchanged.
                        MsgBox(NodeName + " was unable to parse " + .InnerXml + " FOR " + .Name + " NODE")
                    End If
                End With
            End If
            Exit Property
ErrorHandler:
            Debugger.errorOut("DDBarcode_DataMatrix:bluePrint", False, True, 0, Nothing)
            ' Execution resumes after the failing statement, so later attributes and the DoPaint
            ' reset still run.
            Resume Next
        End Set
    End Property

    ''' <summary>
    ''' returns the xml node that represents this DDBarcode object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            ' Builds a fresh element in parentNode's document with one attribute per barcode
            ' setting, in the same formats the setter parses. On error, the getter falls through
            ' and returns Nothing.
            On Error GoTo ErrorHandler

            Dim ownerDocument As XmlDocument = parentNode.OwnerDocument
            Dim newSubNode As XmlNode
            Dim newAttribute As XmlAttribute

            'Create a new node, and specify its Type and Name.
            newSubNode = ownerDocument.CreateNode(XmlNodeType.Element, mNodeName, "")

            'Create a new attribute, and specify its Name and Value
            newAttribute = ownerDocument.CreateAttribute("ApplyTilde")
            newAttribute.Value = Me.Barcode.ApplyTilde
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("BackColor")
            ' ToArgb yields an Integer that is converted to text implicitly. FromArgb in the
            ' setter reverses this.
            newAttribute.Value = Me.Barcode.BackColor.ToArgb
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionAbove")
            newAttribute.Value = Me.Barcode.CaptionAbove
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionBelow")
            newAttribute.Value = Me.Barcode.CaptionBelow
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionBottomAlignment")
            ' Enum values are saved as their numeric text so that CType in the setter can convert
            ' them straight back.
            newAttribute.Value = CStr(Me.Barcode.CaptionBottomAlignment)
            newSubNode.Attributes.Append(newAttribute)
            newAttribute = ownerDocument.CreateAttribute("CaptionBottomColor")
            newAttribute.Value = Me.Barcode.CaptionBottomColor.ToArgb
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionBottomSpace")
            newAttribute.Value = Me.Barcode.CaptionBottomSpace.ToString(CI_US)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionFontAbove")
            Dim tempStr As String
            ' Writes the font as name::size::style with the size in CI_US, matching the Split on
            ' "::" in the setter.
            tempStr = Me.Barcode.CaptionFontAbove.Name & "::"
            tempStr += Me.Barcode.CaptionFontAbove.Size.ToString(CI_US) & "::"
            tempStr += CStr(Me.Barcode.CaptionFontAbove.Style)
            newAttribute.Value = tempStr

            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionFontBelow")
            tempStr = Me.Barcode.CaptionFontBelow.Name & "::"
            tempStr += Me.Barcode.CaptionFontBelow.Size.ToString(CI_US) & "::"
            tempStr += CStr(Me.Barcode.CaptionFontBelow.Style)
            newAttribute.Value = tempStr
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionTopAlignment")
            newAttribute.Value = CStr(Me.Barcode.CaptionTopAlignment)
            newSubNode.Attributes.Append(newAttribute)
            newAttribute = ownerDocument.CreateAttribute("CaptionTopColor")
            newAttribute.Value = Me.Barcode.CaptionTopColor.ToArgb
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("CaptionTopSpace")
            newAttribute.Value = Me.Barcode.CaptionTopSpace.ToString(CI_US)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("EncodingMode")
            newAttribute.Value = CStr(Me.Barcode.EncodingMode)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("ForeColor")
            newAttribute.Value = Me.Barcode.ForeColor.ToArgb
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("LeftMarginCM")
            newAttribute.Value = Me.Barcode.LeftMarginCM.ToString(CI_US)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("PreferredFormat")
            ' PreferredFormat and Resolution are saved as integers, mirroring the CType(...,
            ' Integer) reads in the setter.
            newAttribute.Value = CInt(Me.Barcode.PreferredFormat)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("Resolution")
            newAttribute.Value = CInt(Me.Barcode.Resolution)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("TopMarginCM")
            newAttribute.Value = Me.Barcode.TopMarginCM.ToString(CI_US)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("XDimensionCM")
            newAttribute.Value = Me.Barcode.XDimensionCM.ToString(CI_US)
            newSubNode.Attributes.Append(newAttribute)

            newAttribute = ownerDocument.CreateAttribute("XDimensionMILS")
            newAttribute.Value = Me.Barcode.XDimensionMILS.ToString(CI_US)
            newSubNode.Attributes.Append(newAttribute)


            ' The element is attached to the parent before the base call, and the base node is
            ' created under newSubNode. This produces the child element that the setter's
            ' ChildNodes loop expects.
            parentNode.AppendChild(newSubNode)
            ' The base is always called with True and an empty save location, whatever arguments
            ' this getter received; its returned node is not used further.
            Dim tempNode As XmlNode = MyBase.bluePrint(newSubNode, True, "")

            Return newSubNode
ErrorHandler:
            ' After reporting, control reaches End Get, so callers receive Nothing instead of a
            ' partly built node.
            Debugger.errorOut("DDBarcode_DataMatrix:bluePrint", False, True, 0, Nothing)
        End Get
    End Property



#End Region

#Region "private methods"


    ''' <summary>
    ''' Records the barcode picture into a new EMF+ metafile sized to the component and stores it in
    ''' mMetaFile. On success it sets metaFileValid; on failure it returns Nothing and leaves
    ''' mMetaFile cleared.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Metafile 'return the Metafile

        ' Holds the text of the step in progress, so the error message at the end names the
        ' statement that failed.
        Dim currentMethodLine As String = ""
        Dim doNotDrawMeNow As Boolean
        Dim hdc As IntPtr
        Dim metaFile1 As Metafile, metaGraphics As Graphics, newGraphics As Graphics
        Try
            currentMethodLine = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The old metafile is disposed and the field cleared first, so a failure later leaves
            ' mMetaFile as Nothing rather than a disposed object.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()
            mMetaFile = Nothing
            Try
                currentMethodLine = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Reading IndependentEMF acts as a probe: if it throws, both the local and the
                ' shared doNotDrawMe flag are set, and the metafile is recorded empty instead of
                ' failing.
                If Barcode1.IndependentEMF.Width > 0 Then

                End If
            Catch ex As Exception
                doNotDrawMeNow = True
                doNotDrawMe = True
            End Try


            currentMethodLine = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            ' The control's own graphics provide the reference device context for the metafile
            ' recording.
            newGraphics = Me.CreateGraphics()


            currentMethodLine = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            hdc = newGraphics.GetHdc()

            currentMethodLine = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            metaFile1 = New Metafile(hdc, EmfType.EmfPlusOnly)

            currentMethodLine = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            metaGraphics = Graphics.FromImage(metaFile1)

            currentMethodLine = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Points are used for recording, so componentWidth and componentHeight, which
            ' validateSettings sets in points, map directly onto the drawn size.
            metaGraphics.PageUnit = GraphicsUnit.Point


            currentMethodLine = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' VB's And evaluates both sides. A "NULL" value or a failed probe leaves the metafile
            ' empty, and that empty metafile is still returned as valid.
            If Not Me.Value(1) = "NULL" And doNotDrawMeNow = False Then

                currentMethodLine = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If

            currentMethodLine = "metaGraphics.Dispose()"
            ' The recording graphics is disposed before the device context is released, so the
            ' metafile is complete before its reference handle goes away.
            metaGraphics.Dispose()

            currentMethodLine = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            ' Clearing the handle means the failure path receives IntPtr.Zero rather than a handle
            ' that has already been released.
            hdc = IntPtr.Zero

            currentMethodLine = "newGraphics.Dispose()"
            newGraphics.Dispose()


            currentMethodLine = "mMetaFile = metaFile1"
            mMetaFile = metaFile1


            currentMethodLine = "Return metaFile1"
            metaFileValid = True
            Return metaFile1
        Catch
            MsgBox("An error occured executing the following line of code" & vbCr & currentMethodLine & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_DataMatrix:updateMetafile  - ERROR")
            Err.Clear()
            ' Passes whatever was created before the failure; some of these may still be Nothing,
            ' depending on which step threw.
            releaseFailedRecording(metaGraphics, newGraphics, hdc, metaFile1)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Runs in two phases. The first syncs the data and handles the "NULL" and failed-picture
    ''' states through doNotDrawMe. The second, when the metafile is missing, invalid or out of
    ''' date, sizes the component from the barcode picture and records a new metafile.
    ''' </summary>
    Public Overrides Sub validateSettings()

        '' ''********************************************************************
        '' ''***This routine can be called by

        '' ''   this.propertyWindow,
        '' ''   any used defined events,
        '' ''   any system defined, system initiated events
        '' ''
        '' ''   Be careful that events are not re-firing. (such as possible infinate loops or the performs calling eachother)
        '' ''
        '' ''********************************************************************
        Try
            ' In a single-line If, the colon-joined statement is also conditional, so the metafile
            ' is marked stale only when the data actually changed.
            If Barcode1.DataToEncode <> Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1) : metaFileValid = False
            ' This read can throw when the barcode has no usable picture, which sends control to
            ' the Catch below.
            If Barcode1.IndependentEMF.Width > 0 Then

            End If

            If Not Me.Value(1) = "NULL" Then
                stopPaint = False
                ' Leaving the "NULL" state: the flag is reset, the barcode settings are
                ' reassigned, and a metafile is recorded at once. metaFileValid is then forced
                ' False so the second phase records again with proper sizing.
                If doNotDrawMe = True Then
                    doNotDrawMe = False
                    Barcode1.RotationAngle = Barcode1.RotationAngle 'recall updateMetafile()
                    Barcode1.DataToEncode = Me.Value(1) 'recall updateMetafile()
                    metaFileValid = False
                    updateMetaFile()
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                End If
            Else
                ' For a "NULL" value, the first call sets doNotDrawMe and exits. A second call
                ' finds it already set, marks the metafile valid and exits, so the sizing phase is
                ' skipped while the value stays "NULL".
                stopPaint = True
                If doNotDrawMe = True Then
                    metaFileValid = True  'Forces metfileNULL image to be used instead of updating an nothing and then not redrawing because metafile is valid but there is no metafile
                    Exit Sub
                Else
                    doNotDrawMe = True
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' On the first failure only, the component is marked undrawable and an empty metafile
            ' is recorded and shown. Repeated failures exit without redrawing.
            If doNotDrawMe = False Then
                doNotDrawMe = True
                metaFileValid = False
                updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        Try
            ' Sizing needs a canvas. stopPaint stays True during the rebuild so the component is
            ' not painted half-updated.
            If getCanvas Is Nothing Then Exit Sub
            stopPaint = True
            If mMetaFile Is Nothing Or metaFileValid = False Or Barcode1.DataToEncode <> Me.Value(1) Then
                If Barcode1.DataToEncode <> Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1)
                'determine component sizes
                Dim deltaComponentWidth As Single
                Dim deltaComponentHeight As Single

                Dim oldRotationAngle As MidaDex.Windows.Forms.DataMatrixBarcode.RotationAngles
                ' Maps the component's own angle enum onto the barcode library's equivalent; the
                ' barcode is only reassigned when the angle differs.
                Select Case Angle(False)
                    Case RotationAngles.angle_0
                        oldRotationAngle = MidaDex.Windows.Forms.DataMatrixBarcode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        oldRotationAngle = MidaDex.Windows.Forms.DataMatrixBarcode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        oldRotationAngle = MidaDex.Windows.Forms.DataMatrixBarcode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        oldRotationAngle = MidaDex.Windows.Forms.DataMatrixBarcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If Not Barcode1.RotationAngle = oldRotationAngle Then Barcode1.RotationAngle = oldRotationAngle

                ' Keeps the barcode rendering at the printer's DPI in Custom mode, so the
                ' picture's pixel size converts back to a physical size.
                If Not Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or _
                    Not Barcode1.Resolution = MidaDex.Windows.Forms.DataMatrixBarcode.Resolutions.Custom Then

                    Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = MidaDex.Windows.Forms.DataMatrixBarcode.Resolutions.Custom 'Set the resolution to use a custom value
                End If

                Dim g As Graphics = Me.CreateGraphics()
                'Turn the components dimensions back into points so paper size will be a multiple of component size
                deltaComponentWidth = RulerConverter.UnitsToPoints(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                deltaComponentHeight = RulerConverter.UnitsToPoints(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)

                g.Dispose()

                ' The size is only reassigned when it changed, which avoids needless resize work
                ' on every validation.
                If Not componentWidth = deltaComponentWidth Or Not componentHeight = deltaComponentHeight Then
                    componentSize = New exactSize(deltaComponentWidth, deltaComponentHeight)
                End If

                ' Records the metafile after the size is set, because updateMetaFile draws the
                ' picture scaled to componentWidth and componentHeight.
                updateMetaFile()
                If Me.Visible = True And componentWidth > 1 And componentHeight > 1 Then

                End If
            End If
            stopPaint = False
        Catch ex As Exception
            Debugger.errorOut("DDBarcode_DataMatrix:validateSettings", False, True, 0, Nothing)
        End Try

    End Sub


#End Region

#Region "Events"

    ''' <summary>
    ''' Double-clicking the barcode opens the same property dialog as other entry points.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        showPropertyWindow()
    End Sub


    ''' <summary>
    ''' Allows the parent to be dragged but not stretched, because the size comes from the barcode
    ''' picture in validateSettings. Clearing metaFileValid makes the first validation record a
    ''' metafile.
    ''' </summary>
    Private Sub DDBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        ParentDDComponent.isDraggable = True
        ParentDDComponent.isHorizontallyStretchable = False
        ParentDDComponent.isVerticallyStretchable = False
        metaFileValid = False
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Disposes any previous dialog and shows a new modal one owned by the parent form. ShowDialog
    ''' blocks, so the canvas is invalidated, revalidated and refreshed only after the user closes
    ''' it, which makes the edits visible.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo ErrorHandler
        If propertyWindow_DDSubComponent IsNot Nothing Then propertyWindow_DDSubComponent.Dispose()
        propertyWindow_DDSubComponent = New frmDDBarcode_DataMatrix(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.Refresh()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub


#End Region

#Region "private variables"

    ''' <summary>
    ''' The last property dialog opened, kept until the next showPropertyWindow call disposes it.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarcode_DataMatrix


    ''' <summary>
    ''' The element name written by the bluePrint getter and matched case-insensitively by the
    ''' setter; changing it makes previously saved blueprints unreadable by this class.
    ''' </summary>
    Private Const mNodeName As String = "Barcode_DataMatrix"
#End Region


End Class
