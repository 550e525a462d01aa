' Wraps an Aztec barcode control as a label sub-component. It saves the control's settings to XML
' and restores them, keeps the encoded data, rotation and print resolution in step with the
' component's value and angle, and renders the result. The bluePrint getter writes a Barcode_Aztec
' element of attributes and asks the base class to add its own node inside it. The setter reads
' those attributes back and hands that child node to the base class. validateSettings copies
' Value(1) into the control, sizes the component from the rendered picture and then calls
' updateMetaFile, which records the picture for display. The methods share the flags
' metaFileValid, doNotDrawMe and stopPaint, and a value of "NULL" suppresses drawing.
Imports System.Windows.Forms.Ribbon
Imports System.Windows.Forms.Ribbon35
Imports System.ComponentModel
Imports System.Xml
Imports System.Drawing.Imaging
Imports MidaDex.Windows.Forms.AztecBarcode

Partial Public Class DDBarCode_Aztec
    Inherits DDLinkedSubComponent

    'NON DB RELATED PROPERTIES

    Private Const mNodeName As String = "Barcode_Aztec"
    ''' <summary>
    ''' The getter uses this name for the element it creates, and the setter compares incoming node
    ''' names to it case-insensitively.
    ''' </summary>
    Public ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

#Region " WINDOWS FORM DESIGNER GENERATED CODE "

    ''' <summary>
    ''' Gives callers direct access to the embedded barcode control.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.AztecBarcode.AztecBarcode
        Get
            Return Barcode1
        End Get
    End Property

    ''' <summary>
    ''' The value must not be Nothing, because the setter reads its PrintingLayout right after
    ''' storing it.
    ''' </summary>
    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal value As LabelComponent)
            ' The base setter must run first, because the next line reads the owner back through
            ' the getter.
            MyBase.OwnerLabelComponent = value
            ' Renders at the owner layout's cached printer resolution, so picture pixels
            ' correspond to printer dots; validateSettings checks the same pair again.
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Barcode1.Resolution = MidaDex.Windows.Forms.AztecBarcode.Resolutions.Custom
        End Set
    End Property

    Public Sub New()
        ' Any failure jumps to errorOut for reporting, and the Return before the label keeps the
        ' normal path out of the handler.
        On Error GoTo errorOut

        'This call is required for the Windows Form Designer.
        InitializeComponent()

        ' Starts unrotated; validateSettings later maps this angle onto the control's own rotation
        ' values.
        Angle(False) = RotationAngles.angle_0

        'Add any initialization after the InitializeComponent() call.
        LinkedDataValues(1).mStandardValue = "123456789012"
        ' Screen resolution is used only until an owner is assigned, when the OwnerLabelComponent
        ' setter switches to Custom.
        Me.Barcode1.Resolution = MidaDex.Windows.Forms.AztecBarcode.Resolutions.Screen

        Barcode1.CaptionAbove = ""
        Barcode1.CaptionBelow = ""
        Barcode1.CaptionBottomAlignment = StringAlignment.Center
        Barcode1.CaptionBottomColor = Color.Black
        ' The trailing ! makes 0.1 a Single literal.
        Barcode1.CaptionBottomSpace = 0.1!
        ' Caption fonts use pixel units, and the bluePrint setter rebuilds fonts with
        ' GraphicsUnit.Pixel as well, so saved sizes keep their meaning.
        Barcode1.CaptionFontAbove = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Barcode1.CaptionFontBelow = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Pixel)

        ' Ends the normal path so it does not fall into the error handler below.
        Return
errorOut:
        ' Reports the failure; the constructor still completes, with whatever settings were
        ' applied before the error.
        Debugger.errorOut("DDBarcode_Aztec:New", False, True, 0, Nothing)
    End Sub

#End Region

#Region " DDBARCODE PROPERTY WINDOW "
    ''' <summary>
    ''' Holds the settings dialog only while showPropertyWindow runs it; it is disposed right after
    ''' the dialog closes.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarCode_Aztec


#End Region

#Region " BLUE PRINT (specific to DDBarcode_Aztec)"
    ''' <summary>
    ''' Serializes every barcode setting as an attribute of a new element under parentNode, then
    ''' lets the base class add its own node inside that element.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            On Error GoTo errorOut
            ' parentNode must belong to a document, because its OwnerDocument creates the new
            ' nodes.
            Dim newDoc As XmlDocument = parentNode.OwnerDocument
            Dim myNode As XmlNode
            Dim myAttribute As XmlAttribute
            Dim mySubNode As XmlNode

            ' The element is created with no namespace, under the same name the setter checks.
            myNode = newDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

            'NON DB RELATED PROPERTIES
            myAttribute = newDoc.CreateAttribute("ApplyTilde")
            ' The Boolean becomes "True" or "False" by implicit conversion, and CBool in the
            ' setter reads that text back.
            myAttribute.Value = Barcode1.ApplyTilde
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("BackColor")
            ' Colors are stored as signed ARGB integers, so opaque black is written as -16777216,
            ' and Color.FromArgb(CInt(...)) restores it.
            myAttribute.Value = Barcode1.BackColor.ToArgb
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionAbove")
            myAttribute.Value = Barcode1.CaptionAbove
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionBelow")
            myAttribute.Value = Barcode1.CaptionBelow
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionBottomAlignment")
            ' Enum values are written as their numbers, so Center is stored as 1; the setter turns
            ' the number back into the enum with CType.
            myAttribute.Value = Barcode1.CaptionBottomAlignment
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionBottomColor")
            myAttribute.Value = Barcode1.CaptionBottomColor.ToArgb
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionBottomSpace")
            ' Numbers are written with CI_US, the same culture the setter parses with, so the
            ' decimal separator does not depend on the machine's culture.
            myAttribute.Value = Barcode1.CaptionBottomSpace.ToString(CI_US)
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionFontAbove")
            ' Stored as name::size::style. The constructor's default font gives "Arial::9::0". The
            ' font unit is not stored, because the setter always uses pixels.
            myAttribute.Value = Barcode1.CaptionFontAbove.Name & "::" & Barcode1.CaptionFontAbove.Size.ToString(CI_US) & "::" & Barcode1.CaptionFontAbove.Style
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionFontBelow")
            myAttribute.Value = Barcode1.CaptionFontBelow.Name & "::" & Barcode1.CaptionFontBelow.Size.ToString(CI_US) & "::" & Barcode1.CaptionFontBelow.Style
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionTopAlignment")
            myAttribute.Value = Barcode1.CaptionTopAlignment
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionTopColor")
            myAttribute.Value = Barcode1.CaptionTopColor.ToArgb
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("CaptionTopSpace")
            myAttribute.Value = Barcode1.CaptionTopSpace.ToString(CI_US)
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("NumberOfSymbols")
            ' The same CI_US formatting is used here as for the other numeric attributes.
            myAttribute.Value = Barcode1.NumberOfSymbols.ToString(CI_US)
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("ForeColor")
            myAttribute.Value = Barcode1.ForeColor.ToArgb
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("Resolution")
            ' Stored as the Resolutions number; the OwnerLabelComponent setter and
            ' validateSettings still force Custom afterwards.
            myAttribute.Value = Barcode1.Resolution
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("TopMarginCM")
            myAttribute.Value = Barcode1.TopMarginCM.ToString(CI_US)
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("LeftMarginCM")
            myAttribute.Value = Barcode1.LeftMarginCM.ToString(CI_US)
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("ReaderInitialization")
            ' Written as the attribute ReaderInitialization and read back by the setter under that
            ' name.
            myAttribute.Value = Barcode1.readerInitialization
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("XDimensionCM")
            myAttribute.Value = Barcode1.XDimensionCM.ToString(CI_US)
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("ErrorCorrectionLevel")
            myAttribute.Value = Barcode1.ErrorCorrectionLevel
            myNode.Attributes.Append(myAttribute)

            myAttribute = newDoc.CreateAttribute("MessageAppend")
            myAttribute.Value = Barcode1.MessageAppend
            ' MessageAppend is copied as raw text in both directions.
            myNode.Attributes.Append(myAttribute)

            'END NON DB RELATED PROPERTIES

            newDoc = Nothing

            ' The element is attached before the base call, so the base node is written as a child
            ' of it; the setter expects exactly that child.
            parentNode.AppendChild(myNode)

            ' The base node is added inside myNode, and the getter returns myNode itself rather
            ' than the base node.
            mySubNode = MyBase.bluePrint(myNode, True, "")

            'RETURN BASIC_NODE
            Return (myNode)
' Reached only on failure; the getter then ends without a Return, so the caller receives Nothing.
errorOut:
            Debugger.errorOut("DDBarcode_Aztec:bluePrint", False, True, 0, Nothing)

        End Get
    End Property

    ''' <summary>
    ''' Restores settings from an element written by the getter: it applies the attributes first,
    ''' then passes the base child node on.
    ''' </summary>
    Public Overloads Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo errorOut
            ' A node with no children is ignored entirely, including its attributes; nodes from
            ' the getter always contain the base child.
            If Value.HasChildNodes Then
                Dim x, y As Integer
                Dim val1 As String
                Dim valArr() As String
                Dim valArr2() As String

                With Value

                    ' Names are compared case-insensitively; a node with any other name is only
                    ' reported.
                    If UCase(.Name) = UCase(NodeName) Then
                        ' Painting is paused while many properties change. It is turned back on
                        ' after the loops and also in the error handler.
                        Barcode1.DoPaint = False

                        ' Attributes are applied in document order, and an unknown attribute is
                        ' reported without stopping the loop.
                        For x = 0 To .Attributes.Count - 1
                            val1 = UCase(.Attributes(x).Name)

                            'NON DB RELATED PROPERTIES
                            If val1 = UCase("ApplyTilde") Then
                                ' Any text CBool cannot read raises an error, which jumps to
                                ' errorOut and leaves the remaining attributes unapplied.
                                Barcode1.ApplyTilde = CBool(.Attributes(x).Value)

                            ElseIf val1 = UCase("BackColor") Then
                                Barcode1.BackColor = Color.FromArgb(CInt(.Attributes(x).Value))

                            ElseIf val1 = UCase("CaptionAbove") Then
                                Barcode1.CaptionAbove = .Attributes(x).Value

                            ElseIf val1 = UCase("CaptionBelow") Then
                                Barcode1.CaptionBelow = .Attributes(x).Value

                            ElseIf val1 = UCase("CaptionBottomAlignment") Then
                                ' Numeric text such as "1" is converted into the matching
                                ' StringAlignment value.
                                Barcode1.CaptionBottomAlignment = CType(.Attributes(x).Value, StringAlignment)

                            ElseIf val1 = UCase("CaptionBottomColor") Then
                                Barcode1.CaptionBottomColor = Color.FromArgb(CInt(.Attributes(x).Value))

                            ElseIf val1 = UCase("CaptionBottomSpace") Then
                                Barcode1.CaptionBottomSpace = Convert.ToSingle(.Attributes(x).Value, CI_US)

                            ElseIf val1 = UCase("CaptionFontAbove") Then
                                ' Splitting "Arial::9::0" gives name, size and style. Fewer than
                                ' three parts raises an error that ends the whole restore.
                                valArr = Split(.Attributes(x).Value, "::")
                                ' Rebuilt in pixel units to match the unit used by the
                                ' constructor's fonts.
                                Barcode1.CaptionFontAbove = New Font(valArr(0), Convert.ToSingle(valArr(1), CI_US), CType(valArr(2), FontStyle), GraphicsUnit.Pixel)

                            ElseIf val1 = UCase("CaptionFontBelow") Then
                                valArr2 = Split(.Attributes(x).Value, "::")
                                Barcode1.CaptionFontBelow = New Font(valArr2(0), Convert.ToSingle(valArr2(1), CI_US), CType(valArr2(2), FontStyle), GraphicsUnit.Pixel)

                            ElseIf val1 = UCase("CaptionTopAlignment") Then
                                Barcode1.CaptionTopAlignment = CType(.Attributes(x).Value, StringAlignment)

                            ElseIf val1 = UCase("CaptionTopColor") Then
                                Barcode1.CaptionTopColor = Color.FromArgb(CInt(.Attributes(x).Value))

                            ElseIf val1 = UCase("CaptionTopSpace") Then
                                Barcode1.CaptionTopSpace = Convert.ToSingle(.Attributes(x).Value, CI_US)

                            ElseIf val1 = UCase("NumberOfSymbols") Then
                                Barcode1.NumberOfSymbols = CInt(.Attributes(x).Value)

                            ElseIf val1 = UCase("ForeColor") Then
                                Barcode1.ForeColor = Color.FromArgb(CInt(.Attributes(x).Value))

                            ElseIf val1 = UCase("Resolution") Then
                                ' A saved Resolution is restored here, but validateSettings still
                                ' switches the control to Custom at the printer resolution.
                                Barcode1.Resolution = CType(.Attributes(x).Value, Resolutions)

                            ElseIf val1 = UCase("TopMarginCM") Then
                                Barcode1.TopMarginCM = Convert.ToSingle(.Attributes(x).Value, CI_US)

                            ElseIf val1 = UCase("LeftMarginCM") Then
                                Barcode1.LeftMarginCM = Convert.ToSingle(.Attributes(x).Value, CI_US)

                            ElseIf val1 = UCase("ReaderInitialization") Then
                                Barcode1.readerInitialization = CBool(.Attributes(x).Value)


                            ElseIf val1 = UCase("XDimensionCM") Then
                                Barcode1.XDimensionCM = Convert.ToSingle(.Attributes(x).Value, CI_US)

                            ElseIf val1 = UCase("ErrorCorrectionLevel") Then
                                Barcode1.ErrorCorrectionLevel = CInt(.Attributes(x).Value)

                            ElseIf val1 = UCase("MessageAppend") Then
                                Barcode1.MessageAppend = .Attributes(x).Value

                            Else
                                ' Unknown names only produce a message, so files containing extra
                                ' attributes still load.
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(x).Name)
                            End If
                            'END NON DB RELATED PROPERTIES
                        Next

                        For y = 0 To .ChildNodes.Count - 1
                            ' Only children named after the base NodeName are passed to the base
                            ' setter; any other child is reported.
                            If .ChildNodes(y).Name = MyBase.NodeName Then
                                MyBase.bluePrint = .ChildNodes(y)
                            Else
                                MsgBox(NodeName & " was unable to parse " & .ChildNodes(y).OuterXml & " FOR " & .ChildNodes(y).Name & " NODE")
                            End If
                        Next

                        ' Painting resumes after all settings are in place, so the control redraws
                        ' once.
                        Barcode1.DoPaint = True

                    Else
                        MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                    End If
                End With
            End If
            Return
errorOut:
            ' Painting is turned back on before the report, so a failed restore does not leave the
            ' control unable to paint.
            Barcode1.DoPaint = True
            Debugger.errorOut("DDBarcode_Aztec:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
#End Region

#Region " paint / print / fileOut "
    ''' <summary>
    ''' Paints the barcode straight onto g at the given offsets, switching the page unit to pixels
    ''' for the call and restoring it afterwards.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        ' Saved so the Finally block can put back the caller's unit on every path, including the
        ' early exits.
        Dim cachedPageUnit As GraphicsUnit = g.PageUnit
        Try

            ' A value of "NULL" means there is nothing to draw.
            If Me.Value(1) = "NULL" Then Exit Sub

            'LOCK CURRENT SYSTEM UNITS AT POINTS FOR PRINTING
            'GET CURRENT UNITS


            If g.PageUnit = GraphicsUnit.Pixel Then
                'DO NOTHING
            ElseIf g.PageUnit = GraphicsUnit.Point Then
                'CONVERT POINTS TO INCHES AND THEN TO PIXELS
                g.PageUnit = GraphicsUnit.Pixel
                ' The offset is converted to inches by RulerConverter and multiplied by the device
                ' DPI. At 72 points per inch, 36 points on a 300 DPI device becomes 150 pixels.
                xOffset = (RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX)
                yOffset = (RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY)
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Display units are converted to points first, then follow the same
                ' inches-times-DPI path as points.
                xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                ' Other page units are not supported; the method reports this and exits, and
                ' Finally still restores the unit.
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                Exit Sub
            End If

            Barcode1.PaintOnGraphics(g, xOffset, yOffset)

            g.PageUnit = cachedPageUnit
        Catch ex As Exception
            ' On failure the exception text is drawn at the offsets, which may already have been
            ' converted to pixels.
            drawErrorText(g, ex.Message, xOffset, yOffset)
        Finally
            g.PageUnit = cachedPageUnit
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the cached metafile with a new recording of the barcode's IndependentEMF, scaled to
    ''' the component size in points. On success it marks the metafile valid; on failure it returns
    ''' Nothing.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        Dim doNotDraw As Boolean
        Dim hdc As IntPtr
        Dim metaFile1 As Metafile, metaGraphics As Graphics, newGraphics As Graphics
        Dim trace As String
        trace = ""
        Try
            ' trace always describes the step being run, so the error message names the step that
            ' failed.
            trace = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            If Not mMetaFile Is Nothing Then
                ' The old recording is disposed before a new one is made, so at most one metafile
                ' is held in mMetaFile.
                mMetaFile.Dispose()
                mMetaFile = Nothing
            End If


            Try
                trace = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Reading the width is a probe. If it throws, doNotDraw and doNotDrawMe are set,
                ' an empty metafile is recorded, and validateSettings later retries.
                If Barcode1.IndependentEMF.Width > 0 Then

                End If

            Catch efar As Exception
                doNotDraw = True
                doNotDrawMe = True
            End Try

            trace = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            newGraphics = Me.CreateGraphics()
            trace = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            ' The metafile needs a reference device context, which is taken from this control's
            ' graphics.
            hdc = newGraphics.GetHdc()
            trace = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            metaFile1 = New Metafile(hdc, EmfType.EmfPlusOnly)
            trace = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            metaGraphics = Graphics.FromImage(metaFile1)
            trace = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Points match componentWidth and componentHeight, which validateSettings computes in
            ' points.
            metaGraphics.PageUnit = GraphicsUnit.Point
            trace = "If Me.Value = ""NULL"" Or skipImage = False Then"

            ' When the value is "NULL" or the probe failed, drawing is skipped but an empty
            ' metafile is still recorded.
            If (Me.Value(1) <> "NULL") And (Not doNotDraw) Then
                trace = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, Me.componentWidth, Me.componentHeight)
            End If
            trace = "metaGraphics.Dispose()"
            ' The metafile graphics must be disposed to finish the recording, before the reference
            ' HDC is released and its graphics disposed.
            metaGraphics.Dispose()
            trace = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            hdc = IntPtr.Zero
            trace = "newGraphics.Dispose()"
            newGraphics.Dispose()
            trace = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            trace = "Return metaFile1"
            ' Marks the cache current so validateSettings does not rebuild it again until
            ' something changes.
            metaFileValid = True
            Return metaFile1

        Catch
            ' Reports the failing step, then releases whatever was created so far; the function
            ' then returns Nothing.
            MsgBox("An error occured executing the following line of code" & vbCr & trace & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_Aztec:updateMetafile  - ERROR")
            Err.Clear()
            releaseFailedRecording(metaGraphics, newGraphics, hdc, metaFile1)

        End Try

    End Function

    ''' <summary>
    ''' Brings the barcode control into line with the component's value, angle and printer
    ''' resolution, and rebuilds the size and metafile when needed.
    ''' </summary>
    Public Overrides Sub validateSettings()
        'SET THE VALUES OF THE SUBCOMPONENT EQUAL TO ITS EQUIVALENT PROPERTY
        Dim rotationAngle As MidaDex.Windows.Forms.AztecBarcode.RotationAngles
        Try
            ' A change in data alone is enough to make the cached metafile stale.
            If Barcode1.DataToEncode <> Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1) : metaFileValid = False

            ' Reading the width here lets a render failure raise an exception and reach the Catch
            ' below.
            If Barcode1.IndependentEMF.Width > 0 Then

            End If

            ' With real data, painting is turned back on. If the last attempt was marked
            ' undrawable, rotation and data are pushed through the control again and the metafile
            ' is rebuilt.
            If Me.Value(1) <> "NULL" Then
                Me.stopPaint = False

                If doNotDrawMe Then
                    doNotDrawMe = False
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me.Value(1)
                    metaFileValid = False
                    updateMetaFile()
                    ' Left invalid so the continueDrawing section rebuilds the metafile again
                    ' after recalculating the size.
                    metaFileValid = False

                Else
                    doNotDrawMe = False

                End If
                ' Only the non-"NULL" path reaches continueDrawing; the "NULL" path ends at Exit
                ' Sub.
                GoTo continueDrawing
            Else
                ' For "NULL", painting stops. The first time, doNotDrawMe is set; on later calls
                ' the metafile counts as valid, so it is not rebuilt each time.
                Me.stopPaint = True

                If doNotDrawMe Then
                    metaFileValid = True

                Else
                    doNotDrawMe = True

                End If
            End If



        Catch ex As Exception
            ' On the first failure the component is marked undrawable, an empty metafile is
            ' recorded and the control is repainted; later failures change nothing.
            If doNotDrawMe = False Then
                doNotDrawMe = True
                Me.metaFileValid = False
                updateMetaFile()
                Me.Refresh()
            End If
        End Try
        Exit Sub
continueDrawing:
        Try
            ' Without a canvas there is nothing to size or record for.
            If Me.getCanvas Is Nothing Then Exit Sub


            ' Painting is held off while the size and metafile are recalculated.
            Me.stopPaint = True


            ' Rebuilds only when there is no metafile, the cache is invalid, or the data differs.
            If mMetaFile Is Nothing Or Me.metaFileValid = False Or Barcode1.DataToEncode <> Me.Value(1) Then

                'CHANGES IN THE DATA
                If Barcode1.DataToEncode <> Me.Value(1) Then
                    Barcode1.DataToEncode = Me.Value(1)
                End If

                'CHANGES IN THE ROTATION ANGLE
                Select Case Me.Angle(False)
                    Case RotationAngles.angle_0
                        rotationAngle = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        rotationAngle = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        rotationAngle = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        rotationAngle = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If rotationAngle <> Barcode1.RotationAngle Then
                    Barcode1.RotationAngle = rotationAngle
                End If

                ' Keeps rendering at the printer's DPI in Custom mode, even after a bluePrint
                ' restore set another resolution.
                If Barcode1.ResolutionCustomDPI <> Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or Barcode1.Resolution <> Windows.Forms.AztecBarcode.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = (Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution)
                    Barcode1.Resolution = MidaDex.Windows.Forms.AztecBarcode.Resolutions.Custom
                End If

                'calculate the size of this component
                Dim g As Graphics = Me.CreateGraphics
                ' Picture pixels divided by DPI give inches, which are then converted to points. A
                ' 150-pixel picture at 300 DPI is 0.5 inch, or 36 points.
                Dim tempWidth As Single = RulerConverter.UnitsToPoints(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                Dim tempHeight As Single = RulerConverter.UnitsToPoints(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                g.Dispose()

                ' Resizes only when the measured size differs from the current one.
                If Me.componentWidth <> tempWidth Or Me.componentHeight <> tempHeight Then
                    Me.componentSize = New exactSize(tempWidth, tempHeight)
                End If

                ' The recording comes after the resize because updateMetaFile scales the picture
                ' to componentWidth and componentHeight.
                updateMetaFile()
                If Me.Visible = True And Me.componentWidth > 1 And Me.componentHeight > 1 Then


                End If
            End If
            ' Painting resumes once the size and metafile match the current data.
            Me.stopPaint = False

        Catch ex As Exception
            Debugger.errorOut("DDBarcode_Aztec:validateSettings", False, True, 0, Nothing)
        End Try

    End Sub

    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        ' Double-clicking the barcode opens the settings dialog.
        showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorOut
        ' The component can be dragged but not stretched, because its size always comes from the
        ' rendered barcode in validateSettings.
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False
        ' Forces the first validateSettings call to build a fresh metafile.
        Me.metaFileValid = False

        Return
errorOut:
        Debugger.errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Shows the settings dialog modally, then invalidates, revalidates and refreshes the canvas so
    ''' the edits appear. getCanvas must be set for this to work.
    ''' </summary>
    Public Overloads Overrides Sub showPropertyWindow()
        On Error GoTo errorOut

        propertyWindow_DDSubComponent = New frmDDBarCode_Aztec(Me)

        ' ShowDialog blocks until the user closes the dialog, so the revalidation below sees the
        ' final settings.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        ' The canvas is marked invalid before validateSettings runs, so it rebuilds instead of
        ' reusing its old rendering.
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.Refresh()
        Return
errorOut:
        Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
