' Wraps an embedded PDF417 barcode control (Barcode1) as a label sub-component. It saves the
' barcode's settings to XML attributes and loads them back, paints the barcode onto a Graphics,
' and records it into a cached EMF+ metafile. The bluePrint getter and setter share one text
' format per attribute, and both hand the nested child element to the base class. validateSettings
' copies the text in Value(1) into the barcode, sets rotation and the printer resolution, sizes
' the component from the rendered picture, and then calls updateMetaFile. The flags doNotDrawMe,
' stopPaint and metaFileValid pass state between those two methods. A value of "NULL" turns
' drawing off.
Option Explicit On

Imports System.Xml

Public Class DDBarcode_PDF417
    Inherits DDLinkedSubComponent

    ''' <summary>
    ''' Gives callers direct access to the embedded barcode control. Changes made through it reach
    ''' the cached metafile only when validateSettings later finds metaFileValid False, no metafile,
    ''' or changed data.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode
        Get
            Return Barcode1
        End Get
    End Property

    ''' <summary>
    ''' Setting the owner also puts the barcode on custom resolution at the owner layout's cached
    ''' printer DPI, so the generated picture is sized for the printer. The value must not be
    ''' Nothing, because its PrintingLayout is read right away.
    ''' </summary>
    Public Overloads Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            MyBase.OwnerLabelComponent = Value
            ' The DPI is assigned before Resolution is switched to Custom. validateSettings
            ' applies the same pair again, in the same order, whenever either value has drifted.
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Barcode1.Resolution = MidaDex.Windows.Forms.PDF417Barcode.Resolutions.Custom
        End Set
    End Property

    ''' <summary>
    ''' Builds the designer controls and sets rotation to 0. It seeds linked data value 1 with a
    ''' 12-digit sample so a new component has something to encode. If any step raises, the handler
    ''' reports it through Debugger.errorOut and the constructor still returns, leaving later
    ''' defaults unset.
    ''' </summary>
    Sub New()
        MyBase.New()

        On Error GoTo errorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This is the component's own angle enum; validateSettings maps it onto the barcode
        ' control's rotation enum.
        Angle(False) = RotationAngles.angle_0


        'Add any initialization after the InitializeComponent() call.

        'SET COMPONET DEFAULT VALUES
        LinkedDataValues(1).mStandardValue = "123456789012"
        Barcode1.PDFColumns = 0

L0:
        ' Keeps the normal path from falling into the handler below.
        Exit Sub
errorHandler:
        Debugger.errorOut("DDBarcode_PDF417:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Holds the last property dialog so showPropertyWindow can dispose it before opening a new
    ''' one.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarcode_PDF417
    Private Const mNodeName As String = "Barcode_PDF417"
    ''' <summary>
    ''' Shadows the base name: this element name is written and expected for the barcode settings,
    ''' while the base class's NodeName names the nested child element that carries the inherited
    ''' settings.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Loads settings from an element written by the bluePrint getter. Each attribute name is
    ''' upper-cased and matched case-insensitively. Floats are parsed with CI_US so decimal points
    ''' read the same on any machine. Child elements whose name matches the base NodeName are passed
    ''' to the base setter. Any error jumps to the handler, which keeps the attributes already
    ''' applied.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo errorHandler
            ' An element with attributes but no child nodes is skipped entirely, so a valid save
            ' always carries the base child element.
            If Value.HasChildNodes Then

                Dim i As Integer, j As Integer

                Dim myNode As XmlNode = Value, eachAttribute As String
                If UCase(myNode.Name) = UCase(NodeName) Then
                    ' Painting is held off while many properties change, so the control does not
                    ' redraw after each attribute.
                    Barcode1.DoPaint = False
                    For i = 0 To myNode.Attributes.Count - 1
                        eachAttribute = UCase(myNode.Attributes(i).Name)
                        If eachAttribute = UCase("ApplyTilde") Then
                            Barcode1.ApplyTilde = CBool(myNode.Attributes(i).Value)
                        ElseIf eachAttribute = UCase("BackColor") Then
                            ' Colors are stored as signed ARGB integers; for example, opaque black
                            ' is -16777216.
                            Barcode1.BackColor = Color.FromArgb(CInt(myNode.Attributes(i).Value))
                        ElseIf eachAttribute = UCase("CaptionAbove") Then
                            Barcode1.CaptionAbove = myNode.Attributes(i).Value
                        ElseIf eachAttribute = UCase("CaptionBelow") Then
                            Barcode1.CaptionBelow = myNode.Attributes(i).Value
                        ElseIf eachAttribute = UCase("CaptionBottomAlignment") Then
                            ' Enums are stored as integers. Enum.ToObject accepts a number the
                            ' enum does not define without raising.
                            Barcode1.CaptionBottomAlignment = CType(System.Enum.ToObject(GetType(System.Drawing.StringAlignment), CInt(myNode.Attributes(i).Value)), StringAlignment)
                        ElseIf eachAttribute = UCase("CaptionBottomColor") Then
                            Barcode1.CaptionBottomColor = Color.FromArgb(CInt(myNode.Attributes(i).Value))
                        ElseIf eachAttribute = UCase("CaptionBottomSpace") Then
                            Barcode1.CaptionBottomSpace = Convert.ToSingle(myNode.Attributes(i).Value, CI_US)
                        ElseIf eachAttribute = UCase("CaptionFontAbove") Then
                            ' Format is "name::size::style". For example, "MyFont::8.25::1" gives
                            ' family MyFont, size 8.25 and FontStyle.Bold. Fewer than three parts
                            ' raises an index error into the handler. The font is rebuilt in pixel
                            ' units, so the size is read as pixels.
                            Dim mystring As String() = Split(myNode.Attributes(i).Value, "::")
                            Barcode1.CaptionFontAbove = New Font(mystring(0), Convert.ToSingle(mystring(1), CI_US), CType(System.Enum.ToObject(GetType(System.Drawing.FontStyle), CInt(mystring(2))), FontStyle), System.Drawing.GraphicsUnit.Pixel)
                        ElseIf eachAttribute = UCase("CaptionFontBelow") Then
                            Dim mystring As String() = Split(myNode.Attributes(i).Value, "::")
                            Barcode1.CaptionFontBelow = New Font(mystring(0), Convert.ToSingle(mystring(1), CI_US), CType(System.Enum.ToObject(GetType(System.Drawing.FontStyle), CInt(mystring(2))), FontStyle), System.Drawing.GraphicsUnit.Pixel)
                        ElseIf eachAttribute = UCase("CaptionTopAlignment") Then
                            Barcode1.CaptionTopAlignment = CType(System.Enum.ToObject(GetType(System.Drawing.StringAlignment), CInt(myNode.Attributes(i).Value)), StringAlignment)
                        ElseIf eachAttribute = UCase("CaptionTopColor") Then
                            Barcode1.CaptionTopColor = Color.FromArgb(CInt(myNode.Attributes(i).Value))
                        ElseIf eachAttribute = UCase("CaptionTopSpace") Then
                            Barcode1.CaptionTopSpace = Convert.ToSingle(myNode.Attributes(i).Value, CI_US)
                        ElseIf eachAttribute = UCase("PDFMode") Then
                            Barcode1.PDFMode = CType(System.Enum.ToObject(GetType(MidaDex.Windows.Forms.PDF417Barcode.PDF417Modes), CInt(myNode.Attributes(i).Value)), MidaDex.Windows.Forms.PDF417Barcode.PDF417Modes)
                        ElseIf eachAttribute = UCase("ForeColor") Then
                            Barcode1.ForeColor = Color.FromArgb(CInt(myNode.Attributes(i).Value))
                        ElseIf eachAttribute = UCase("Resolution") Then
                            ' A loaded Resolution does not last: setting OwnerLabelComponent or
                            ' running validateSettings switches it back to Custom at the printer
                            ' DPI.
                            Barcode1.Resolution = CType(System.Enum.ToObject(GetType(MidaDex.Windows.Forms.PDF417Barcode.Resolutions), CInt(myNode.Attributes(i).Value)), MidaDex.Windows.Forms.PDF417Barcode.Resolutions)
                        ElseIf eachAttribute = UCase("LeftMarginCM") Then
                            Barcode1.LeftMarginCM = Convert.ToSingle(myNode.Attributes(i).Value, CI_US)
                        ElseIf eachAttribute = UCase("TopMarginCM") Then
                            Barcode1.TopMarginCM = Convert.ToSingle(myNode.Attributes(i).Value, CI_US)
                        ElseIf eachAttribute = UCase("XDimensionCM") Then
                            Barcode1.XDimensionCM = Convert.ToSingle(myNode.Attributes(i).Value, CI_US)
                        ElseIf eachAttribute = UCase("XDimensionMILS") Then
                            Barcode1.XDimensionMILS = Convert.ToSingle(myNode.Attributes(i).Value, CI_US)
                        ElseIf eachAttribute = UCase("PDFColumns") Then
                            Barcode1.PDFColumns = CInt(myNode.Attributes(i).Value)
                        ElseIf eachAttribute = UCase("PDFErrorCorrectionLevel") Then
                            Barcode1.PDFErrorCorrectionLevel = CInt(myNode.Attributes(i).Value)
                        ElseIf eachAttribute = UCase("PDFRows") Then
                            Barcode1.PDFRows = CInt(myNode.Attributes(i).Value)
                        ElseIf eachAttribute = UCase("Truncated") Then
                            Barcode1.Truncated = CBool(myNode.Attributes(i).Value)
                        ElseIf eachAttribute = UCase("XtoYRatio") Then
                            Barcode1.XtoYRatio = Convert.ToDouble(myNode.Attributes(i).Value, CI_US)
                        Else
                            ' An unknown attribute only shows a message, and the loop goes on, so
                            ' one bad name does not stop the load.
                            MsgBox("Error: " & NodeName & "-unknown attribute:" & myNode.Attributes(i).Name)
                        End If
                    Next

                    'RECURSIVE Create SubComponent Nodes
                    For j = 0 To (myNode.ChildNodes.Count - 1)
                        ' Unlike the own-name check above, this match is case-sensitive.
                        If myNode.ChildNodes(j).Name = MyBase.NodeName Then
                            MyBase.bluePrint = myNode.ChildNodes(j)
                        Else
                            MsgBox(NodeName & " was unable to parse " & myNode.ChildNodes(j).OuterXml & " FOR " & myNode.ChildNodes(j).Name & " NODE")
                        End If
                    Next
                    ' Painting is turned back on only after every attribute and child has been
                    ' applied.
                    Barcode1.DoPaint = True
                Else
                    ' The wrong element name reports the inner XML and applies nothing.
                    MsgBox(NodeName & " was unable to parse " & myNode.InnerXml & " FOR " & myNode.Name & " NODE")
                End If
                myNode = Nothing
            End If

L0:
            Exit Property
errorHandler:
            ' The error path turns painting back on so the control is not left unable to paint.
            Barcode1.DoPaint = True
            Debugger.errorOut("DDBarcode_PDF417:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Builds a new element in the parent's document and writes every barcode setting as an
    ''' attribute, in the format the setter parses. It appends the element to parentNode and then
    ''' lets the base getter add its own child inside it. The base is always called with True and
    ''' "", whatever arguments were passed here. After an error the getter returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            On Error GoTo errorHandler
            Dim temp As XmlNode
            Dim newNode As XmlNode, myOwnerDocument As XmlDocument
            Dim newAttribute As XmlAttribute
            ' parentNode must be a node inside a document, not the XmlDocument itself, whose
            ' OwnerDocument is Nothing.
            myOwnerDocument = parentNode.OwnerDocument
            newNode = myOwnerDocument.CreateNode(XmlNodeType.Element, mNodeName, "")

            newAttribute = myOwnerDocument.CreateAttribute("ApplyTilde")
            ' The Boolean becomes "True" or "False" as text, which CBool reads back in the setter.
            newAttribute.Value = Barcode1.ApplyTilde
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("BackColor")
            newAttribute.Value = CStr(Barcode1.BackColor.ToArgb)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionAbove")
            newAttribute.Value = Barcode1.CaptionAbove
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionBelow")
            newAttribute.Value = Barcode1.CaptionBelow
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionBottomAlignment")
            ' The enum is written as its integer, to be read back with Enum.ToObject.
            newAttribute.Value = CInt(Barcode1.CaptionBottomAlignment)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionBottomColor")
            newAttribute.Value = CStr(Barcode1.CaptionBottomColor.ToArgb)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionBottomSpace")
            newAttribute.Value = Barcode1.CaptionBottomSpace.ToString(CI_US)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionFontAbove")
            ' Font size is written with CI_US, so the setter's Convert.ToSingle reads the same
            ' number on any locale.
            newAttribute.Value = Barcode1.CaptionFontAbove.Name & "::" & Barcode1.CaptionFontAbove.Size.ToString(CI_US) & "::" & CInt(Barcode1.CaptionFontAbove.Style)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionFontBelow")
            newAttribute.Value = Barcode1.CaptionFontBelow.Name & "::" & Barcode1.CaptionFontBelow.Size.ToString(CI_US) & "::" & CInt(Barcode1.CaptionFontBelow.Style)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionTopAlignment")
            newAttribute.Value = CInt(Barcode1.CaptionTopAlignment)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionTopColor")
            newAttribute.Value = CStr(Barcode1.CaptionTopColor.ToArgb)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("CaptionTopSpace")
            newAttribute.Value = Barcode1.CaptionTopSpace.ToString(CI_US)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("PDFMode")
            newAttribute.Value = CInt(Barcode1.PDFMode)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("ForeColor")
            newAttribute.Value = CStr(Barcode1.ForeColor.ToArgb)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("Resolution")
            newAttribute.Value = CInt(Barcode1.Resolution)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("LeftMarginCM")
            newAttribute.Value = Barcode1.LeftMarginCM.ToString(CI_US)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("TopMarginCM")
            newAttribute.Value = Barcode1.TopMarginCM.ToString(CI_US)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("XDimensionCM")
            newAttribute.Value = Barcode1.XDimensionCM.ToString(CI_US)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("XDimensionMILS")
            newAttribute.Value = Barcode1.XDimensionMILS.ToString(CI_US)
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("PDFColumns")
            ' Integers are converted to text implicitly; the setter reads them back with CInt.
            newAttribute.Value = Barcode1.PDFColumns
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("PDFErrorCorrectionLevel")
            newAttribute.Value = Barcode1.PDFErrorCorrectionLevel
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("PDFRows")
            newAttribute.Value = Barcode1.PDFRows
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("Truncated")
            newAttribute.Value = Barcode1.Truncated
            newNode.Attributes.Append(newAttribute)

            newAttribute = myOwnerDocument.CreateAttribute("XtoYRatio")
            newAttribute.Value = Barcode1.XtoYRatio.ToString(CI_US)
            newNode.Attributes.Append(newAttribute)

            ' Only the local reference is cleared; newNode stays attached to the document.
            myOwnerDocument = Nothing
            parentNode.AppendChild(newNode)

            ' The base output goes inside newNode. This is the child element the setter later
            ' sends back to MyBase.bluePrint.
            temp = MyBase.bluePrint(newNode, True, "")
            Return newNode

L0:
            Exit Property
errorHandler:
            Debugger.errorOut("DDBarcode_PDF417:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Paints the barcode at the given offsets. The barcode control paints in pixels, so Point and
    ''' Display page units are switched to Pixel and the offsets converted. For example, an offset
    ''' that converts to 1.5 inches becomes 450 pixels at DpiX 300. Any other unit shows a message
    ''' and draws nothing. A thrown error draws its message as text at the offsets.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Try
            'this is here so that no properties have to be selected to print this component
            If Me.Value(1) = "NULL" Then
                Exit Sub
            End If

            Dim oldPageUnit As System.Drawing.GraphicsUnit = g.PageUnit
            If Not g.PageUnit = Drawing.GraphicsUnit.Pixel Then
                If g.PageUnit = Drawing.GraphicsUnit.Point Then
                    g.PageUnit = Drawing.GraphicsUnit.Pixel
                    xOffset = CSng(RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX)
                    yOffset = CSng(RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY)
                ElseIf g.PageUnit = Drawing.GraphicsUnit.Display Then
                    g.PageUnit = Drawing.GraphicsUnit.Pixel
                    ' Display units go to points first, then to inches, then to pixels at the
                    ' device DPI.
                    xOffset = CSng(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX)
                    yOffset = CSng(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY)
                Else
                    MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & CStr(g.PageUnit))
                    Exit Sub
                End If
            End If
            Barcode1.PaintOnGraphics(g, xOffset, yOffset)

            ' Restores the caller's unit so later drawing on the same Graphics is not in pixels.
            g.PageUnit = oldPageUnit
        Catch ex As Exception
            drawErrorText(g, ex.Message, xOffset, yOffset)
        End Try
    End Sub

    'METAFILE FUNCTIONALITY
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        ' Records the barcode into a new EMF+ metafile, caches it in mMetaFile, marks it valid and
        ' returns it. The variable line tracks the current step so the error message can name it.
        ' On failure the partial recording goes to releaseFailedRecording and Nothing is returned.
        Dim line As String = ""
        Dim hdc As IntPtr
        Dim metaFile1 As System.Drawing.Imaging.Metafile, metaGraphics As Graphics, newGraphics As Graphics
        Try

            'dispose of metafile if it is non-nothing
            line = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The old metafile is dropped first, so after a failed rebuild mMetaFile is Nothing
            ' rather than a disposed image.
            If Not mMetaFile Is Nothing Then
                mMetaFile.Dispose()
                mMetaFile = Nothing
            End If

            Dim skipImage As Boolean
            Try
                'check to see if property has been set
                line = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Only the read matters: if reading IndependentEMF throws, the barcode cannot
                ' render. The metafile is then built empty and doNotDrawMe is set.
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch ex As Exception
                'ignore this error
                skipImage = True
                doNotDrawMe = True
            End Try

            'Create a MetaFile2 object
            line = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            ' Create the Graphics object that the code uses to display the image.
            newGraphics = Me.CreateGraphics()

            'metafile copied code here
            line = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            ' While this HDC is held, newGraphics cannot be used for drawing; it is released
            ' before newGraphics is disposed.
            hdc = newGraphics.GetHdc()
            line = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The screen HDC serves only as the reference device for the recording.
            metaFile1 = New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)

            line = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            ' Get the Graphics object from the metafile.
            metaGraphics = Graphics.FromImage(metaFile1)

            line = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Point units match componentWidth and componentHeight, which validateSettings
            ' computes in points.
            metaGraphics.PageUnit = GraphicsUnit.Point

            line = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' The image is drawn only when the value is not "NULL" and the probe above succeeded;
            ' otherwise the metafile stays empty.
            If Not (Me.Value(1) = "NULL") And skipImage = False Then
                'set drawing size for the control
                line = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If

            line = "metaGraphics.Dispose()"
            ' The recording is complete only after the metafile's Graphics is disposed, so this
            ' must come before the metafile is cached or returned.
            metaGraphics.Dispose()

            'release the HDC back to the display
            'This is provided to avoid a memory leak when calling RecordMetafile.  
            'After calling RecordMetafile, the resulting Metafile is not associated with the original control (Me). 
            'Consequently, in this code, after the path has been drawn, release the HDC back to the display. 
            'An alternative method is to call RecordMetafile.CreateGraphics() and dispose of the Graphics object.
            line = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            ' Zeroed so a later failure does not pass an already-released handle to
            ' releaseFailedRecording.
            hdc = IntPtr.Zero

            'dispose of newgraphics to release bitmap/image
            line = "newGraphics.Dispose()"
            newGraphics.Dispose()

            line = "mMetaFile = metaFile1"
            mMetaFile = metaFile1

            line = "Return metaFile1"
            ' metaFileValid is set only on this success path.
            metaFileValid = True
            Return metaFile1

        Catch ex As Exception
            ' The message names the last step reached, taken from line.
            MsgBox("An error occured executing the following line of code" & vbCr & line & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_PDF417:updateMetafile  - ERROR")
            Err.Clear()
            releaseFailedRecording(metaGraphics, newGraphics, hdc, metaFile1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs in two phases. The first copies Value(1) into DataToEncode and decides drawing. "NULL"
    ''' stops painting and exits; a second "NULL" in a row also marks the metafile valid so nothing
    ''' is rebuilt. The second phase needs a canvas. It rebuilds only when the metafile is missing,
    ''' invalid or stale: it maps rotation, enforces the printer DPI, resizes the component from the
    ''' picture, then records. stopPaint stays True while that happens.
    ''' </summary>
    Public Overrides Sub validateSettings()
        'This sub gets called by validateSettings in the parent component
        'when a property or datapoint is changed.  That sub takes care of updating graphics, 
        'restarting autoscroll, and updating the metafile.  This sub goes in and sets the 
        'component up for paint.  That means you should go do something to
        'the property that will cause it to update itself
        Try
            'ADDED 072803 because UPC screen wasn't showing up correctly
            If Not Barcode1.DataToEncode = Me.Value(1) Then
                Barcode1.DataToEncode = Me.Value(1)
                metaFileValid = False
            End If
            ' Probe: if reading IndependentEMF throws, control jumps to the catch below, which
            ' marks the component unrenderable.
            If Barcode1.IndependentEMF.Width > 0 Then
            End If

            'changed on 3-31-03 to pay attention to doNotDrawMe. 
            'previously it attempted to update metafile before back
            'ground had been detected and printing control was visible
            If Not (Me.Value(1) = "NULL") Then 'if we need to draw then reset the control
                stopPaint = False
                If doNotDrawMe Then
                    doNotDrawMe = False
                    ' Assigning the same angle and data back is meant to make the control
                    ' regenerate its picture after drawing was off.
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me.Value(1)
                    metaFileValid = False
                    updateMetaFile()
                    ' Marked invalid again so the second phase rebuilds after size and resolution
                    ' are applied.
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                End If
            Else
                stopPaint = True
                If doNotDrawMe = True Then
                    'it has already been set, do nothing
                    metaFileValid = True
                    Exit Sub
                Else
                    doNotDrawMe = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' Only the first failure rebuilds and refreshes; later failures while doNotDrawMe is
            ' True just exit.
            If doNotDrawMe = False Then
                'this control cannot render
                doNotDrawMe = True
                metaFileValid = False
                updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        'settings control
        Try
            ' Without a canvas the method ends here, before sizing, leaving stopPaint as the first
            ' phase set it.
            If getCanvas Is Nothing = True Then Exit Sub
            stopPaint = True

            'update metafile if required
            If mMetaFile Is Nothing = True Or metaFileValid = False Or Not (Barcode1.DataToEncode = Me.Value(1)) Then
                If Not Barcode1.DataToEncode = Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1)
                'update resolution
                Dim tRotationAngle As MidaDex.Windows.Forms.PDF417Barcode.RotationAngles
                ' An angle with no matching case leaves tRotationAngle at its enum default.
                Select Case Angle(False)
                    Case RotationAngles.angle_0
                        tRotationAngle = MidaDex.Windows.Forms.PDF417Barcode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        tRotationAngle = MidaDex.Windows.Forms.PDF417Barcode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        tRotationAngle = MidaDex.Windows.Forms.PDF417Barcode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        tRotationAngle = MidaDex.Windows.Forms.PDF417Barcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If Not tRotationAngle = Barcode1.RotationAngle Then Barcode1.RotationAngle = tRotationAngle

                'assign resolution
                If (Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution) = False Or Not Barcode1.Resolution = MidaDex.Windows.Forms.PDF417Barcode.Resolutions.Custom Then
                    ' Same order as the OwnerLabelComponent setter: DPI first, then Custom.
                    Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = MidaDex.Windows.Forms.PDF417Barcode.Resolutions.Custom
                End If

                'check size compared to cached size to see if you can just project in
                Dim newWidth As Single, newHeight As Single
                Dim tCanvas As System.Drawing.Graphics = Me.CreateGraphics()
                ' Picture pixels divided by DPI give inches, which are then converted to points.
                ' For example, 600 pixels at 300 DPI gives 2 inches.
                newWidth = RulerConverter.UnitsToPoints(CSng(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI), supportedUnits.inch)
                newHeight = RulerConverter.UnitsToPoints(CSng(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI), supportedUnits.inch)
                tCanvas.Dispose()
                'assign size if it has changed to preserve cached image.  The cached image is invalidated when the size is changed
                If (componentWidth = newWidth) = False Or (componentHeight = newHeight) = False Then
                    ' Width and height are both in points, the unit updateMetaFile draws in.
                    componentSize = New exactSize(newWidth, newHeight)
                End If

                'new metafile
                updateMetaFile()

                If Me.Visible = True And componentWidth > 1 And componentHeight > 1 Then
                End If
            End If

            ' Painting resumes only after the size and metafile are updated.
            stopPaint = False
        Catch ex As Exception
            Debugger.errorOut("DDBarcode_PDF417:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    'UPDATES PROPERTIES WHEN USER DOUBLE CLICKS ON BARCODE
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        ' Double-clicking the barcode opens the same dialog as the component's property command.
        Me.showPropertyWindow()
    End Sub

    'IMPORTANT INITIALIZATION CHANGES
    Private Sub DDBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The component can be dragged but not stretched, because validateSettings sets its size
        ' from the barcode picture. Marking the metafile invalid makes the first validation
        ' rebuild it.
        On Error GoTo errorHandler
        'DISALLOW STRETCHING
        ParentDDComponent.isDraggable = True
        ParentDDComponent.isHorizontallyStretchable = False
        ParentDDComponent.isVerticallyStretchable = False
        metaFileValid = False

L0:
        Exit Sub
errorHandler:
        Debugger.errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

    'ALLOWS USER TO CHANGE PROPERTIES WHEN DOUBLE CLICKED
    Public Overrides Sub showPropertyWindow()
        ' Replaces any earlier dialog and shows a modal one owned by the parent form. After it
        ' closes, the canvas's metafile is invalidated, revalidated and repainted. The dialog
        ' result is not checked, so this runs after OK and Cancel alike. getCanvas must not be
        ' Nothing here.
        On Error GoTo errorHandler
        If Not propertyWindow_DDSubComponent Is Nothing Then propertyWindow_DDSubComponent.Dispose()
        propertyWindow_DDSubComponent = New frmDDBarcode_PDF417(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)

        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.Refresh()
L0:
        Exit Sub
errorHandler:
        Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
