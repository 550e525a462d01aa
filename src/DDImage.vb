' Shows a picture loaded from a file path, serializes it to XML and draws it rotated and zoomed,
' plus a small round handle control. DDImage keeps the path as linked value 1. The image getter
' reloads the picture only when that path changes and records the picture's original size in
' points, which scaleOriginalDimensions then turns into a component size. The bluePrint getter
' writes the path, an Embedded flag and a base64 copy of the picture, and the setter reads them
' back. It falls back to the base64 copy when the file is absent. validateSettings rebuilds the
' cached metafile through drawSelf whenever the path or the angle has changed.
#Region "Imports"
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Math
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
#End Region
''' <summary>
''' An 8-by-8 transparent control that paints a filled circle with a black outline, and only while
''' isSelected is set.
''' </summary>
Public Class DDControlHandles
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        ' The transparent-background style has to be enabled before BackColor is set to
        ' Transparent, because WinForms refuses a transparent back colour otherwise.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Drawing.Color.Transparent
        Me.Width = 8
        Me.Height = 8
    End Sub

    ''' <summary>
    ''' Only the isMultiSelectHandle setter assigns drawColor. Later changes to useOverRideColor,
    ''' overRideColor or the shared colours take effect only when that property is assigned again.
    ''' </summary>
    Dim drawColor As Color
    Public useOverRideColor As Boolean = False
    Public overRideColor As Color = Color.White
    Private bisMultiSelectHandle As Boolean
    Public Property isMultiSelectHandle() As Boolean
        Get
            isMultiSelectHandle = bisMultiSelectHandle
        End Get
        Set(ByVal Value As Boolean)
            bisMultiSelectHandle = Value
            ' The override colour wins over the multi-select colour, which wins over the plain
            ' select colour.
            If useOverRideColor Then
                drawColor = overRideColor
            ElseIf bisMultiSelectHandle Then
                drawColor = MultiSelectColor
            Else
                drawColor = SelectColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared by every handle, but each handle picks the colour up only when its own
    ''' isMultiSelectHandle is next set.
    ''' </summary>
    Public Shared MultiSelectColor As Color = Color.DarkBlue
    Public Shared SelectColor As Color = Color.White

    Public isSelected As Boolean
    ''' <summary>
    ''' The circle is inset by one pixel. The default 8x8 handle drawn at (0,0) fills and outlines
    ''' the ellipse bounded by (1,1) with width and height 6.
    ''' </summary>
    Public Sub PaintNow(ByVal g As System.Drawing.Graphics, ByVal x As Int32, ByVal y As Int32)
        If Me.isSelected Then
            Using handleBrush As New SolidBrush(drawColor)
                g.FillEllipse(handleBrush, x + 1, y + 1, Me.Width - 2, Me.Height - 2)
            End Using
            g.DrawEllipse(Pens.Black, x + 1, y + 1, Me.Width - 2, Me.Height - 2)
        End If
    End Sub
    ''' <summary>
    ''' Restores the handle area by copying the same rectangle from eraseBMP, so eraseBMP must share
    ''' g's coordinates. The rectangle is one pixel larger than the painted ellipse, which is 7x7
    ''' against 6x6 for the default size, so the outline's right and bottom edge pixels are covered
    ''' too.
    ''' </summary>
    Public Sub EraseNow(ByVal g As System.Drawing.Graphics, ByVal x As Int32, ByVal y As Int32, ByRef eraseBMP As Bitmap)
        Dim RectF1 As New RectangleF(x + 1, y + 1, Me.Width - 1, Me.Height - 1)
        g.DrawImage(eraseBMP, RectF1, RectF1, GraphicsUnit.Pixel)
    End Sub
    Private Sub DDControlHandles_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintNow(e.Graphics, 0, 0)
    End Sub
End Class

''' <summary>
''' A picture component whose image path is linked value 1 (propNames.PropImage). The picture is
''' drawn into a cached metafile and zoomed bitmap, and the visible PictureBox1 is hidden.
''' </summary>
Public Class DDImage

    Sub New()
        ' Failures are reported through errorOut rather than thrown to the caller.
        On Error GoTo errorH
        InitializeComponent()
        img(1) = ""
        Exit Sub
errorH:
        errorOut("DDImage:New", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Builds the component from a saved blueprint. When the blueprint supplies no path,
    ''' frmDDImage.getImagePath is asked for one. With a path, the component is sized from the
    ''' picture's proportions; without one, ParentDDComponent is disposed.
    ''' </summary>
    Sub New(ByVal mblueprint As XmlNode)
        On Error GoTo errorH
        InitializeComponent()
        img(1) = ""
        If mblueprint IsNot Nothing Then
            bluePrint = mblueprint
        End If
        ' A path read from the blueprint skips the dialog.
        If img(1) = "" Then
            img(1) = frmDDImage.getImagePath(Me)
        End If
        If img(1) <> "" Then
            scaleOriginalDimensions()
        Else
            If Me.ParentDDComponent IsNot Nothing Then
                Me.ParentDDComponent.Dispose()
            End If
        End If
        Exit Sub
errorH:
        errorOut("DDImage:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The element name written by the bluePrint getter and checked, case-insensitively, by the
    ''' setter.
    ''' </summary>
    Private Const mNodeName As String = "Image"
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
    Public BlueprintLoad As Boolean = True
    ''' <summary>
    ''' Appends an Image element to parentNode and returns it. Embedded is True only when a picture
    ''' is loaded and linked value 1 has the standard value type.
    ''' </summary>
    Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            On Error GoTo errorH
            Dim bpDoc As XmlDocument = parentNode.OwnerDocument
            Dim tNode As XmlNode
            tNode = bpDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
            Dim tAtt As XmlAttribute
            tAtt = bpDoc.CreateAttribute("ImagePath")
            tAtt.Value = img(1)
            tNode.Attributes.Append(tAtt)

            tAtt = bpDoc.CreateAttribute("Embedded")
            If img(False) IsNot Nothing And Me.LinkedDataValues(1).valueType = linkedValueTypes.standard Then
                tAtt.Value = CStr(True)
            Else
                tAtt.Value = CStr(False)
            End If
            tNode.Attributes.Append(tAtt)

            bpDoc = Nothing

            If img(False) IsNot Nothing Then
                Dim ms As New MemoryStream
                ' The save format comes from the path's last three characters, lowercased.
                ' "a.JPEG" gives "peg" and is saved as Jpeg, "a.tiff" gives "iff" and is saved as
                ' Tiff, and any unlisted ending is saved as Bmp. Image.FromStream detects the
                ' format from the bytes when reading back.
                Select Case LCase$(Microsoft.VisualBasic.Right(img(1), 3))
                    Case "jpg", "peg"
                        img(False).Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case "gif"
                        img(False).Save(ms, System.Drawing.Imaging.ImageFormat.Gif)
                    Case "ico", "con"
                        img(False).Save(ms, System.Drawing.Imaging.ImageFormat.Icon)
                    Case "png", "emf", "wmf", "xif"
                        img(False).Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Case "tif", "iff"
                        img(False).Save(ms, System.Drawing.Imaging.ImageFormat.Tiff)
                    Case Else
                        img(False).Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                End Select
                ' Base64 text holds no XML markup characters, so assigning it as InnerXml yields a
                ' single text child, which the setter reads as XmlNodeType.Text.
                tNode.InnerXml = Convert.ToBase64String(ms.ToArray)
            End If

            parentNode.AppendChild(tNode)
            ' The base class is given the Image element as its parent, so its node nests inside
            ' it; the setter looks for it among the children under MyBase.NodeName.
            Dim tDropNode As XmlNode = MyBase.bluePrint(tNode, True, "")
            Return tNode
            Exit Property
errorH:
            errorOut("DDImage:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Reads back what the getter writes. The embedded copy is used when the file at ImagePath
    ''' cannot be read, and the image is then taken up without rescaling, as the saved size comes
    ''' with the SubComponent.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo errorH
            ' Unknown attributes and child nodes raise a message box but do not stop the parse.
            If UCase(Value.Name) = UCase(mNodeName) Then
                Dim i As Integer
                Dim imagePath As String = ""
                Dim embedded As Boolean = False
                For i = 0 To Value.Attributes.Count - 1
                    Select Case UCase(Value.Attributes(i).Name)
                        Case UCase("ImagePath")
                            imagePath = Value.Attributes(i).Value
                        Case UCase("Embedded")
                            ' CBool accepts the "True" and "False" strings that the getter writes
                            ' with CStr.
                            embedded = CBool(Value.Attributes(i).Value)
                        Case Else
                            MsgBox("Error: " & mNodeName & "-unknown attribute:" & Value.Attributes(i).Name)
                    End Select
                Next
                ' All attributes have been read before this loop starts, so imagePath and embedded
                ' are known when the text child is reached.
                For i = 0 To Value.ChildNodes.Count - 1
                    If Value.ChildNodes(i).NodeType = XmlNodeType.Text Then
                        ' The decoded picture is kept only when the file at imagePath is missing.
                        ' Its original size is taken in points from its bounds, just as the file
                        ' loader does.
                        If embedded And Not checkPictureOK(imagePath) Then
                            mimg = Image.FromStream(New MemoryStream(Convert.FromBase64String(Value.ChildNodes(i).Value)))
                            originalHeight = mimg.GetBounds(GraphicsUnit.Point).Height
                            originalWidth = mimg.GetBounds(GraphicsUnit.Point).Width
                        End If
                    ElseIf Value.ChildNodes(i).Name = MyBase.NodeName Then
                        MyBase.bluePrint = Value.ChildNodes(i)
                    Else
                        MsgBox(mNodeName & " was unable to parse " & Value.ChildNodes(i).OuterXml & " FOR " & Value.ChildNodes(i).Name & " NODE")
                    End If
                Next
                ' Reading img(True) loads the file if the path differs from the last one tried,
                ' but skips rescaling so the size restored by the base blueprint is kept.
                Dim loadedImage As Image = Me.img(True)
            Else
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
            End If
            Exit Property
errorH:
            errorOut("DDImage:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' The picture's own width and height in points, set whenever a picture is loaded or decoded.
    ''' </summary>
    Private originalHeight As Single
    Private originalWidth As Single
    ''' <summary>
    ''' The path the last load attempt used, successful or not, and compared with img(1) to detect a
    ''' change.
    ''' </summary>
    Private mpictureLocation As String
    Private mimg As Image
    Public Enum propNames
        PropImage = 1
    End Enum
    ''' <summary>
    ''' The image path, which is the linked value at this index.
    ''' </summary>
    Public Overloads Property img(ByVal index As Integer) As String
        Get
            ' Reads and writes go straight to the linked Value at that index.
            Return Me.Value(index)
        End Get
        Set(ByVal Value As String)
            Me.Value(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the cached picture and reloads it only when the path has changed. A missing or empty
    ''' path drops the cached picture only when linked value 1 is not standard, so an embedded copy
    ''' survives for standard values.
    ''' </summary>
    Private Overloads ReadOnly Property img(Optional ByVal skipResize As Boolean = False) As Image
        Get
            If Not checkPictureOK(Me.img(1)) Then
                tryedToLoadButFailed = True
                mpictureLocation = Me.img(1)
                If Me.LinkedDataValues(1).valueType <> linkedValueTypes.standard Then
                    mimg = Nothing
                End If
            ElseIf mpictureLocation <> Me.img(1) Then
                mpictureLocation = Me.img(1)
                ' Surrounding spaces and trailing backslashes are removed before loading, for
                ' example "C:\pics\a.png \ " becomes "C:\pics\a.png".
                Dim fileLocation As String = mpictureLocation.Trim
                Do While fileLocation.EndsWith("\")
                    fileLocation = fileLocation.Substring(0, fileLocation.Length - 1).Trim
                Loop
                Dim previousImg As Image = mimg
                ' The old picture is disposed only after the new one has loaded, so if FromFile
                ' throws, mimg still holds the previous picture.
                mimg = Image.FromFile(fileLocation)
                If previousImg IsNot Nothing Then previousImg.Dispose()
                tryedToLoadButFailed = False
                originalHeight = mimg.GetBounds(GraphicsUnit.Point).Height
                originalWidth = mimg.GetBounds(GraphicsUnit.Point).Width
                If Not skipResize Then
                    scaleOriginalDimensions()
                End If
                ' A new picture makes the cached metafile stale.
                Me.metaFileValid = False
            End If
            Return mimg
        End Get
    End Property

    Dim mBMP As Bitmap
    Dim tmpZoom As Single = 1
    ''' <summary>
    ''' drawSelf multiplies every position and size by tmpZoom, so setting it to Zoom for one call
    ''' draws zoomed, and resetting it to 1 keeps ordinary drawSelf calls unscaled.
    ''' </summary>
    Public Sub drawSelfZoomed(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
        tmpZoom = Me.Zoom
        drawSelf(g, xOffset, yOffset, False)
        tmpZoom = 1
    End Sub
    ''' <summary>
    ''' The bitmap is built once and reused until updateMetaFile disposes it. For 90 and 270
    ''' degrees, width and height swap. If componentWidth converts to 2 inches, then at 96 dpi it is
    ''' 192 pixels, and a Zoom of 1.5 makes the bitmap 288 pixels wide.
    ''' </summary>
    Public Function getZoomedBMP(ByVal g As System.Drawing.Graphics) As Bitmap
        If mBMP Is Nothing Then
            Dim tBitmap As Bitmap
            Dim B_ComponentHeightInPixels As Single
            Dim B_ComponentWidthInPixels As Single

            If Me.Angle(False) = RotationAngles.angle_0 Or Me.Angle(False) = RotationAngles.angle_180 Then
                B_ComponentWidthInPixels = RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * g.DpiX
                B_ComponentHeightInPixels = RulerConverter.PointsToUnits(Me.componentHeight, supportedUnits.inch) * g.DpiY
            Else
                B_ComponentHeightInPixels = RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * g.DpiY
                B_ComponentWidthInPixels = RulerConverter.PointsToUnits(Me.componentHeight, supportedUnits.inch) * g.DpiX
            End If

            tBitmap = New Bitmap(CInt(B_ComponentWidthInPixels * Me.Zoom), CInt(B_ComponentHeightInPixels * Me.Zoom))
            Using bmpGraphics As Graphics = Graphics.FromImage(tBitmap)
                Me.drawSelfZoomed(bmpGraphics, 0, 0)
            End Using
            mBMP = tBitmap
        End If

        Return mBMP
    End Function
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo errorH
        ' Drawing is done in points. Pixel offsets are divided by dpi to get inches, then
        ' converted to points; Display offsets are converted directly. The caller's page unit is
        ' restored at the end.
        Dim existingPageUnit As GraphicsUnit = g.PageUnit
        If g.PageUnit = GraphicsUnit.Pixel Then
            'Move to points
            g.PageUnit = GraphicsUnit.Point
            xOffset = RulerConverter.UnitsToPoints(xOffset / g.DpiX, supportedUnits.inch)
            yOffset = RulerConverter.UnitsToPoints(yOffset / g.DpiY, supportedUnits.inch)
        ElseIf g.PageUnit = GraphicsUnit.Point Then
            'Default PageUnit for draw self, don't do movement
        ElseIf g.PageUnit = GraphicsUnit.Display Then
            g.PageUnit = GraphicsUnit.Point
            xOffset = RulerConverter.UnitsToPoints(xOffset, supportedUnits.display)
            yOffset = RulerConverter.UnitsToPoints(yOffset, supportedUnits.display)
        Else
            ' Any other unit returns before the page unit has been changed.
            MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & CInt(g.PageUnit))
            Exit Sub
        End If
        Dim ctmp As Single
        Dim atmp As Single
        ctmp = Me.componentWidth
        atmp = Me.componentHeight

        Dim xtmp As Single, yTmp As Single
        ' RotateTransform turns the axes, so the offset is re-expressed in the rotated frame. At
        ' 90 degrees, (x, y) becomes (y, -x).
        Select Case Me.Angle(False)
            Case RotationAngles.angle_0
                xtmp = xOffset
                yTmp = yOffset
            Case RotationAngles.angle_90
                xtmp = yOffset
                yTmp = -xOffset
            Case RotationAngles.angle_180
                xtmp = -xOffset
                yTmp = -yOffset
            Case RotationAngles.angle_270
                xtmp = -yOffset
                yTmp = xOffset
        End Select
        If Me.img(False) IsNot Nothing Then

            ' Any transform the caller set on g is discarded, and g is left with an identity
            ' transform.
            g.ResetTransform()
            'fix image offset based on rotation of grid
            Select Case Me.Angle(False)
                Case RotationAngles.angle_0
                Case RotationAngles.angle_90
                    g.TranslateTransform(Me.componentWidth * tmpZoom, 0)
                Case RotationAngles.angle_180
                    g.TranslateTransform(Me.componentWidth * tmpZoom, Me.componentHeight * tmpZoom)
                Case RotationAngles.angle_270
                    g.TranslateTransform(0, Me.componentHeight * tmpZoom)
            End Select
            ' The angle's integer value is passed as degrees.
            g.RotateTransform(CInt(Me.Angle(False)))
            If Me.Angle(False) = RotationAngles.angle_0 Or Me.Angle(False) = RotationAngles.angle_180 Then
                ctmp = Me.componentWidth
                atmp = Me.componentHeight
            Else
                atmp = Me.componentWidth
                ctmp = Me.componentHeight
            End If
            g.DrawImage(Me.img(False), xtmp * tmpZoom, yTmp * tmpZoom, ctmp * tmpZoom, atmp * tmpZoom)
        Else
            ' Without a picture, the path is drawn as a black Arial 10 message at the offset.
            Dim tBrush As SolidBrush = New SolidBrush(Color.Black)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            g.TextContrast = 3
            Dim sf As New StringFormat(StringFormatFlags.FitBlackBox)
            sf = StringFormat.GenericTypographic
            sf.Alignment = StringAlignment.Near
            Dim tFont As New Drawing.Font("Arial", 10)
            g.DrawString("Image file cannot be loaded: '" & Me.img(1) & "'", tFont, tBrush, xtmp * tmpZoom, yTmp * tmpZoom, sf)
            tFont.Dispose()
            tBrush.Dispose()
            sf.Dispose()
        End If
        g.ResetTransform()
        g.PageUnit = existingPageUnit
        Exit Sub
errorH:
        errorOut("DDImage:drawSelf", False, True, 0, Nothing)
    End Sub

    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        On Error GoTo errorH
        ' The old metafile and the zoomed bitmap are both disposed here, so the next getZoomedBMP
        ' rebuilds the bitmap at the current size and angle.
        If Me.mMetaFile IsNot Nothing Then
            mMetaFile.Dispose()
        End If
        If mBMP IsNot Nothing Then
            mBMP.Dispose()
        End If
        mBMP = Nothing
        Dim myForm As Form = Me.ParentForm

        Dim hdc As IntPtr
        Dim trgtFormGraphics As System.Drawing.Graphics = Me.CreateGraphics()
        hdc = trgtFormGraphics.GetHdc()
        ' The metafile takes its reference device from this control's device context, and drawSelf
        ' draws into it at the origin, unzoomed. The context is released only after that drawing
        ' is finished.
        Dim tmpMetaFile = New Imaging.Metafile(hdc, Imaging.EmfType.EmfPlusOnly)
        Dim g As System.Drawing.Graphics = Graphics.FromImage(tmpMetaFile)
        drawSelf(g, 0, 0, False)
        g.Dispose()
        trgtFormGraphics.ReleaseHdc(hdc)
        trgtFormGraphics.Dispose()
        mMetaFile = tmpMetaFile
        metaFileValid = True
        Return tmpMetaFile
        Exit Function
errorH:
        errorOut("DDImage:updateMetafile", False, True, 0, Nothing)
    End Function

    Dim lastAngle As RotationAngles
    Dim lastValue As String
    Public Overrides Sub validateSettings()
        Try
            ' The picture is shown through the metafile, so PictureBox1 is kept hidden.
            If Me.PictureBox1.Visible Then
                Me.PictureBox1.Visible = False
            End If
            If getCanvas Is Nothing Then
                'can't print yet becaue we dont have a cancas to get out MeasurementFactor
                Exit Sub
            End If
            ' A changed path forces the metafile to be rebuilt.
            If lastValue <> Me.img(1) Then
                lastValue = Me.img(1)
                metaFileValid = False
            End If
            ' With no picture, only the metafile is refreshed, so it shows the load-failure
            ' message.
            If Me.img(False) Is Nothing Then
                If Not metaFileValid Then
                    Me.updateMetaFile()
                End If
                Exit Sub
            End If
            stopPaint = True
            ' A changed angle also makes the metafile stale.
            If lastAngle <> Me.Angle(False) Then
                PictureBox1.InitialImage = Me.img(False).Clone
                Dim initialImage As Image = PictureBox1.InitialImage
                initialImage = Nothing
                lastAngle = Me.Angle(False)
                metaFileValid = False
            End If
            If Me.Visible And componentWidth > 1 And componentHeight > 1 Then
                ' PictureBox1 is sized to the control minus twice ldd's width and twice tdd's
                ' height. A 200x100 control with both at 8 gives a 184x84 box.
                If Me.PictureBox1.Width <> Me.Width - 2 * ParentDDComponent.ldd.Width Or _
                   Me.PictureBox1.Height <> Me.Height - 2 * ParentDDComponent.tdd.Height Then
                    Me.PictureBox1.Size = New Size(Me.Width - 2 * ParentDDComponent.ldd.Width, Me.Height - 2 * ParentDDComponent.tdd.Height)
                End If
            End If
            If Me.mMetaFile Is Nothing Or Not metaFileValid Then
                Me.updateMetaFile()
            End If
            stopPaint = False
        Catch ex As Exception
            errorOut("DDImage:validateSettings", False, True, 0, ex)
        End Try
    End Sub


    Private Sub PictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        showPropertyWindow()
    End Sub

    Private Sub DDImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorH
        ' Resize events are ignored until the control has loaded.
        stopResize = False
        Exit Sub
errorH:
        errorOut("DDImage:DDImage_Load", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Makes the shorter side 72 and keeps the aspect ratio, then multiplies by Zoom. A 300x150
    ''' picture becomes 144x72, or 288x144 at Zoom 2. Equal sides, including both zero, give 72x72.
    ''' </summary>
    Public Sub scaleOriginalDimensions()
        On Error GoTo errorH
        Dim twidth As Single
        Dim theight As Single
        If Me.originalHeight > Me.originalWidth Then
            theight = Me.originalHeight / Me.originalWidth * 72
            twidth = 72
        ElseIf Me.originalHeight < Me.originalWidth Then
            twidth = Me.originalWidth / Me.originalHeight * 72
            theight = 72
        Else
            twidth = 72
            theight = 72
        End If
        Me.componentHeight = theight * Me.Zoom
        Me.componentWidth = twidth * Me.Zoom
        Exit Sub
errorH:
        errorOut("DDImage:scaleOriginalDimensions", False, True, 0, Nothing)
    End Sub
    Private Sub DDImage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo errorH
        ' stopResize blocks re-entry while the resize work and validateSettings run.
        If stopResize Then Exit Sub
        stopResize = True
        If Me.Visible And componentWidth > 1 And componentHeight > 1 Then
            If Me.PictureBox1.Width <> Me.Width - 2 * ParentDDComponent.ldd.Width Or _
               Me.PictureBox1.Height <> Me.Height - 2 * ParentDDComponent.tdd.Height Then
                Me.PictureBox1.Size = New Size(Me.Width - 2 * ParentDDComponent.ldd.Width, Me.Height - 2 * ParentDDComponent.tdd.Height)
            End If
        End If
        validateSettings()
        stopResize = False
        Exit Sub
errorH:
        errorOut("DDImage:DDImage_Resize", False, True, 0, Nothing)
    End Sub
    Dim propertyWindow_DDSubComponent As frmDDImage
    ''' <summary>
    ''' Opens the properties dialog modally. The component is rescaled only when the dialog changed
    ''' the original picture size, so a size the user set by hand is kept otherwise.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorH
        Dim oldOWidth As Single = Me.originalWidth
        Dim oldOHeight As Single = Me.originalHeight
        propertyWindow_DDSubComponent = New frmDDImage(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        If oldOHeight <> Me.originalHeight Or oldOWidth <> Me.originalWidth Then
            scaleOriginalDimensions()
        End If
        Exit Sub
errorH:
        errorOut("DDImage:showPropertyWindow", False, True, 0, Nothing)
    End Sub
    Private tryedToLoadButFailed As Boolean = False
    Private Function checkPictureOK() As Boolean
        On Error GoTo errorH
        Return checkPictureOK(Me.img(1))
        Exit Function
errorH:
        errorOut("DDImage:checkPictureOK", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Returns False for an empty path or one File.Exists rejects. This includes missing files,
    ''' directories and paths that cannot be accessed.
    ''' </summary>
    Private Function checkPictureOK(ByVal value As String) As Boolean
        On Error GoTo errorH
        If value = "" Then
            Return False
        Else
            If Not File.Exists(value) Then
                Return False
            Else
                Return True
            End If
        End If
        Exit Function
errorH:
        errorOut("DDImage:checkPictureOK", False, True, 0, Nothing)
    End Function
End Class
