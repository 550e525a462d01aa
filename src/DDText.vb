' Keeps one editable string, taken from the first linked value, and turns it into a cached
' metafile drawing that fits, wraps or resizes its box as the layout flags require.
' validateSettingsEvenIfInvisible measures the text, sets minimum and actual component sizes, and
' calls updateMetaFile when metaFileValid has been cleared. updateMetaFile replays drawSelf onto a
' fresh metafile. drawSelf and the measuring step both use getSizeAndValue to produce the wrapped
' or unwrapped string and its pixel size. Property setters that change the look clear
' metaFileValid so the next validation redraws. The bluePrint pair writes the settings to XML and
' reads them back, and DDText_KeyDown lets the user type straight into the selected component.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MidaDex.DDFont
Imports System.Xml

Partial Public Class DDText
	Inherits DDLinkedSubComponent

    ''' <summary>
    ''' The font as stored, in points. drawSelf swaps in a pixel-sized copy while it draws and puts
    ''' this one back afterwards, and the bluePrint setter replaces it outright.
    ''' </summary>
    Public mFont As Font

    ''' <summary>
    ''' The literal text "NULL" here makes drawSelf return without drawing and makes validation mark
    ''' the component as not drawn.
    ''' </summary>
    Public Overridable Property ValueToDraw() As String
        Get
            Return Value(1)
        End Get
        Set(ByVal Value As String)
            Me.Value(1) = Value
        End Set
    End Property

    Public Property FontColor() As Color
        Get
            Return ForeColor
        End Get
        Set(ByVal Value As Color)
            ' Colors are compared by ARGB value, so assigning an equal color leaves the cached
            ' metafile valid.
            If ForeColor.ToArgb <> Value.ToArgb Then
                ForeColor = Value
                metaFileValid = False
            End If
        End Set
    End Property

#Region "Text Attributes"

    ''' <summary>
    ''' Only the stretchable branch of drawSelf reads this; the fixed-size branch always draws
    ''' near-aligned from the box's top-left corner.
    ''' </summary>
    Private mJustifation As TextJustificationTypes = TextJustificationTypes.Left
    Public Property Justification() As TextJustificationTypes
        Get
            Return mJustifation
        End Get
        Set(ByVal Value As TextJustificationTypes)
            mJustifation = Value
        End Set
    End Property

    ''' <summary>
    ''' Both stretch flags are stored on the parent component, not here. With no parent, the getter
    ''' reports False and the setter does nothing.
    ''' </summary>
    Public Property StretchableHorizontally() As Boolean
        Get
            If ParentDDComponent Is Nothing Then Return False
            Return ParentDDComponent.isHorizontallyStretchable
        End Get
        Set(ByVal value As Boolean)
            If ParentDDComponent Is Nothing Then Return
            If ParentDDComponent.isHorizontallyStretchable <> value Then
                ParentDDComponent.isHorizontallyStretchable = value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property StretchableVertically() As Boolean
        Get
            If ParentDDComponent Is Nothing Then Return False
            Return ParentDDComponent.isVerticallyStretchable
        End Get
        Set(ByVal value As Boolean)
            If ParentDDComponent Is Nothing Then Return
            If ParentDDComponent.isVerticallyStretchable <> value Then
                ParentDDComponent.isVerticallyStretchable = value
                metaFileValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turning auto-size on makes the parent stretch vertically but not horizontally, because the
    ''' width then comes from the measured text. Turning it off reverses both flags. AutoWordWrap is
    ''' not cleared; drawSelf and validation test AutoSizeHorizontally first, so it wins when both
    ''' are set.
    ''' </summary>
    Private mAutoSizeHorizontally As Boolean
    Public Property AutoSizeHorizontally() As Boolean
        Get
            Return mAutoSizeHorizontally
        End Get
        Set(ByVal Value As Boolean)
            If mAutoSizeHorizontally <> Value Then
                mAutoSizeHorizontally = Value
                If ParentDDComponent IsNot Nothing Then
                    ParentDDComponent.isHorizontallyStretchable = Not Value
                    ParentDDComponent.isVerticallyStretchable = Value
                End If
                metaFileValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Word wrap makes the parent stretchable both ways, since the wrapped text can grow in height
    ''' for whatever width the box is given.
    ''' </summary>
    Private mAutoWordWrap As Boolean
    Public Property AutoWordWrap() As Boolean
        Get
            Return mAutoWordWrap
        End Get
        Set(ByVal Value As Boolean)
            If mAutoWordWrap <> Value Then
                mAutoWordWrap = Value
                If ParentDDComponent IsNot Nothing Then
                    ParentDDComponent.isHorizontallyStretchable = Value
                    ParentDDComponent.isVerticallyStretchable = Value
                End If
                metaFileValid = False
            End If
        End Set
    End Property


    ''' <summary>
    ''' ShrinkToText is True exactly when neither auto-size nor word wrap is on. The setter writes
    ''' the fields directly, so it bypasses the other setters' parent updates.
    ''' </summary>
    Public Property ShrinkToText() As Boolean
        Get
            Return Not (mAutoWordWrap Or mAutoSizeHorizontally)
        End Get
        Set(ByVal Value As Boolean)
            ' Acts only when the result would change. Example: both flags False, so ShrinkToText
            ' is True; assigning False makes the test (False) = False pass, which sets both flags
            ' True and both parent stretch flags True.
            If (mAutoWordWrap Or mAutoSizeHorizontally) = Value Then
                mAutoWordWrap = Not Value
                mAutoSizeHorizontally = Not Value
                If ParentDDComponent IsNot Nothing Then
                    ParentDDComponent.isHorizontallyStretchable = Not Value
                    ParentDDComponent.isVerticallyStretchable = Not Value
                End If
                metaFileValid = False
            End If
        End Set
    End Property

#End Region

	Public Sub New()
		MyBase.New()

        ' Errors in construction go to Debugger.errorOut instead of propagating. The default font
        ' is 12 points.
        On Error GoTo errorH
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        mFont = New Font("Times New Roman", 12)
        Exit Sub
errorH: Call Debugger.errorOut("DDText:New", False, True, 0, Nothing)
	End Sub

    ''' <summary>
    ''' Protected so a derived class can use another element name; both the XML writer and the
    ''' reader's name check use it.
    ''' </summary>
    Protected mNodeName As String = "Text"
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Builds a child element of parentNode carrying the font, color and layout settings as
    ''' attributes. It then appends the element and lets the base class write its own data beneath
    ''' it. With Option Strict Off, integers, enums and Booleans become strings here implicitly,
    ''' which the setter's CInt and CBool read back. includingSubComponents and saveLocation are not
    ''' used; the base call always gets True and "".
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            On Error GoTo errorH
            Dim attribute As XmlAttribute
            Dim newNode As XmlNode
            Dim masterNode As XmlNode
            Dim doc As XmlDocument = parentNode.OwnerDocument
            newNode = doc.CreateNode(XmlNodeType.Element, mNodeName, "")

            attribute = doc.CreateAttribute("FontColor")
            attribute.Value = FontColor.ToArgb
            newNode.Attributes.Append(attribute)

            attribute = doc.CreateAttribute("FontName")
            attribute.Value = mFont.Name
            newNode.Attributes.Append(attribute)

            attribute = doc.CreateAttribute("FontStyle")
            attribute.Value = mFont.Style
            newNode.Attributes.Append(attribute)

            attribute = doc.CreateAttribute("FontSize")
            ' The size is written with CI_US so the decimal separator does not depend on the
            ' machine's culture; the reader parses it with the same culture.
            attribute.Value = mFont.Size.ToString(CI_US)
            newNode.Attributes.Append(attribute)

            attribute = doc.CreateAttribute("Justification")
            attribute.Value = Justification
            newNode.Attributes.Append(attribute)

            attribute = doc.CreateAttribute("AutoWordWrap")
            attribute.Value = AutoWordWrap
            newNode.Attributes.Append(attribute)

            attribute = doc.CreateAttribute("AutoSizeHorizontally")
            attribute.Value = AutoSizeHorizontally
            newNode.Attributes.Append(attribute)
            doc = Nothing

            ' The element is attached before the base writes into it, so the base's child nodes
            ' land inside this element.
            parentNode.AppendChild(newNode)
            masterNode = MyBase.bluePrint(newNode, True, "")

            Return newNode
' Only reached through an error; the getter then falls out with no result, returning Nothing.
errorH: Call Debugger.errorOut("DDText:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Reads back what the getter writes; the font is rebuilt from its three attributes once all
    ''' are read. Attributes it does not know are left to a derived class, which reads its own
    ''' first. The LinkedSubComponent child goes to the base.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo errorH
            ' A node with no child nodes is ignored completely, attributes included. The element
            ' name is matched without regard to case.
            If Value.HasChildNodes Then
                If UCase(Value.Name) = UCase(NodeName) Then
                    Dim i As Integer
                    ' The font parts start from the current font, so a missing attribute keeps its
                    ' current value. Example: only FontSize="14.5" present gives the same name and
                    ' style at 14.5 points.
                    Dim fName As String = mFont.Name
                    Dim fStyle As FontStyle = mFont.Style
                    Dim fSize As Single = mFont.Size
                    ' The layout attributes go through their property setters, and each setter
                    ' that changes its value rewrites the parent's stretch flags. The last one to
                    ' change therefore decides those flags, so attribute order matters.
                    For i = 0 To Value.Attributes.Count - 1
                        Select Case UCase(Value.Attributes(i).Name)
                            Case UCase("FontColor")
                                FontColor = Color.FromArgb(CInt(Value.Attributes(i).Value))
                            Case UCase("FontName")
                                fName = Value.Attributes(i).Value
                            Case UCase("FontStyle")
                                fStyle = CType(CInt(Value.Attributes(i).Value), FontStyle)
                            Case UCase("FontSize")
                                fSize = Convert.ToSingle(Value.Attributes(i).Value, CI_US)
                            Case UCase("Justification")
                                Justification = CType(CInt(Value.Attributes(i).Value), TextJustificationTypes)
                            Case UCase("AutoWordWrap")
                                AutoWordWrap = CBool(Value.Attributes(i).Value)
                            Case UCase("AutoSizeHorizontally")
                                AutoSizeHorizontally = CBool(Value.Attributes(i).Value)
                        End Select
                    Next
                    ' The font is rebuilt once, after all attributes are read, so name, style and
                    ' size from separate attributes combine into one Font.
                    mFont = New Font(fName, fSize, fStyle)
                    metaFileValid = False

                    ' Child names are compared case-sensitively here, unlike the element name
                    ' above. Any child not named for the base class is reported in a message box
                    ' and skipped.
                    For i = 0 To Value.ChildNodes.Count - 1
                        If Value.ChildNodes(i).Name = MyBase.NodeName Then
                            MyBase.bluePrint = Value.ChildNodes(i)
                        Else
                            MsgBox(NodeName & " was unable to parse " & Value.ChildNodes(i).OuterXml & " FOR " & Value.ChildNodes(i).Name & " NODE")
                        End If
                    Next
                Else
                    MsgBox(NodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
                End If
            End If
            Exit Property
errorH: Call Debugger.errorOut("DDText:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' The text that updateMetaFile last drew; validation compares it with ValueToDraw so that a
    ''' change of text invalidates the cached drawing.
    ''' </summary>
    Private lastValueDrawInMetaFile As String
    ''' <summary>
    ''' Mode 1 measures the whole text on one line. Mode 2 wraps it greedily at spaces to fit the
    ''' box. Any other mode leaves ts and newValue as passed. Sizes come out in pixels of g, but
    ''' widths are compared with the box in points: pixels / dpi gives inches, then points. Example:
    ''' 192 px at 96 dpi is 2 in, or 144 pt.
    ''' </summary>
    Public Overridable Sub getSizeAndValue(ByVal g As Graphics, ByRef ts As SizeF, ByRef newValue As String, ByVal stretchTypeangle_0None_1Horizontal_2Vertical As Integer)
        If stretchTypeangle_0None_1Horizontal_2Vertical = 1 Then
            'determine the size of the control
            ts = g.MeasureString(ValueToDraw, mFont, New PointF(0, 0), StringFormat.GenericTypographic)
            newValue = ValueToDraw
        ElseIf stretchTypeangle_0None_1Horizontal_2Vertical = 2 Then
            'auto work wrap on spaces
            Dim i As Integer = 0
            Dim currentString As String = ""
            Dim wordWrappedString As String = ""
            Dim dpi As Single
            Dim strWidth As Single
            ' At 90 or 270 degrees a line runs along the box's height, so that dimension and the
            ' vertical resolution limit the line length.
            If (Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180) Then
                strWidth = componentWidth
                dpi = g.DpiX
            Else
                strWidth = componentHeight
                dpi = g.DpiY
            End If

            Dim newLineChar As String = vbLf
            Dim lineCount As Integer
            ' i walks the source text. currentString holds the line being built, and
            ' wordWrappedString holds the finished lines joined by line feeds. i is moved
            ' backwards whenever a line is cut, so the cut-off characters are read again as the
            ' start of the next line.
            Do While i <= Len(ValueToDraw) - 1
                If currentString = "" Then 'this is the first character
                    currentString = ValueToDraw.Chars(i)
                ElseIf ValueToDraw.Chars(i) = vbLf Then
                    currentString = VB.RTrim(currentString) & ValueToDraw.Chars(i)
                Else
                    currentString = currentString & ValueToDraw.Chars(i)
                End If
                ' An explicit break closes the line. If the previous piece did not end in a line
                ' feed and joining would overflow the width, a break is inserted before it.
                If ValueToDraw.Chars(i) = vbLf Then 'a line break was specified
                    If wordWrappedString = "" Then
                        wordWrappedString = VB.Trim(currentString)
                        lineCount = 1
                    Else
                        If VB.Right(wordWrappedString, 1) <> vbLf And RulerConverter.UnitsToPoints(g.MeasureString(wordWrappedString & currentString, mFont, New PointF(0, 0), StringFormat.GenericTypographic).Width / dpi, supportedUnits.inch) > strWidth Then
                            wordWrappedString = wordWrappedString & newLineChar & VB.LTrim(currentString)
                            lineCount = lineCount + 1
                        Else
                            wordWrappedString = wordWrappedString & currentString
                            lineCount = lineCount + 1
                        End If
                    End If
                    currentString = ""
                    i = i + 1
                Else
                    'determine the size of the control
                    ts = g.MeasureString(currentString, mFont, New PointF(0, 0), StringFormat.GenericTypographic)
                    If (RulerConverter.UnitsToPoints(ts.Width / dpi, supportedUnits.inch)) > strWidth Then
                        ' Cutting at the last space: the text before the space becomes a line, and
                        ' i is set just past the space. Example: "ab cd" held at indexes 6 to 10
                        ' with i = 10; the last space is at j = 3, so "ab" is emitted and i = 10 -
                        ' 5 + 3 + 1 = 9, which restarts at "c".
                        If InStr(currentString, " ", CompareMethod.Text) > 0 Then
                            Dim j As Integer = Len(currentString)
                            Do While j >= InStr(currentString, " ", CompareMethod.Text)
                                If currentString.Chars(j - 1) = " " Then
                                    If wordWrappedString = "" Then
                                        wordWrappedString = VB.Trim(VB.Left(currentString, j)) + newLineChar
                                        lineCount = 1
                                    Else
                                        wordWrappedString = wordWrappedString & VB.RTrim(VB.Left(currentString, j - 1)) + newLineChar
                                        lineCount = lineCount + 1
                                    End If
                                    i = i - Len(currentString) + j + 1
                                    currentString = ""
                                    Exit Do
                                End If
                                j = j - 1
                            Loop
                            If currentString <> "" Then
                                If wordWrappedString = "" Then
                                    wordWrappedString = VB.Trim(VB.Left(currentString, 1))
                                    lineCount = 1
                                Else
                                    If VB.Right(wordWrappedString, 1) = vbLf Then
                                        wordWrappedString = wordWrappedString & VB.LTrim(currentString)
                                    Else
                                        wordWrappedString = wordWrappedString & newLineChar & VB.LTrim(VB.Left(currentString, 1))
                                        lineCount = lineCount + 1
                                    End If
                                End If
                                i = i + 1
                                currentString = ""
                            End If
                        Else
                            ' A single word wider than the box: the prefix is shortened until it
                            ' fits and the word is broken there. Example: "abcdef" at indexes 0 to
                            ' 5 with 4 characters fitting gives j = 4 and i = 5 - 6 + 4 + 1 = 4,
                            ' resuming at "e".
                            Dim j As Integer = Len(currentString)
                            Do While j >= 1
                                'determine the size of the control
                                ts = g.MeasureString(VB.Left(currentString, j), mFont, New PointF(0, 0), StringFormat.GenericTypographic)
                                If (RulerConverter.UnitsToPoints(ts.Width / dpi, supportedUnits.inch)) <= strWidth Then
                                    If wordWrappedString = "" Then
                                        wordWrappedString = VB.Trim(VB.Left(currentString, j)) & newLineChar
                                        lineCount = 1
                                    Else
                                        wordWrappedString = wordWrappedString & VB.RTrim(VB.Left(currentString, j)) & newLineChar
                                        lineCount = lineCount + 1
                                    End If
                                    i = i - Len(currentString) + j + 1
                                    currentString = ""
                                    Exit Do
                                End If
                                j = j - 1
                            Loop
                            ' Reached when not even one character fits. i still moves forward by
                            ' one, so a box narrower than a character cannot stall the loop.
                            If currentString <> "" Then
                                If wordWrappedString = "" Then
                                    wordWrappedString = VB.Trim(VB.Left(currentString, 1))
                                    lineCount = 1
                                Else
                                    If VB.Right(wordWrappedString, 1) = vbLf Then
                                        wordWrappedString = wordWrappedString & VB.LTrim(currentString)
                                    Else
                                        wordWrappedString = wordWrappedString & newLineChar & VB.LTrim(VB.Left(currentString, 1))
                                        lineCount = lineCount + 1
                                    End If
                                End If
                                i = i + 1
                                currentString = ""
                            End If
                        End If
                    Else
                        i = i + 1
                    End If
                End If
            Loop
            ' Whatever is left after the last character becomes the final line. VB.Trim removes
            ' only spaces, so line feeds inside the text are kept.
            If currentString <> "" Then
                If wordWrappedString = "" Then
                    wordWrappedString = VB.Trim(currentString)
                    lineCount = 1
                Else
                    If VB.Right(wordWrappedString, 1) = vbLf Then
                        wordWrappedString = VB.Trim(wordWrappedString) & VB.Trim(currentString)
                    Else
                        wordWrappedString = VB.Trim(wordWrappedString) & newLineChar & VB.Trim(currentString)
                        lineCount = lineCount + 1
                    End If
                End If
            Else
                wordWrappedString = VB.Trim(wordWrappedString)
            End If
            'add extra line at end
            wordWrappedString = wordWrappedString & vbLf
            ' The size is measured on the finished multi-line string, so its height covers every
            ' line plus the added empty one.
            ts = g.MeasureString(wordWrappedString, mFont, New PointF(0, 0), StringFormat.GenericTypographic)
            newValue = wordWrappedString
        End If
    End Sub

    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo errorH
        'No need to paint if wasn't told to do it.
        If ValueToDraw = "NULL" Then Exit Sub

        'set it to true so nothing else will try to RESIZE this object
        stopResize = True

        Dim oldPageUnit As GraphicsUnit
        Dim offsetX As Single
        Dim offsetY As Single
        Dim cHeight As Single
        Dim cWidth As Single
        Dim tempHeight As Single
        Dim tempwidth As Single
        Dim newValue As String
        Dim sf As StringFormat
        Dim ts As SizeF


        ' The caller's page unit is saved and restored at the end, so g leaves in the unit it came
        ' in. Offsets arrive in g's unit and are converted to pixels. Example: 72 pt at 300 dpi is
        ' 1 in, or 300 px.
        oldPageUnit = g.PageUnit
        ' An unsupported unit makes the method exit here, before the font swap below, so nothing
        ' needs restoring on that path.
        If g.PageUnit <> GraphicsUnit.Pixel Then
            If g.PageUnit = GraphicsUnit.Point Then
                'Convert all information to pixels
                g.PageUnit = GraphicsUnit.Pixel
                xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                'Convert all information to pixels
                g.PageUnit = GraphicsUnit.Pixel
                xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                stopResize = False
                Exit Sub
            End If
        End If

        ' The font is drawn in pixels of g: Mono draws a font in points at 96 dpi whatever the
        ' device, so printed text came out at a third of its size. The font in points comes back
        ' at the end.
        Dim pointFont As Font = mFont
        ' Example: a 12 pt font drawn at 300 dpi becomes 12 * 300 / 72 = 50 px. With a reported
        ' resolution of 0 the point font is kept.
        If g.DpiY > 0 Then mFont = New Font(mFont.FontFamily, mFont.SizeInPoints * g.DpiY / 72, mFont.Style, GraphicsUnit.Pixel)

        Dim s_brush As New Drawing.SolidBrush(FontColor)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        g.TextContrast = 3

        ' Stretchable boxes draw the wrapped or auto-sized string produced by getSizeAndValue;
        ' fixed boxes, below, draw the raw text unchanged.
        If StretchableHorizontally Or StretchableVertically Then
            'calculate new string and size
            newValue = ""
            If AutoSizeHorizontally Then
                getSizeAndValue(g, ts, newValue, 1)
            ElseIf AutoWordWrap Then
                getSizeAndValue(g, ts, newValue, 2)
            End If
            tempHeight = RulerConverter.UnitsToPoints(ts.Height / g.DpiY, supportedUnits.inch)
            tempwidth = RulerConverter.UnitsToPoints(ts.Width / g.DpiX, supportedUnits.inch)
            ' The box size is kept in points; cWidth and cHeight are the same size in pixels of g.
            cWidth = RulerConverter.PointsToUnits(componentWidth, supportedUnits.inch) * g.DpiX
            cHeight = RulerConverter.PointsToUnits(componentHeight, supportedUnits.inch) * g.DpiY
            ' Rotated by 90 or 270 degrees, the text's width lies along the box's height, so the
            ' measured dimensions are swapped before centering.
            If (Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180) Then
                tempHeight = ts.Height
                tempwidth = ts.Width
            Else
                tempHeight = ts.Width
                tempwidth = ts.Height
            End If

            ' Auto-size makes the box as wide as the text: componentWidth takes that width in
            ' points, cWidth the same width in pixels.
            ' A Graphics with no resolution (a metafile's under Mono reports 0 dpi) cannot give the
            ' width; the size measured in validateSettings then stands.
            If AutoSizeHorizontally AndAlso g.DpiX > 0 AndAlso componentWidth <> RulerConverter.UnitsToPoints(tempwidth / g.DpiX, supportedUnits.inch) Then
                'resize
                componentWidth = RulerConverter.UnitsToPoints(tempwidth / g.DpiX, supportedUnits.inch)
                cWidth = tempwidth
            End If
            Using p As New Pen(System.Drawing.Color.Transparent)
                g.DrawRectangle(p, xOffset, yOffset, cWidth, cHeight)
            End Using

            'translate the graphics object to align passed offset with new text drawing offset
            Select Case Angle(False)
                Case RotationAngles.angle_90
                    g.TranslateTransform(cWidth, 0)
                Case RotationAngles.angle_180
                    g.TranslateTransform(cWidth, cHeight)
                Case RotationAngles.angle_270
                    g.TranslateTransform(0, cHeight)
            End Select
            g.RotateTransform(CInt(Angle(False)))
            ' Every justification centers the text block across the line direction. Example: a 100
            ' px tall box with 40 px of text at 0 degrees gives offsetY = yOffset + 30.
            Select Case Justification
                Case TextJustificationTypes.Left
                    Select Case Angle(False)
                        Case RotationAngles.angle_0
                            offsetX = xOffset
                            offsetY = yOffset + cHeight / 2 - tempHeight / 2
                        Case RotationAngles.angle_90
                            offsetX = yOffset
                            offsetY = -xOffset + cWidth / 2 - tempwidth / 2
                        Case RotationAngles.angle_180
                            offsetX = -xOffset
                            offsetY = -yOffset + cHeight / 2 - tempHeight / 2
                        Case RotationAngles.angle_270
                            offsetX = -yOffset
                            offsetY = xOffset + cWidth / 2 - tempwidth / 2
                    End Select
                    'temporary string format since DrawString moves it argument
                    sf = New StringFormat(StringFormatFlags.FitBlackBox)
                    sf = StringFormat.GenericTypographic
                    sf.Alignment = StringAlignment.Near
                    g.DrawString(newValue, mFont, s_brush, offsetX, offsetY, sf)
                ' Center alignment lines up each line's middle on the box's midpoint, so offsetX
                ' is placed halfway across the box.
                Case TextJustificationTypes.Center
                    Select Case Angle(False)
                        Case RotationAngles.angle_0
                            offsetX = xOffset + cWidth / 2
                            offsetY = yOffset + (cHeight - tempHeight) / 2
                        Case RotationAngles.angle_90
                            offsetX = yOffset + cHeight / 2
                            offsetY = -xOffset + (cWidth - tempwidth) / 2
                        Case RotationAngles.angle_180
                            offsetX = -xOffset + cWidth / 2
                            offsetY = -yOffset + (cHeight - tempHeight) / 2
                        Case RotationAngles.angle_270
                            offsetX = -yOffset + cHeight / 2
                            offsetY = xOffset + (cWidth - tempwidth) / 2
                    End Select
                    'temporary string format since DrawString moves it argument
                    sf = New StringFormat(StringFormatFlags.FitBlackBox)
                    sf = StringFormat.GenericTypographic
                    sf.Alignment = StringAlignment.Center
                    g.DrawString(newValue, mFont, s_brush, offsetX, offsetY, sf)
                ' Far alignment ends each line at offsetX, which is set to the box's far edge plus
                ' the measured width of a line feed in this font.
                Case TextJustificationTypes.Right
                    Select Case Angle(False)
                        Case RotationAngles.angle_0
                            offsetX = xOffset + cWidth + g.MeasureString(vbLf, mFont, New PointF(0, 0), StringFormat.GenericTypographic).Width
                            offsetY = yOffset + (cHeight - tempHeight) / 2
                        Case RotationAngles.angle_90
                            offsetX = yOffset + cHeight
                            offsetY = -xOffset + (cWidth - tempwidth) / 2 + g.MeasureString(vbLf, mFont, New PointF(0, 0), StringFormat.GenericTypographic).Width
                        Case RotationAngles.angle_180
                            offsetX = -xOffset + cWidth + g.MeasureString(vbLf, mFont, New PointF(0, 0), StringFormat.GenericTypographic).Width
                            offsetY = -yOffset + (cHeight - tempHeight) / 2
                        Case RotationAngles.angle_270
                            offsetX = -yOffset + cHeight
                            offsetY = xOffset + (cWidth - tempwidth) / 2 + g.MeasureString(vbLf, mFont, New PointF(0, 0), StringFormat.GenericTypographic).Width
                    End Select
                    'temporary string format since DrawString moves it argument
                    sf = New StringFormat(StringFormatFlags.FitBlackBox)
                    sf = StringFormat.GenericTypographic
                    sf.Alignment = StringAlignment.Far
                    g.DrawString(newValue, mFont, s_brush, offsetX, offsetY, sf)
            End Select
        Else
            cWidth = RulerConverter.PointsToUnits(componentWidth, MidaDex.supportedUnits.inch) * g.DpiX
            cHeight = RulerConverter.PointsToUnits(componentHeight, MidaDex.supportedUnits.inch) * g.DpiY

            'translate the graphics object to align passed offset with new text drawing offset
            Select Case Angle(False)
                Case RotationAngles.angle_0
                    offsetX = xOffset
                    offsetY = yOffset
                Case RotationAngles.angle_90
                    g.TranslateTransform(cWidth, 0)
                    offsetY = -xOffset
                    offsetX = yOffset
                Case RotationAngles.angle_180
                    g.TranslateTransform(cWidth, cHeight)
                    offsetX = -xOffset
                    offsetY = -yOffset
                Case RotationAngles.angle_270
                    g.TranslateTransform(0, cHeight)
                    offsetX = -yOffset
                    offsetY = xOffset
            End Select
            g.RotateTransform(CInt(Angle(False)))
            'temporary string format since DrawString moves it argument
            sf = New StringFormat(StringFormatFlags.FitBlackBox)
            sf = StringFormat.GenericTypographic
            sf.Alignment = StringAlignment.Near
            g.DrawString(ValueToDraw, mFont, s_brush, offsetX, offsetY, sf)
        End If
        ' The transform, page unit and point font are put back before the method ends, so later
        ' drawing on g and later measuring with mFont are unaffected.
        s_brush.Dispose()
        If sf IsNot Nothing Then sf.Dispose()
        g.ResetTransform()
        g.PageUnit = oldPageUnit
        mFont = pointFont

        stopResize = False
        Exit Sub
' On an error the point font is restored, so the pixel-sized copy does not remain as mFont.
errorH: If pointFont IsNot Nothing Then mFont = pointFont
        Call Debugger.errorOut("DDText:drawSelf", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The new metafile takes its reference resolution from the control's own device context, and
    ''' drawSelf records the text into it at the origin. The recording Graphics is disposed before
    ''' the metafile is stored, and the device context is released before its Graphics is disposed.
    ''' The previous metafile is disposed only after the new one has been recorded.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        On Error GoTo errorH
        Dim tempmetafile As Imaging.Metafile
        Dim tempGraphic As Graphics
        Dim referenceGraphic As Graphics
        Dim hdc As IntPtr
        referenceGraphic = Me.CreateGraphics
        hdc = referenceGraphic.GetHdc()
        tempmetafile = New Imaging.Metafile(hdc, Imaging.EmfType.EmfPlusOnly)
        tempGraphic = Graphics.FromImage(tempmetafile)
        drawSelf(tempGraphic, 0, 0, False)

        tempGraphic.Dispose()
        referenceGraphic.ReleaseHdc(hdc)
        referenceGraphic.Dispose()
        If mMetaFile IsNot Nothing Then mMetaFile.Dispose()
        mMetaFile = tempmetafile
        ' Records which text the cache now shows, so validation can detect a later change.
        lastValueDrawInMetaFile = Value(1)
        metaFileValid = True
        Return tempmetafile
errorH: Call Debugger.errorOut("DDText:updateMetaFile", False, True, 0, Nothing)
    End Function

    Public Overrides Sub validateSettings()
        Call validateSettingsEvenIfInvisible(True)
    End Sub

    Public Sub validateSettingsEvenIfInvisible(ByVal exitIfInvisible As Boolean)
        On Error GoTo errorH
        stopResize = True
        ' With no canvas there is nothing to measure against, so only the resize guard is
        ' released.
        If getCanvas Is Nothing Then
            stopResize = False
            Exit Sub
        End If
        ' stopPaint and stopResize stay set while sizes change, and every exit path below clears
        ' both again.
        stopPaint = True

        'don't let it draw inside the characters
        If ValueToDraw = "NULL" Then
            doNotDrawMe = True
            stopPaint = False
            stopResize = False
            Exit Sub
        Else
            doNotDrawMe = False 'a prior NULL may have changed this
        End If
        'determine if the current string does not match what was last used in updating the MetaFile, and if so, set MetaFileValid to false
        If ValueToDraw <> lastValueDrawInMetaFile Then
            metaFileValid = False
        End If

        ' Measuring is done in pixels of the control's Graphics, then converted to points with its
        ' resolution.
        Dim g As Graphics = Me.CreateGraphics
        Dim ts As SizeF
        g.PageUnit = GraphicsUnit.Pixel
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Dim newValue As String = ""
        Dim newHeight As Single
        Dim newWidth As Single
        If StretchableVertically Or StretchableHorizontally Then
            'AutoSize if requested
            If AutoWordWrap Then 'eliminate the one-character wide default word wrapping when no autosize is requested
                Dim words() As String = Split(ValueToDraw, " ")
                Dim maxWidth, maxHeight As Single
                Dim s As String
                maxWidth = 1
                maxHeight = 1
                For Each s In words
                    ts = g.MeasureString(s & vbLf, mFont, New PointF(0, 0), StringFormat.GenericTypographic)
                    If maxWidth < ts.Width Then maxWidth = ts.Width
                    If maxHeight < ts.Height Then maxHeight = ts.Height
                Next s
                ' When rotated, the word measurements limit the height and width the other way
                ' round.
                If (Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180) Then
                    minimumWidth = RulerConverter.UnitsToPoints(maxWidth / g.DpiX, supportedUnits.inch)
                    If componentWidth < minimumWidth Then componentWidth = minimumWidth
                    If minimumHeight < RulerConverter.UnitsToPoints(maxHeight / g.DpiY, supportedUnits.inch) Then
                        minimumHeight = RulerConverter.UnitsToPoints(maxHeight / g.DpiY, supportedUnits.inch)
                    End If
                Else
                    minimumHeight = RulerConverter.UnitsToPoints(maxWidth / g.DpiY, supportedUnits.inch)
                    If componentHeight < minimumHeight Then componentHeight = minimumHeight
                    If minimumWidth < RulerConverter.UnitsToPoints(maxHeight / g.DpiX, supportedUnits.inch) Then
                        minimumWidth = RulerConverter.UnitsToPoints(maxHeight / g.DpiX, supportedUnits.inch)
                    End If
                End If

            End If

            If AutoSizeHorizontally Then
                getSizeAndValue(g, ts, newValue, 1)
            ElseIf AutoWordWrap Then 'Auto Shrink
                getSizeAndValue(g, ts, newValue, 2)
            End If
        Else

            Dim sf As New StringFormat(StringFormatFlags.FitBlackBox)
            ts = g.MeasureString(ValueToDraw, mFont, New PointF(0, 0), StringFormat.GenericTypographic)
        End If


        newHeight = RulerConverter.UnitsToPoints(ts.Height / g.DpiY, supportedUnits.inch)
        newWidth = RulerConverter.UnitsToPoints(ts.Width / g.DpiX, supportedUnits.inch)
        ' Auto-sized or shrink-to-text boxes may not be made smaller than the measured text; the
        ' axes are swapped for 90 and 270 degrees.
        If (AutoSizeHorizontally Or ShrinkToText) And (Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180) Then
            minimumWidth = newWidth
            minimumHeight = newHeight
        ElseIf (AutoSizeHorizontally Or ShrinkToText) Then
            minimumWidth = newHeight
            minimumHeight = newWidth
        End If
        Dim tempHeight As Single
        Dim tempwidth As Single
        ' Stretchable boxes grow along the line's cross direction to fit the text but never shrink
        ' below their current size. Along the line they take the text's length only when
        ' auto-sizing; word wrap can also lengthen a rotated box.
        If StretchableHorizontally Or StretchableVertically Then
            Select Case Angle(False)
                Case RotationAngles.angle_0, RotationAngles.angle_180
                    If componentHeight < newHeight Then
                        tempHeight = newHeight
                    Else
                        tempHeight = componentHeight
                    End If

                    If AutoSizeHorizontally Then
                        tempwidth = newWidth
                    Else
                        tempwidth = componentWidth
                    End If
                Case RotationAngles.angle_90, RotationAngles.angle_270
                    If componentWidth < newHeight Then
                        tempwidth = newHeight
                    Else
                        tempwidth = componentWidth
                    End If
                    If AutoSizeHorizontally Then
                        tempHeight = newWidth
                    ElseIf Len(ValueToDraw) > 0 And AutoWordWrap Then
                        If componentHeight < newWidth Then tempHeight = newWidth Else tempHeight = componentHeight
                    Else
                        tempHeight = componentHeight
                    End If
            End Select

            ' The size is applied only when it differs and the parent has no
            ' StretchComponentOriginalSize; otherwise only the cached drawing is marked stale.
            If (componentWidth <> tempwidth Or componentHeight <> tempHeight) And ParentDDComponent.StretchComponentOriginalSize Is Nothing Then
                componentSize = New MidaDex.exactSize(tempwidth, tempHeight)
            Else
                metaFileValid = False
            End If
        Else 'does not have variable width, resize to fit text
            ' Non-stretchable boxes take exactly the measured text size, with the axes swapped
            ' when rotated.
            If Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180 Then
                tempwidth = newWidth
                tempHeight = newHeight
            Else
                tempHeight = newWidth
                tempwidth = newHeight
            End If

            If (componentWidth <> tempwidth Or componentHeight <> tempHeight) And (ParentDDComponent Is Nothing OrElse ParentDDComponent.StretchComponentOriginalSize Is Nothing) Then
                componentSize = New MidaDex.exactSize(tempwidth, tempHeight)
            Else
                metaFileValid = False
            End If
        End If
        g.Dispose()

        ' The metafile is rebuilt only when missing or stale, so repeated validation of unchanged
        ' text costs no redraw.
        If mMetaFile Is Nothing Or Not metaFileValid Then
            updateMetaFile()
        End If
        metaFileValid = True
        stopPaint = False
        stopResize = False
        Exit Sub
' An error releases both guards so the component is not left frozen, then disposes the Graphics.
errorH: stopResize = False : stopPaint = False : Call Debugger.errorOut("DDText:validateSettings", False, True, 0, Nothing)
        If g IsNot Nothing Then g.Dispose()
    End Sub

    Private propertyWindow_DDSubComponent As frmDDText
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorH
        ' The whole canvas is invalidated and validated before the modal dialog opens, and the
        ' dialog is owned by the parent form.
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        propertyWindow_DDSubComponent = New frmDDText(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        Exit Sub
errorH: Call Debugger.errorOut("DDText:showPropertyWindow", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' False right after selection, so the first key replaces the text. It is set True after any
    ''' handled key, so later keys append or delete one character.
    ''' </summary>
    Private appendMode As Boolean


    Public Sub DDText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys with Ctrl or Alt, and any key while the parent is not selected, are ignored.
        If e.Control Or e.Alt Or Not ParentDDComponent.Selected Then Exit Sub
        Dim bBackspace As Boolean = False
        Dim theCharacter As String = ""
        ' Letter codes 65 to 90 give uppercase with Shift; otherwise &H20 is added for lowercase.
        ' Example: 65 gives "A", or 97, which is "a". Number-pad codes 96 to 105 minus &H30 give
        ' the digits 0 to 9.
        If CInt(e.KeyCode) >= 65 And CInt(e.KeyCode) <= 90 Then 'alphabet
            If e.Shift Then
                theCharacter = VB.Chr(e.KeyCode)
            Else
                theCharacter = VB.Chr(e.KeyCode + CInt(&H20S))
            End If
        ElseIf CInt(e.KeyCode) >= 96 And CInt(e.KeyCode) <= 105 Then 'numeric pad numbers
            theCharacter = VB.Chr(e.KeyValue - &H30S)
        ElseIf e.KeyCode = 13 Then
            theCharacter = vbLf
        Else
            ' Every other key is looked up here. Shift picks the second character where there is
            ' one, and any key not listed returns without changing the text.
            Select Case e.KeyValue
                Case &H6E 'numpad .(decimal)
                    If Not e.Shift Then
                        theCharacter = "."
                    End If
                Case &H20 'spacebar
                    If Not e.Shift Then
                        theCharacter = " "
                    End If
                Case &HDB 'left character sets
                    If e.Shift Then
                        theCharacter = "{"
                    Else
                        theCharacter = "["
                    End If
                Case &HDD 'right charaters-ets
                    If e.Shift Then
                        theCharacter = "}"
                    Else
                        theCharacter = "]"
                    End If
                Case &HDC 'left backslash
                    If e.Shift Then
                        theCharacter = "|"
                    Else
                        theCharacter = "\"
                    End If
                Case &HBA 'semicolon
                    If e.Shift Then
                        theCharacter = ":"
                    Else
                        theCharacter = ";"
                    End If
                Case &HDE 'SingleQuote
                    If e.Shift Then
                        theCharacter = """"
                    Else
                        theCharacter = "'"
                    End If
                Case &HBC
                    If e.Shift Then
                        theCharacter = "<"
                    Else
                        theCharacter = ","
                    End If
                Case &HBE
                    If e.Shift Then
                        theCharacter = ">"
                    Else
                        theCharacter = "."
                    End If
                Case &HBF
                    If e.Shift Then
                        theCharacter = "?"
                    Else
                        theCharacter = "/"
                    End If
                Case &HBD
                    If e.Shift Then
                        theCharacter = "_"
                    Else
                        theCharacter = "-"
                    End If
                Case &HBB
                    If e.Shift Then
                        theCharacter = "+"
                    Else
                        theCharacter = "="
                    End If
                Case &HC0
                    If e.Shift Then
                        theCharacter = "~"
                    Else
                        theCharacter = "`"
                    End If
                Case &H6F
                    theCharacter = "/"
                Case &H6A
                    theCharacter = "*"
                Case &H6D
                    theCharacter = "-"
                Case &H6B
                    theCharacter = "+"
                Case &H31
                    If e.Shift Then
                        theCharacter = "!"
                    Else
                        theCharacter = "1"
                    End If
                Case &H32
                    If e.Shift Then
                        theCharacter = "@"
                    Else
                        theCharacter = "2"
                    End If
                Case &H33
                    If e.Shift Then
                        theCharacter = "#"
                    Else
                        theCharacter = "3"
                    End If
                Case &H34
                    If e.Shift Then
                        theCharacter = "$"
                    Else
                        theCharacter = "4"
                    End If
                Case &H35
                    If e.Shift Then
                        theCharacter = "%"
                    Else
                        theCharacter = "5"
                    End If
                Case &H36
                    If e.Shift Then
                        theCharacter = "^"
                    Else
                        theCharacter = "6"
                    End If
                Case &H37
                    If e.Shift Then
                        theCharacter = "&"
                    Else
                        theCharacter = "7"
                    End If
                Case &H38
                    If e.Shift Then
                        theCharacter = "*"
                    Else
                        theCharacter = "8"
                    End If
                Case &H39
                    If e.Shift Then
                        theCharacter = "("
                    Else
                        theCharacter = "9"
                    End If
                Case &H30
                    If e.Shift Then
                        theCharacter = ")"
                    Else
                        theCharacter = "0"
                    End If
                Case &H8 'backspace
                    bBackspace = True
                Case Else
                    Exit Sub
            End Select
        End If

        ' When appending, Backspace removes the last character if there is one; any other key adds
        ' its character.
        If appendMode Then
            If bBackspace And Len(LinkedDataValues(1).mStandardValue) > 0 Then
                LinkedDataValues(1).mStandardValue = VB.Left(LinkedDataValues(1).mStandardValue, Len(LinkedDataValues(1).mStandardValue) - 1)
            ElseIf Not bBackspace Then
                LinkedDataValues(1).mStandardValue = LinkedDataValues(1).mStandardValue & theCharacter
            End If
        Else
            ' On the first key the canvas is asked to save the component's state before the text
            ' is replaced or cleared. A Backspace on empty text saves nothing.
            If bBackspace Then
                If LinkedDataValues(1).mStandardValue <> "" Then
                    getCanvas.saveComponentState(Me)
                    LinkedDataValues(1).mStandardValue = ""
                End If
            Else
                getCanvas.saveComponentState(Me)
                LinkedDataValues(1).mStandardValue = theCharacter
            End If
        End If
        ' Typed text is made a standard value, so the first linked value shows the typed string
        ' itself.
        LinkedDataValues(1).valueType = linkedValueTypes.standard

        ' The canvas is invalidated, revalidated, has its background redrawn and is refreshed, so
        ' the new text is measured and shown at once.
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(False, True)
        getCanvas.updateBackground(False, False)
        getCanvas.Refresh()
        appendMode = True
    End Sub

    Public Overrides Sub onSelected()
        'clear appendMode because the user will not be typing into this until 
        'they click on the text component again.
        If appendMode Then
            getCanvas.saveComponentState(Me)
        End If
        appendMode = False
    End Sub

End Class
