' Wraps a MICR rendering control as a designer component that can draw MICR text either through
' the base component's font path or as a rendered image. The path is chosen by UseFonts. The
' blueprint setter reads spacing, intensity and UseFonts from an XML node, and the getter writes
' them back. validateSettings pushes the value into the control, sets the rotation, resizes the
' component to the generated image and rebuilds the metafile. drawself paints the control directly
' after converting offsets to pixels. The value "NULL" is never drawn and marks the component as
' not to be painted.
Imports MidaDex.Windows.Forms.MICRControl
Public Class DDMicr

#Region "Class constructors and destructors"
    Friend WithEvents MICRControl1 As MidaDex.Windows.Forms.MICRControl.MICRControl
    ''' <summary>
    ''' Selects the drawing path in drawself, updateMetaFile and validateSettings: True defers to
    ''' the base class, False uses MICRControl1's image.
    ''' </summary>
    Public UseFonts As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim fntfam As FontFamily
        Dim defaultFontExists As Boolean = False
        Dim microFonts As New Drawing.Text.InstalledFontCollection


        ' Scans installed font families and keeps the first whose uppercased leading characters
        ' equal either of the two names. defaultFontExists is set here but not read afterwards in
        ' this constructor.
        For Each fntfam In microFonts.Families
            If UCase(Strings.Left(fntfam.GetName(0), 15)) = "MIDADEXMIC" Or UCase(Strings.Left(fntfam.GetName(0), 16)) = "MIDADEXSMIC" Then
                mFont = New Font(fntfam.GetName(0), 12)
                defaultFontExists = True
                Exit For
            End If
        Next fntfam

        MICRControl1 = New MidaDex.Windows.Forms.MICRControl.MICRControl
        ' Default spacing, which a CharacterSpacing attribute in the blueprint setter replaces.
        MICRControl1.CharacterSpacing = 0.009

        ' Default value shown until a blueprint or the user supplies one.
        Me.value = "0123456789"
        Me.mNodeName = "Micr"

    End Sub
#End Region

    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal value As System.Xml.XmlNode)
            On Error GoTo errorhandler
            ' Only a node with children is parsed; a childless node is ignored without any
            ' message.
            If value.HasChildNodes Then

                Dim thisNode As System.Xml.XmlNode
                Dim useFontsFlag As Boolean = True
                thisNode = value
                ' The element name must match NodeName, ignoring case. Otherwise the user sees a
                ' message and the base blueprint is not applied.
                If UCase(thisNode.Name) = UCase(Me.NodeName) Then

                    Dim i As Integer
                    For i = 0 To thisNode.Attributes.Count - 1

                        Select Case UCase(thisNode.Attributes(i).Name)
                            Case UCase("UseFonts")
                                useFontsFlag = CBool(thisNode.Attributes(i).Value)
                                ' Clearing the attribute's content after reading it means the base
                                ' setter at the end receives this attribute with an empty value.
                                thisNode.Attributes(i).RemoveAll()
                                Me.UseFonts = useFontsFlag
                            Case UCase("CharacterSpacing")
                                ' Parsed with CI_US, the same culture the getter writes with, so a
                                ' value such as 0.009 round-trips regardless of the machine's
                                ' decimal separator.
                                MICRControl1.CharacterSpacing = Convert.ToSingle(thisNode.Attributes(i).Value, CI_US)
                                thisNode.Attributes(i).RemoveAll()
                            Case UCase("PrintIntensity")
                                MICRControl1.PrintIntensity = CInt(thisNode.Attributes(i).Value)
                                thisNode.Attributes(i).RemoveAll()
                        End Select
                    Next

                    ' Passes the node to the base setter only after the MICR-specific attributes
                    ' have been consumed.
                    MyBase.bluePrint = value
                Else
                    MsgBox(Me.NodeName & " was unable to parse " & thisNode.InnerXml & " FOR " & thisNode.Name & " NODE", , )
                End If
                thisNode = Nothing
            End If
            Exit Property
errorhandler:
            ' Any exception in parsing, such as a non-boolean UseFonts or a non-numeric
            ' PrintIntensity, lands here, and the properties already set stay set.
            Debugger.errorOut("DDMICR:bluePrint")
        End Set
    End Property

    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo errorhandler
            'get the base blueprint from DDComponent
            Dim mainNode As System.Xml.XmlNode
            ' The base class builds the element and common attributes under parentNode. The three
            ' MICR attributes are then appended to that same node.
            mainNode = MyBase.bluePrint(parentNode)

            Dim thisDoc As System.Xml.XmlDocument = mainNode.OwnerDocument
            Dim attribute1 As System.Xml.XmlAttribute
            attribute1 = thisDoc.CreateAttribute("CharacterSpacing")
            attribute1.Value = MICRControl1.CharacterSpacing.ToString(CI_US)
            mainNode.Attributes.Append(attribute1)

            attribute1 = thisDoc.CreateAttribute("PrintIntensity")
            ' The integer intensity is converted implicitly to the attribute's string value. The
            ' setter reads it back with CInt.
            attribute1.Value = MICRControl1.PrintIntensity
            mainNode.Attributes.Append(attribute1)

            ''add the useFonts propertyTags
            attribute1 = thisDoc.CreateAttribute("UseFonts")
            attribute1.Value = Me.UseFonts
            mainNode.Attributes.Append(attribute1)

            thisDoc = Nothing

            Return mainNode
errorhandler:
            Debugger.errorOut("DDMICR:bluePrint")
            ' Reached only on an exception, because the normal path returns at the line above the
            ' label.
            Return Nothing
        End Get
    End Property

    Public Overrides Sub drawself(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        'THis procedure does not draw the string "NULL" Only the MICR characters.  It returns a blank image
        Try
            ' "NULL" produces no output at all, on screen or when printing.
            If Me.value = "NULL" Then
                Exit Sub
            ElseIf Me.UseFonts Then
                MyBase.drawSelf(g, xOffset, yOffset, printing)
            Else
                ' Saves the caller's unit so it can be restored after painting in pixels.
                Dim graphicUnits As GraphicsUnit = g.PageUnit
                Select Case g.PageUnit
                    Case GraphicsUnit.Pixel
                    Case GraphicsUnit.Point
                        ' Point offsets are converted to inches and multiplied by the DPI to get
                        ' pixels. For example, an offset equal to 1 inch at DpiX 96 becomes 96.
                        g.PageUnit = GraphicsUnit.Pixel
                        'display the position on the form instead of the position on the page.
                        xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                        yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
                    Case GraphicsUnit.Display
                        g.PageUnit = GraphicsUnit.Pixel
                        'display the position on the form instead of the position on the page.
                        Dim pointX As Single = RulerConverter.UnitsToPoints(xOffset, supportedUnits.display)
                        Dim pointY As Single = RulerConverter.UnitsToPoints(yOffset, supportedUnits.display)
                        xOffset = RulerConverter.PointsToUnits(pointX, supportedUnits.inch) * g.DpiX
                        yOffset = RulerConverter.PointsToUnits(pointY, supportedUnits.inch) * g.DpiY
                    Case Else
                        MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                        ' Leaves before the page unit is changed, so nothing needs restoring here.
                        Exit Sub
                End Select

                MICRControl1.PaintOnGraphics(g, xOffset, yOffset)
                ' Puts back the caller's page unit so later drawing on the same Graphics is not
                ' done in pixels.
                g.PageUnit = graphicUnits
            End If

        Catch ex As Exception
            drawErrorText(g, ex.Message, xOffset, yOffset)
        End Try
    End Sub

    Protected Overrides Function updateMetaFile() As Drawing.Imaging.Metafile
        Dim updateMetaFileReturn As Imaging.Metafile = Nothing
        If Me.UseFonts Then
            MyBase.updateMetaFile()
        Else

            Dim lineOfCode As String = ""

            Try
                lineOfCode = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
                ' The previous metafile is released before it is replaced at the end of this
                ' method.
                If Not Me.mMetaFile Is Nothing Then Me.mMetaFile.Dispose()

                Dim newGraphics As Graphics
                Dim hdc As System.IntPtr
                Dim metaFile1 As Imaging.Metafile
                Dim metaGraphics As Graphics

                Dim skipImage As Boolean

                Try
                    'do not create the metafile if the microimage is invalid.
                    lineOfCode = "If Barcode1.MicrImage.Width > 0 Then"
                    ' Reading the width serves only to provoke an exception when the control
                    ' cannot produce an image. The empty body is intentional.
                    If MICRControl1.MICRImage.Width > 0 Then

                    End If
                Catch ex As Exception
                    skipImage = True
                    ' Marks the component as undrawable. validateSettings later clears this flag
                    ' and rebuilds once the value is valid again.
                    doNotDrawMe = True
                End Try

                lineOfCode = "Dim newGraphics As Graphics = Me.CreateGraphics()"
                newGraphics = Me.CreateGraphics
                lineOfCode = "Dim hdc As IntPtr = newGraphics.GetHdc()"
                hdc = newGraphics.GetHdc
                lineOfCode = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
                ' The metafile is referenced to this control's device context and recorded in EMF+
                ' only, with drawing done in points.
                metaFile1 = New System.Drawing.Imaging.Metafile(hdc, Imaging.EmfType.EmfPlusOnly)
                lineOfCode = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
                metaGraphics = Graphics.FromImage(metaFile1)
                lineOfCode = "metaGraphics.PageUnit = GraphicsUnit.Point"
                metaGraphics.PageUnit = GraphicsUnit.Point

                lineOfCode = "If Me.Value = ""NULL"" Or skipImage = False Then"
                If Me.value <> "NULL" And skipImage = False Then
                    lineOfCode = "metaGraphics.DrawImage(MICRControl1.MICRImage, 0, 0, componentWidth, componentHeight)"

                    ' Stretches the MICR bitmap to the component's current size in points, which
                    ' validateSettings sets from the image dimensions.
                    metaGraphics.DrawImage(MICRControl1.MICRImage, 0, 0, componentWidth, componentHeight)
                End If

                lineOfCode = "metaGraphics.Dispose()"
                metaGraphics.Dispose()

                lineOfCode = "newGraphics.ReleaseHdc(hdc)"
                ' The device context must be released before newGraphics is disposed.
                newGraphics.ReleaseHdc(hdc)

                lineOfCode = "newGraphics.Dispose()"
                newGraphics.Dispose()

                lineOfCode = "mMetaFile = metaFile1"
                Me.mMetaFile = metaFile1
                lineOfCode = "Return metaFile1"
                ' Storing and flagging the new metafile lets validateSettings skip regeneration
                ' while the value is unchanged.
                Me.metaFileValid = True
                updateMetaFileReturn = metaFile1

            Catch
                ' lineOfCode names the last step started, so the message shows which step failed.
                MsgBox("An error occured executing the following line of code" & ControlChars.Cr & _
                    lineOfCode & ControlChars.Cr & _
                    Err.Source & "-" & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "DDBarcode_DataMatrix:updateMetafile  - ERROR")
                Err.Clear()
                updateMetaFileReturn = Nothing
                Exit Function
            End Try
        End If

        Return updateMetaFileReturn
    End Function

    Public Overrides Sub validateSettings()

        Try

            If Me.UseFonts Then
                MyBase.validateSettings()
                Exit Sub
            Else

                'DO NOT make any changes if the barcode has not changed.
                If MICRControl1.DataToEncode <> Me.value Then MICRControl1.DataToEncode = Me.value

                If Not Me.value = "NULL" Then

                    Me.stopPaint = False
                    ' The component was hidden before, for example after "NULL" or an image error.
                    ' Its image is rebuilt immediately so it does not stay blank.
                    If Me.doNotDrawMe Then
                        Me.doNotDrawMe = False
                        MICRControl1.RotationAngle = _
                            MICRControl1.RotationAngle       'this line updates the barcode so that it is not blank until the user changes the rotation angle

                        'be sure that the MICR Value is correct
                        MICRControl1.DataToEncode = Me.value
                        Me.metaFileValid = False
                        updateMetaFile()
                    Else
                        Me.doNotDrawMe = False
                    End If

                Else

                    ' For "NULL" painting is suspended and the method exits, so the sizing block
                    ' below runs only for a real value.
                    Me.stopPaint = True
                    If Me.doNotDrawMe Then
                        'the component is not visible, it is safe to skip painting
                        Me.metaFileValid = True
                        Exit Sub
                    Else
                        Me.doNotDrawMe = True
                        Exit Sub
                    End If
                End If

            End If

        Catch ex As Exception
            If Me.doNotDrawMe = False Then
                ' Any failure above hides the component and regenerates the metafile. With the
                ' flag set, that produces a blank result.
                Me.doNotDrawMe = True      'This will make sure that the component returns a blank GDL string if the MICR image is invalid for any reason
                Me.metaFileValid = False
                Me.updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        Try

            ' Without a canvas there is nothing to size against, so sizing is skipped.
            If getCanvas Is Nothing Then
                Exit Sub
            End If

            '''''This section builds the MICR image
            'rotate only the Micr Image on the screen.

            Dim widthOfMicr As Single
            Dim heightOfMicr As Single
            Dim micrImage As System.Drawing.Bitmap

            ' Painting stays suspended while the image and size change, and is resumed after the
            ' metafile is rebuilt.
            Me.stopPaint = True

            ' Regenerates when there is no metafile, when it was invalidated, or when the control
            ' still holds an older value.
            If Me.mMetaFile Is Nothing Or Me.metaFileValid = False Or MICRControl1.DataToEncode <> Me.value Then

                If MICRControl1.DataToEncode <> Me.value Then MICRControl1.DataToEncode = Me.value

                'this section creates the barcodeImage if the input string is changed
                Select Case Me.Angle
                    Case RotationAngles.angle_90
                        MICRControl1.RotationAngle = Global.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        MICRControl1.RotationAngle = Global.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        MICRControl1.RotationAngle = Global.RotationAngles.Two_Hundred_Seventy_Degrees
                    Case RotationAngles.angle_0
                        MICRControl1.RotationAngle = Global.RotationAngles.Zero_Degrees
                End Select

                micrImage = MICRControl1.MICRImage

                '''''This section resizes the component to fit the MICR
                Dim thisGraphic As Drawing.Graphics = Me.CreateGraphics()
                ' The pixel count divided by 480 is passed as inches and converted to points. For
                ' example, a 960-pixel-wide image gives 2 inches.
                widthOfMicr = RulerConverter.UnitsToPoints(micrImage.Width / 480, supportedUnits.inch)
                heightOfMicr = RulerConverter.UnitsToPoints(micrImage.Height / 480, supportedUnits.inch)
                thisGraphic.Dispose()

                ' Resizes only on an actual change, so an unchanged image does not trigger a size
                ' update.
                If widthOfMicr <> Me.componentWidth Or heightOfMicr <> Me.componentHeight Then
                    Me.componentSize = New exactSize(widthOfMicr, heightOfMicr)
                End If

                updateMetaFile()
            End If


            Me.stopPaint = False

        Catch ex As Exception
            Debugger.errorOut("DDBarcode_DataMatrix:validateSettings")
        End Try
    End Sub

    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorhandler
        'refresh the GDLstring to get the latest properties and render the display bitmap
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True)

        propertyWindow_DDSubComponent = New frmDDMicr(Me)
        ' Modal, owned by the parent form, so the designer is blocked until the dialog closes.
        Me.propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)

        Debugger.traceOut("Exit OUT-DDMicr:showPropertyWindow")
        Exit Sub
errorhandler:
        Debugger.errorOut("DDMicr:showPropertyWindow")
    End Sub

    Private propertyWindow_DDSubComponent As frmDDMicr

    ''' <summary>
    ''' Uses the same family-name test as the constructor. Being Shared, it can be checked before
    ''' any component exists.
    ''' </summary>
    Public Shared ReadOnly Property isMICRFontsInstalled() As Boolean
        Get
            Dim fntfam As FontFamily
            Dim microFonts As New Drawing.Text.InstalledFontCollection
            For Each fntfam In microFonts.Families
                If UCase(Strings.Left(fntfam.GetName(0), 15)) = "MIDADEXMIC" Or UCase(Strings.Left(fntfam.GetName(0), 16)) = "MIDADEXSMIC" Then
                    Return True
                End If
            Next
            Return False

        End Get
    End Property
End Class
