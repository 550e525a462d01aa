' Wraps a hidden linear-barcode control as a label component. The public properties pass settings
' through to that control, converting the label's point measurements into the centimetres the
' control expects, and any real change clears metaFileValid. validateSettings copies the
' component's current data value and rotation into the control, sizes the component from the
' rendered picture at the printer's resolution, and calls updateMetaFile to record the barcode
' into a cached EMF+ metafile. drawSelf instead paints the control straight onto a caller's
' Graphics. The bluePrint pair writes these settings as attributes of a "Barcode" XML element,
' with the base component's element nested inside, and reads them back through the same setters; a
' data value of "NULL" suppresses drawing on both paths.
Imports System.Drawing.Imaging
Imports MidaDex.Windows.Forms.LinearBarCode

Public Class DDBarcode_Linear

    ''' <summary>
    ''' Last symbology for which the numeric-only warning in validateSettings was shown, so the
    ''' message box appears once per symbology change rather than on every validation.
    ''' </summary>
    Private tmpSymID As Symbologies

    ''' <summary>
    ''' Every time an owner is attached, the control is switched to a custom resolution equal to the
    ''' owner's cached printer resolution, so the barcode is rendered at print density.
    ''' </summary>
    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            ' The base owner must be set first, because the next line reads OwnerLabelComponent
            ' back through the getter; assigning Nothing would fail when PrintingLayout is
            ' dereferenced.
            MyBase.OwnerLabelComponent = Value
            ' The DPI is set before Resolution becomes Custom, so the control already has the
            ' custom density when it switches mode.
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Barcode1.Resolution = Resolutions.Custom
        End Set
    End Property

    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.LinearBarCode.Barcode
        Get
            Return Me.Barcode1
        End Get
    End Property

    Public Property BarcodeColor() As Color
        Get
            Return Barcode1.ForeColor
        End Get
        Set(ByVal Value As Color)
            ' Colours are compared by their ARGB integer, not with Color equality, because a named
            ' colour and an ARGB-built colour with the same channels are not Equal in .NET; this
            ' avoids needless metafile rebuilds. As in every setter below, metaFileValid is
            ' cleared only when the value actually changes.
            If Barcode1.ForeColor.ToArgb <> Value.ToArgb Then
                metaFileValid = False
                Barcode1.ForeColor = Value
            End If
        End Set
    End Property

    Public Property SymbologyID() As Symbologies
        Get
            Return Barcode1.SymbologyID
        End Get
        Set(ByVal Value As Symbologies)
            If Barcode1.SymbologyID <> Value Then
                metaFileValid = False
                Barcode1.SymbologyID = Value
            End If
        End Set
    End Property

    Public Property BarcodeTextColor() As Color
        Get
            Return Barcode1.TextFontColor
        End Get
        Set(ByVal Value As Color)
            If Barcode1.TextFontColor.ToArgb <> Value.ToArgb Then
                metaFileValid = False
                Barcode1.TextFontColor = Value
            End If
        End Set
    End Property

    Public Property BarcodeBackColor() As Color
        Get
            Return Barcode1.BackColor
        End Get
        Set(ByVal Value As Color)
            If Barcode1.BackColor.ToArgb <> Value.ToArgb Then
                metaFileValid = False
                Barcode1.BackColor = Value
            End If
        End Set
    End Property

    Public Property BarcodeWhiteBarIncrease() As Single
        Get
            Return Barcode1.WhiteBarIncrease
        End Get
        Set(ByVal Value As Single)
            If Barcode1.WhiteBarIncrease <> Value Then
                metaFileValid = False
                Barcode1.WhiteBarIncrease = Value
            End If
        End Set
    End Property

    Public Property BarcodeBearerBarHorizontal() As Integer
        Get
            Return Barcode1.BearerBarHorizontal
        End Get
        Set(ByVal Value As Integer)
            If Barcode1.BearerBarHorizontal <> Value Then
                metaFileValid = False
                Barcode1.BearerBarHorizontal = Value
            End If
        End Set
    End Property

    Public Property BarcodeBearerBarVertical() As Integer
        Get
            Return Barcode1.BearerBarVertical
        End Get
        Set(ByVal Value As Integer)
            If Barcode1.BearerBarVertical <> Value Then
                metaFileValid = False
                Barcode1.BearerBarVertical = Value
            End If
        End Set
    End Property

    Public Property BarcodeCharacterGrouping() As Integer
        Get
            Return Barcode1.CharacterGrouping
        End Get
        Set(ByVal Value As Integer)
            If Barcode1.CharacterGrouping <> Value Then
                metaFileValid = False
                Barcode1.CharacterGrouping = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Bar height in points, kept locally so the getter returns exactly the value that was set, not
    ''' one converted back from the control's centimetres.
    ''' </summary>
    Private mBarHeight As Single
    Public Property BarHeight() As Single
        Get
            Return mBarHeight
        End Get
        Set(ByVal Value As Single)
            If mBarHeight <> Value Then
                metaFileValid = False
                mBarHeight = Value
                ' Converts points to centimetres by dividing by the cm-to-points factor; the
                ' constructor applies the reverse multiplication when it seeds this field.
                Barcode1.BarHeightCM = mBarHeight / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Left margin in points, with the same local caching and division by the conversion factor as
    ''' BarHeight.
    ''' </summary>
    Private mBarcodeLeftMargin As Single
    Public Property BarcodeLeftMargin() As Single
        Get
            Return mBarcodeLeftMargin
        End Get
        Set(ByVal Value As Single)
            If mBarcodeLeftMargin <> Value Then
                metaFileValid = False
                mBarcodeLeftMargin = Value
                Barcode1.LeftMarginCM = mBarcodeLeftMargin / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Top margin in points; the control receives it in centimetres.
    ''' </summary>
    Private mBarcodeTopMargin As Single
    Public Property BarcodeTopMargin() As Single
        Get
            Return mBarcodeTopMargin
        End Get
        Set(ByVal Value As Single)
            If mBarcodeTopMargin <> Value Then
                metaFileValid = False
                mBarcodeTopMargin = Value
                Barcode1.TopMarginCM = mBarcodeTopMargin / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Width of the narrowest bar in points, passed to the control as XDimensionCM.
    ''' </summary>
    Private mBarXDimension As Single
    Public Property BarXDimension() As Single
        Get
            Return mBarXDimension
        End Get
        Set(ByVal Value As Single)
            If mBarXDimension <> Value Then
                metaFileValid = False
                mBarXDimension = Value
                Barcode1.XDimensionCM = mBarXDimension / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Public Property BarRatioNarrowtoWide() As Single
        Get
            Return Barcode1.NarrowToWideRatio
        End Get
        Set(ByVal Value As Single)
            If Barcode1.NarrowToWideRatio <> Value Then
                metaFileValid = False
                Barcode1.NarrowToWideRatio = Value
            End If
        End Set
    End Property

    Public Property Barcode_Code128Set() As Code128CharacterSets
        Get
            Return Barcode1.Code128Set
        End Get
        Set(ByVal Value As Code128CharacterSets)
            If Barcode1.Code128Set <> Value Then
                metaFileValid = False
                Barcode1.Code128Set = Value
            End If
        End Set
    End Property

    Public Property Barcode_Code128Tilde() As Boolean
        Get
            Return Barcode1.ApplyTilde
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.ApplyTilde <> Value Then
                metaFileValid = False
                Barcode1.ApplyTilde = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The control stores the UPC-E number system as a string, so the byte is written with CStr (1
    ''' becomes "1") and read back with CByte, which throws if the control holds a non-numeric
    ''' string.
    ''' </summary>
    Public Property Barcode_UPCESystem() As Byte
        Get
            Return CByte(Barcode1.UPCESystem)
        End Get
        Set(ByVal Value As Byte)
            If Barcode1.UPCESystem <> CStr(Value) Then
                metaFileValid = False
                Barcode1.UPCESystem = CStr(Value)
            End If
        End Set
    End Property

    Public Property BarcodeCheckCharacter() As Boolean
        Get
            Return Barcode1.CheckCharacter
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.CheckCharacter <> Value Then
                metaFileValid = False
                Barcode1.CheckCharacter = Value
            End If
        End Set
    End Property

    Public Property BarcodeCheckCharacterinText() As Boolean
        Get
            ' Reports True only when the check character is both enabled and shown in the text, so
            ' bluePrint saves False here whenever BarcodeCheckCharacter is off. The setter still
            ' stores the raw flag.
            Return Barcode1.CheckCharacterInText And BarcodeCheckCharacter
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.CheckCharacterInText <> Value Then
                metaFileValid = False
                Barcode1.CheckCharacterInText = Value
            End If
        End Set
    End Property

    Public Property BarcodeTextLocation() As HRTextPositions
        Get
            Return Barcode1.ShowTextLocation
        End Get
        Set(ByVal Value As HRTextPositions)
            If Barcode1.ShowTextLocation <> Value Then
                metaFileValid = False
                Barcode1.ShowTextLocation = Value
            End If
        End Set
    End Property

    Public Property BarcodeTextVisible() As Boolean
        Get
            Return Barcode1.ShowText
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.ShowText <> Value Then
                metaFileValid = False
                Barcode1.ShowText = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gap between the bars and the human-readable text, in points; the control receives it in
    ''' centimetres.
    ''' </summary>
    Private mBarcodeTextMargins As Single
    Public Property BarcodeTextMargins() As Single
        Get
            Return mBarcodeTextMargins
        End Get
        Set(ByVal Value As Single)
            If mBarcodeTextMargins <> Value Then
                metaFileValid = False
                mBarcodeTextMargins = Value
                Barcode1.TextMarginCM = Value / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Public Property BarcodeFont() As Font
        Get
            Return Barcode1.Font
        End Get
        Set(ByVal Value As Font)
            If Not Barcode1.Font.Equals(Value) Then
                metaFileValid = False
                Barcode1.Font = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The size is replaced by building a new Font with the same family and style, because a Font's
    ''' size cannot be changed in place.
    ''' </summary>
    Public Property BarcodeFontSize() As Single
        Get
            Return Barcode1.Font.Size
        End Get
        Set(ByVal Value As Single)
            ' Only sizes strictly between 1 and 100 are accepted; 1, 100 or larger values are
            ' silently ignored and the current font stays in place.
            If Value > 1.0 And Value < 100.0 Then
                If Barcode1.Font.Size <> Value Then
                    metaFileValid = False
                    Barcode1.Font = New System.Drawing.Font(Barcode1.Font.FontFamily, Value, Barcode1.Font.Style)
                End If
            End If
        End Set
    End Property

    Public Property BarcodeFontName() As String
        Get
            Return Barcode1.Font.Name
        End Get
        Set(ByVal Value As String)
            ' A font is applied only if its family name matches an installed family, compared
            ' case-insensitively using the family's language-neutral name (GetName(0)). An unknown
            ' name shows a message box and leaves the font unchanged.
            Dim found As Boolean
            Dim family As System.Drawing.FontFamily

            Dim installedFonts As New System.Drawing.Text.InstalledFontCollection()

            'use GDI to decide If the font Is installed
            For Each family In installedFonts.Families
                If String.Compare(family.GetName(0), Value, True) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            ' The installed-font collection is disposed as soon as the search is done, whether or
            ' not a match was found.
            installedFonts.Dispose()
            If found = True Then
                If Barcode1.Font.FontFamily.Name <> Value Then
                    metaFileValid = False

                    Dim tmper As New System.Drawing.FontFamily(Value)
                    ' Picks the first style the family supports, in this order: Regular, Italic,
                    ' Bold, Strikeout, Underline, Bold+Italic. If none of these is reported,
                    ' Regular is kept.
                    Dim tmpFontStyle As FontStyle = FontStyle.Regular
                    If Not tmper.IsStyleAvailable(FontStyle.Regular) Then
                        'if regular isnt available to the family
                        If tmper.IsStyleAvailable(FontStyle.Italic) Then
                            tmpFontStyle = FontStyle.Italic
                        ElseIf tmper.IsStyleAvailable(FontStyle.Bold) Then
                            tmpFontStyle = FontStyle.Bold
                        ElseIf tmper.IsStyleAvailable(FontStyle.Strikeout) Then
                            tmpFontStyle = FontStyle.Strikeout
                        ElseIf tmper.IsStyleAvailable(FontStyle.Underline) Then
                            tmpFontStyle = FontStyle.Underline
                        ElseIf tmper.IsStyleAvailable(FontStyle.Bold Or FontStyle.Italic) Then
                            tmpFontStyle = FontStyle.Bold Or FontStyle.Italic
                        End If
                    End If

                    tmper.Dispose()
                    ' The current size is read through BarcodeFontSize, so changing the family
                    ' keeps the existing point size.
                    Barcode1.Font = New System.Drawing.Font(Value, BarcodeFontSize, tmpFontStyle)
                End If
            Else
                MsgBox("Barcode Error: Font " & Value & " unknown.")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the control's current settings back through the wrapper properties. For properties
    ''' whose getter reads the control directly, the setter sees an equal value and does nothing.
    ''' The real effect is to resync the point-based cached fields (height, margins, X dimension,
    ''' text margin) with the control's centimetre values.
    ''' </summary>
    Public Sub pullAllValuesFromSourceControl()
        With Barcode1
            ' Each centimetre value is converted to points before its setter runs; the setter then
            ' divides it back, so the control ends up with essentially the same centimetre value.
            BarHeight = RulerConverter.UnitsToPoints(.BarHeightCM, supportedUnits.cm)
            BarcodeTopMargin = RulerConverter.UnitsToPoints(.TopMarginCM, supportedUnits.cm)
            BarcodeLeftMargin = RulerConverter.UnitsToPoints(.LeftMarginCM, supportedUnits.cm)
            BarXDimension = RulerConverter.UnitsToPoints(.XDimensionCM, supportedUnits.cm)
            BarRatioNarrowtoWide = .NarrowToWideRatio
            Barcode1.Resolution = .Resolution

            BarcodeColor = .ForeColor
            BarcodeBackColor = .BackColor
            BarcodeTextColor = .TextFontColor
            SymbologyID = .SymbologyID
            BarcodeCheckCharacter = .CheckCharacter
            Barcode_Code128Set = .Code128Set
            Barcode_Code128Tilde = .ApplyTilde
            Barcode_UPCESystem = .UPCESystem
            BarcodeCheckCharacterinText = .CheckCharacterInText
            ' Goes through the installed-font check again, so a control font that is not installed
            ' raises the "unknown" message here.
            BarcodeFontName = .Font.Name
            BarcodeFontSize = .Font.Size
            BarcodeTextLocation = .ShowTextLocation
            BarcodeTextMargins = RulerConverter.UnitsToPoints(.TextMarginCM, supportedUnits.cm)
            BarcodeTextVisible = .ShowText
        End With
    End Sub

    Public Sub New()
        MyBase.New()

        ' Any failure during construction jumps to errorOut, which skips the remaining
        ' initialisation steps.
        On Error GoTo errorout

        ' Designer-style defaults for the barcode control. The control is left invisible; the
        ' barcode reaches the screen and the printer through the cached metafile and drawSelf, not
        ' by showing the control.
        Me.Barcode1 = New MidaDex.Windows.Forms.LinearBarCode.Barcode()
        Me.SuspendLayout()
        '
        'Barcode1
        '
        Me.Barcode1.Resolution = MidaDex.Windows.Forms.LinearBarCode.Resolutions.Screen
        Me.Barcode1.ApplyTilde = False
        Me.Barcode1.BackColor = System.Drawing.Color.White
        Me.Barcode1.CaptionAbove = ""
        Me.Barcode1.CaptionBelow = ""
        Me.Barcode1.CaptionBottomAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionBottomColor = System.Drawing.Color.Black
        Me.Barcode1.CaptionFontAbove = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionFontBelow = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionTopAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionTopColor = System.Drawing.Color.Black
        Me.Barcode1.CheckCharacter = True
        Me.Barcode1.CheckCharacterInText = True
        Me.Barcode1.CODABARStartChar = "A"
        Me.Barcode1.CODABARStopChar = "B"
        Me.Barcode1.Code128Set = MidaDex.Windows.Forms.LinearBarCode.Code128CharacterSets.Auto
        ' Sample data that matches the standard value given to data slot 1 below, so a new
        ' component shows a barcode before any data is linked.
        Me.Barcode1.DataToEncode = "123456789012"
        Me.Barcode1.DoPaint = True
        Me.Barcode1.FitControlToBarcode = True
        Me.Barcode1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Barcode1.ForeColor = System.Drawing.Color.Black
        Me.Barcode1.Location = New System.Drawing.Point(0, 0)
        Me.Barcode1.Name = "Barcode1"
        Me.Barcode1.ResolutionPrinterToUse = "Default"
        Me.Barcode1.RotationAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.Zero_Degrees
        Me.Barcode1.ShowText = True
        Me.Barcode1.ShowTextLocation = MidaDex.Windows.Forms.LinearBarCode.HRTextPositions.Bottom
        Me.Barcode1.Size = New System.Drawing.Size(116, 67)
        Me.Barcode1.SymbologyID = MidaDex.Windows.Forms.LinearBarCode.Symbologies.Code39
        Me.Barcode1.TabIndex = 0
        Me.Barcode1.TextFontColor = System.Drawing.Color.Black
        Me.Barcode1.Visible = False
        '
        'componentID
        '
        componentID = 1
        '
        'DDBarcode_Linear
        '
        Me.Name = "DDBarcode_Linear"
        ' The component's own initial size; validateSettings later resizes it to fit the rendered
        ' barcode.
        Me.Size = New System.Drawing.Size(112, 64)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

        Me.Angle(False) = RotationAngles.angle_0

        ' Set through the wrapper property rather than directly. Since Code39 was just assigned,
        ' the value differs, the change is recorded on the control and metaFileValid is cleared.
        SymbologyID = Symbologies.Code128

        linkedDataValues(1).mStandardValue = "123456789012"
        ' The point-based fields are seeded directly from the control's centimetre defaults (cm ×
        ' factor) and bypass their setters, so no conversion is pushed back and the metafile is
        ' not invalidated again.
        mBarcodeLeftMargin = Barcode1.LeftMarginCM * RulerConverter.CMtoPoints_ConversionFactor
        mBarXDimension = Barcode1.XDimensionCM * RulerConverter.CMtoPoints_ConversionFactor
        mBarHeight = Barcode1.BarHeightCM * RulerConverter.CMtoPoints_ConversionFactor
        mBarcodeTopMargin = Barcode1.TopMarginCM * RulerConverter.CMtoPoints_ConversionFactor
        Exit Sub
errorout:
        errorOut("DDBarcode_Linear:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Element name used for this component in the label XML. It shadows the base NodeName, so
    ''' MyBase.NodeName still gives the base component's element name, which bluePrint uses for the
    ''' nested child.
    ''' </summary>
    Private Const mNodeName As String = "Barcode"
    Public Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    'pull the bluePrint proerty into this control
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            ' Reads the component back from XML. Nothing happens unless the node has child nodes,
            ' so an element with attributes but no children is ignored apart from the final
            ' check-character reassignment.
            On Error GoTo errorout
            If Value.HasChildNodes Then
                Dim a, b As Integer
                Dim myNode As Xml.XmlNode = Value
                ' The element name is matched case-insensitively; any other element name is
                ' reported in a message box and none of its attributes is applied.
                If UCase(myNode.Name) = UCase(NodeName) Then
                    ' Attributes are applied in document order through the public setters, so each
                    ' one goes through the same change checks and unit conversions as interactive
                    ' edits. An attribute name that is not listed shows a message box and the loop
                    ' continues.
                    For a = 0 To myNode.Attributes.Count - 1
                        Select Case UCase(myNode.Attributes(a).Name)
                            ' Floating-point values are parsed with CI_US, matching the culture
                            ' used when they are written, so the decimal separator does not depend
                            ' on the machine's locale.
                            Case UCase("BarHeight") : BarHeight = Convert.ToSingle(myNode.Attributes(a).Value, CI_US)
                            Case UCase("BarcodeTopMargin") : BarcodeTopMargin = Convert.ToSingle(myNode.Attributes(a).Value, CI_US)
                            Case UCase("BarcodeLeftMargin") : BarcodeLeftMargin = Convert.ToSingle(myNode.Attributes(a).Value, CI_US)
                            Case UCase("BarXDimension") : BarXDimension = Convert.ToSingle(myNode.Attributes(a).Value, CI_US)
                            Case UCase("NarrowToWideRatio") : BarRatioNarrowtoWide = Convert.ToSingle(myNode.Attributes(a).Value, CI_US)
                            Case UCase("Resolution") : Barcode1.Resolution = myNode.Attributes(a).Value
                            Case UCase("BarcodeWhiteBarIncrease") : BarcodeWhiteBarIncrease = Convert.ToSingle(myNode.Attributes(a).Value)

                            ' Colours are stored as signed ARGB integers written by ToArgb; the
                            ' string is converted implicitly to an integer before FromArgb.
                            Case UCase("BarcodeColor") : BarcodeColor = System.Drawing.Color.FromArgb(myNode.Attributes(a).Value)
                            Case UCase("BarcodeBackColor") : BarcodeBackColor = System.Drawing.Color.FromArgb(myNode.Attributes(a).Value)
                            Case UCase("BarcodeTextColor") : BarcodeTextColor = System.Drawing.Color.FromArgb(myNode.Attributes(a).Value)
                            ' The symbology is stored by name and mapped back to the enumeration
                            ' through the control, so the saved file does not depend on the
                            ' enumeration's numeric values.
                            Case UCase("SymbologyName") : SymbologyID = sybologyIDfromName(myNode.Attributes(a).Value)
                            ' Booleans, integers and enumeration values in this block rely on
                            ' Visual Basic's implicit string conversion; a value that cannot
                            ' convert raises an error that jumps to errorout and skips the
                            ' remaining attributes.
                            Case UCase("BarcodeCheckCharacter") : BarcodeCheckCharacter = myNode.Attributes(a).Value
                            Case UCase("Barcode_Code128Set") : Barcode_Code128Set = myNode.Attributes(a).Value
                            Case UCase("Barcode_Code128Tilde") : Barcode_Code128Tilde = myNode.Attributes(a).Value
                            Case UCase("Barcode_UPCESystem") : Barcode_UPCESystem = myNode.Attributes(a).Value
                            Case UCase("BarcodeBearerBarVertical") : BarcodeBearerBarVertical = myNode.Attributes(a).Value
                            Case UCase("BarcodeBearerBarHorizontal") : BarcodeBearerBarHorizontal = myNode.Attributes(a).Value
                            Case UCase("BarcodeCheckCharacterinText") : BarcodeCheckCharacterinText = myNode.Attributes(a).Value
                            ' When a file lists the font name before the size, the name setter
                            ' keeps the current size, and the size attribute that follows then
                            ' adjusts it.
                            Case UCase("BarcodeFontName") : BarcodeFontName = myNode.Attributes(a).Value
                            Case UCase("BarcodeFontSize") : BarcodeFontSize = Convert.ToSingle(myNode.Attributes(a).Value, CI_US)
                            Case UCase("BarcodeTextLocation") : BarcodeTextLocation = myNode.Attributes(a).Value
                            Case UCase("BarcodeTextMargins") : BarcodeTextMargins = Convert.ToSingle(myNode.Attributes(a).Value, CI_US)
                            Case UCase("BarcodeTextVisible") : BarcodeTextVisible = myNode.Attributes(a).Value
                            Case UCase("BarcodeCharacterGrouping") : BarcodeCharacterGrouping = myNode.Attributes(a).Value
                            Case Else
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & myNode.Attributes(a).Name, MsgBoxStyle.OkOnly, Nothing)
                        End Select
                    Next
                    ' Only a child element named like the base component's node is handed to the
                    ' base class's bluePrint setter; any other child is reported and skipped.
                    For b = 0 To myNode.ChildNodes.Count - 1
                        If UCase(myNode.ChildNodes(b).Name) = UCase(MyBase.NodeName) Then
                            MyBase.bluePrint = myNode.ChildNodes(b)
                        Else
                            MsgBox(NodeName & " was unable to parse " & myNode.ChildNodes(b).OuterXml & " FOR " & myNode.ChildNodes(b).Name & " NODE")
                        End If
                    Next
                Else
                    MsgBox(NodeName & " was unable to parse " & myNode.InnerXml & " FOR " & myNode.Name & " NODE")
                End If
                myNode = Nothing
            End If
            ' Writes the control's current value back through its own property setter once all
            ' attributes have been applied.
            Barcode1.CheckCharacterInText = Barcode1.CheckCharacterInText
            Exit Property
errorout:
            errorOut("DDBarcode_Linear:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    'return Me as this xml structure (I return only this "piece" of the label format Schema)
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            ' Builds this component's XML element in the parent's document, appends it to
            ' parentNode, and returns it; any error jumps to errorOut.
            On Error GoTo errorout
            Dim newNode, xmlSubNode As System.Xml.XmlNode
            Dim newXMLAttrib As System.Xml.XmlAttribute
            Dim myDoc As System.Xml.XmlDocument = parentNode.OwnerDocument

            newNode = myDoc.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")

            newXMLAttrib = myDoc.CreateAttribute("BarHeight")
            ' Each floating-point value is written with CI_US, so the setter above can read it
            ' back with the same culture regardless of locale.
            newXMLAttrib.Value = BarHeight.ToString(CI_US) : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeTopMargin")
            newXMLAttrib.Value = BarcodeTopMargin.ToString(CI_US) : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeLeftMargin")
            newXMLAttrib.Value = BarcodeLeftMargin.ToString(CI_US) : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarXDimension")
            newXMLAttrib.Value = BarXDimension.ToString(CI_US) : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("NarrowToWideRatio")
            newXMLAttrib.Value = BarRatioNarrowtoWide.ToString(CI_US) : newNode.Attributes.Append(newXMLAttrib)

            'save the Resolution
            newXMLAttrib = myDoc.CreateAttribute("Resolution")
            newXMLAttrib.Value = Barcode1.Resolution : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeWhiteBarIncrease")
            newXMLAttrib.Value = BarcodeWhiteBarIncrease.ToString() : newNode.Attributes.Append(newXMLAttrib)


            newXMLAttrib = myDoc.CreateAttribute("BarcodeColor")
            ' Colours are written as signed ARGB integers so FromArgb can restore the exact
            ' channels, including alpha.
            newXMLAttrib.Value = BarcodeColor.ToArgb : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeBackColor")
            newXMLAttrib.Value = BarcodeBackColor.ToArgb : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeTextColor")
            newXMLAttrib.Value = BarcodeTextColor.ToArgb : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("SymbologyName")
            ' The symbology is written by name, and the setter converts it back with
            ' sybologyIDfromName.
            newXMLAttrib.Value = symbologyNamefromID(SymbologyID) : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeCheckCharacter")
            newXMLAttrib.Value = BarcodeCheckCharacter : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("Barcode_Code128Set")
            newXMLAttrib.Value = Barcode_Code128Set : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("Barcode_Code128Tilde")
            newXMLAttrib.Value = Barcode_Code128Tilde : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("Barcode_UPCESystem")
            newXMLAttrib.Value = Barcode_UPCESystem : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeBearerBarHorizontal")
            newXMLAttrib.Value = BarcodeBearerBarHorizontal : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeBearerBarVertical")
            newXMLAttrib.Value = BarcodeBearerBarVertical : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeFontName")
            ' The font name is written before the size, so on reload the name is applied first and
            ' the size after it.
            newXMLAttrib.Value = BarcodeFontName : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeFontSize")
            newXMLAttrib.Value = BarcodeFontSize.ToString(CI_US) : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeCheckCharacterinText")
            ' Saves the combined getter value, which is False whenever BarcodeCheckCharacter is
            ' False.
            newXMLAttrib.Value = BarcodeCheckCharacterinText : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeTextLocation")
            newXMLAttrib.Value = BarcodeTextLocation : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeTextMargins")
            newXMLAttrib.Value = BarcodeTextMargins.ToString(CI_US) : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeTextVisible")
            newXMLAttrib.Value = BarcodeTextVisible : newNode.Attributes.Append(newXMLAttrib)

            newXMLAttrib = myDoc.CreateAttribute("BarcodeCharacterGrouping")
            newXMLAttrib.Value = BarcodeCharacterGrouping : newNode.Attributes.Append(newXMLAttrib)

            myDoc = Nothing
            ' The element is attached to the parent before the base class is called, so the base's
            ' own element is created as a child of this "Barcode" element, where the setter's
            ' child loop expects it.
            parentNode.AppendChild(newNode)

            xmlSubNode = MyBase.bluePrint(newNode, True, "")

            Return newNode
errorout:
            errorOut("DDBarcode_Linear:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Paints the barcode straight onto the given Graphics at the offsets given. The control is
    ''' passed pixel coordinates, so points and display units are converted to pixels first, and the
    ''' caller's page unit is always restored.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Dim thisG_pageUnits As System.Drawing.GraphicsUnit = g.PageUnit
        Try
            ' A data value of "NULL" means nothing is drawn; the Finally block still restores the
            ' page unit.
            If Me.Value(1) = "NULL" Then Exit Sub
            If g.PageUnit = GraphicsUnit.Pixel Then
            ElseIf g.PageUnit = GraphicsUnit.Point Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Points are converted to inches and multiplied by the device DPI; for example, an
                ' offset equal to 0.5 inch on a 300 DPI printer becomes 150 pixels.
                xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Display units go through points and then inches, so they end up at device pixels
                ' the same way.
                xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                ' Any other page unit is rejected with a message box and nothing is drawn.
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                Exit Sub
            End If

            Barcode1.PaintOnGraphics(g, xOffset, yOffset)

            g.PageUnit = thisG_pageUnits
        Catch ex As Exception
            ' On failure the exception message is drawn at the offsets, which may already be in
            ' pixels if the conversion above ran.
            drawErrorText(g, ex.Message, xOffset, yOffset)
        Finally
            g.PageUnit = thisG_pageUnits
        End Try
    End Sub

    ''' <summary>
    ''' Records the barcode into a new EMF+ metafile sized to the component and caches it in
    ''' mMetaFile. Before each step, trackScript is set to that step's text so the error dialog can
    ''' name the step that failed.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        Dim trackScript As String = ""
        Dim flagDoNotDrawMe As Boolean
        Dim hdc As IntPtr
        Dim metaFile1 As Metafile, metaGraphics As Graphics, newGraphics As Graphics
        updateMetaFile = Nothing
        Try
            trackScript = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The old metafile is disposed and cleared first, so after a failed recording
            ' mMetaFile is Nothing rather than a disposed object.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()
            mMetaFile = Nothing

            Try
                trackScript = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Only probes the control's metafile: if reading IndependentEMF throws, the
                ' component is flagged not to draw, and a blank metafile is recorded instead of
                ' aborting.
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch ex As Exception

                flagDoNotDrawMe = True
                doNotDrawMe = True
            End Try

            trackScript = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            newGraphics = Me.CreateGraphics()
            trackScript = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            ' The reference device context comes from this control's window and must be released
            ' with ReleaseHdc before newGraphics is disposed.
            hdc = newGraphics.GetHdc()
            trackScript = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            metaFile1 = New Metafile(hdc, EmfType.EmfPlusOnly)
            trackScript = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            metaGraphics = System.Drawing.Graphics.FromImage(metaFile1)
            trackScript = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Recording in points means componentWidth and componentHeight, which are in points,
            ' map directly onto the drawn image.
            metaGraphics.PageUnit = Drawing.GraphicsUnit.Point
            trackScript = "If Me.Value = ""NULL"" Or skipImage = False Then"
            If Me.Value(1) <> "NULL" And flagDoNotDrawMe = False Then
                trackScript = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                ' Stretches the control's metafile to fill the component's current size;
                ' validateSettings sets that size from the rendered picture beforehand.
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If
            trackScript = "metaGraphics.Dispose()"
            metaGraphics.Dispose()
            trackScript = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            hdc = IntPtr.Zero
            trackScript = "newGraphics.Dispose()"
            newGraphics.Dispose()
            trackScript = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            trackScript = "Return metaFile1"
            ' Marked valid only after the recording succeeded; on failure the flag keeps its
            ' previous value and the function returns Nothing.
            metaFileValid = True
            updateMetaFile = metaFile1
        Catch ex As Exception
            MsgBox("An error occured executing the following line of code" & Chr(13) & trackScript & Chr(13) & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_Linear:updateMetafile  - ERROR")
            Err.Clear()
            ' Cleans up whichever of the graphics, device context and metafile were created before
            ' the failure.
            releaseFailedRecording(metaGraphics, newGraphics, hdc, metaFile1)
        End Try
    End Function

    ''' <summary>
    ''' Brings the control in line with the component's data and rotation, handles the "NULL" data
    ''' value and unreadable barcodes, and rebuilds the metafile and component size when anything is
    ''' stale.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Try
            'make sure that we have the right control
            If Barcode1.DataToEncode <> Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1) : metaFileValid = False

            ' Reading IndependentEMF throws if the control cannot produce the barcode; that lands
            ' in the Catch below, which switches the component to a blank metafile.
            If Barcode1.IndependentEMF.Width > 0 Then
                'update the HDC and width
            End If

            ' Non-NULL data re-enables painting. If the component was previously suppressed, the
            ' control is reset and a metafile recorded, and the flag is then cleared again so the
            ' second block below still rebuilds.
            If Me.Value(1) <> "NULL" Then
                stopPaint = False
                If doNotDrawMe = True Then
                    doNotDrawMe = False
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me.Value(1)
                    metaFileValid = False
                    updateMetaFile()
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                End If
            Else
                ' For "NULL" data, painting stops. On the first call the component is only flagged
                ' as not drawn; on later calls the existing metafile is declared valid so no
                ' rebuild is attempted.
                stopPaint = True
                If doNotDrawMe = True Then
                    metaFileValid = True
                    Exit Sub
                Else
                    doNotDrawMe = True
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' Only the first failure rebuilds: the metafile is recorded blank, because the same
            ' probe fails inside updateMetaFile, and the control is refreshed. Repeated failures
            ' just exit.
            If doNotDrawMe = True Then
            Else
                doNotDrawMe = True
                metaFileValid = False
                updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        Try
            ' The rebuild needs a canvas; stopPaint stays True while the rebuild runs and is
            ' cleared at the end.
            If getCanvas Is Nothing Then Exit Sub
            stopPaint = True

            Select Case SymbologyID
                ' These symbologies accept digits only. Non-numeric data is replaced by "0" and
                ' the method exits with stopPaint still True and the previous metafile kept; for
                ' example, "ABC" under Ean13 warns once, and later edits under Ean13 stay silent.
                Case Symbologies.UPCe, Symbologies.UPCa, Symbologies.Ean8, Symbologies.Ean13
                    If Not IsNumeric(Me.Value(1)) Then
                        If SymbologyID <> tmpSymID Then
                            tmpSymID = SymbologyID
                            MsgBox("Text is not supported by this symbology." & Chr(13) & "The follow symbologies can only accept numeric values: Ean8, Ean13, UPCa and UPCe.")
                        End If
                        Barcode1.DataToEncode = "0"
                        Exit Sub
                    End If
            End Select

            ' A rebuild happens when there is no metafile, it has been invalidated, or the
            ' control's data differs from the component's value.
            If mMetaFile Is Nothing Or metaFileValid = False Or Barcode1.DataToEncode <> Me.Value(1) Then

                If Barcode1.DataToEncode <> Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1)

                Dim setAngle As MidaDex.Windows.Forms.LinearBarCode.RotationAngles
                ' Maps the component's rotation onto the control's own rotation enumeration; the
                ' control is updated only when the value differs.
                Select Case Me.Angle(False)
                    Case RotationAngles.angle_0 : setAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90 : setAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180 : setAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270 : setAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If Barcode1.RotationAngle <> setAngle Then Barcode1.RotationAngle = setAngle

                ' Keeps the control rendering at the owner's cached printer resolution in custom
                ' mode, as the OwnerLabelComponent setter does.
                If Barcode1.ResolutionCustomDPI <> OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or Barcode1.Resolution <> Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = Resolutions.Custom
                End If

                Dim newGraphics As Graphics = Me.CreateGraphics()
                ' The component size comes from the rendered picture: pixels divided by DPI give
                ' inches, which are converted to points. For example, a 600-pixel-wide picture at
                ' 300 DPI is 2 inches wide.
                Dim newWidth As Single = RulerConverter.UnitsToPoints(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                Dim newHeight As Single = RulerConverter.UnitsToPoints(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                newGraphics.Dispose()

                ' The component is resized only when either dimension changed, so updateMetaFile
                ' then draws into the size that matches the picture.
                If componentWidth <> newWidth Or componentHeight <> newHeight Then componentSize = New exactSize(newWidth, newHeight)

                Barcode1.CheckCharacterInText = Barcode1.CheckCharacterInText
                updateMetaFile()
                If Me.Visible = True And componentWidth > 1 And componentHeight > 1 Then

                End If

            End If
            stopPaint = False
        Catch ex As Exception
            errorOut("DDBarcode_Linear:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the barcode opens the same property dialog as the component itself.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Barcode1.DoubleClick
        showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Linear_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error GoTo errorout
        ' The parent can be moved but not stretched; its size is set from the rendered barcode in
        ' validateSettings.
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False
        ' Forces the first validation after loading to record a fresh metafile.
        metaFileValid = False
        Exit Sub
errorout:
        errorOut("DDBarcode_Linear:DDBarcode_Linear_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Converts a saved symbology name to the control's enumeration; bluePrint uses it when
    ''' reading.
    ''' </summary>
    Public Function sybologyIDfromName(ByVal strSymbologyName As String) As Windows.Forms.LinearBarCode.Symbologies
        Return Barcode1.sybologyIDfromName(strSymbologyName)
    End Function


    ''' <summary>
    ''' Converts a symbology value to the name bluePrint writes, the reverse of sybologyIDfromName.
    ''' </summary>
    Public Function symbologyNamefromID(ByVal iSymbologyID As Windows.Forms.LinearBarCode.Symbologies) As String
        Return Barcode1.symbologyNamefromID(iSymbologyID)
    End Function

    ''' <summary>
    ''' The property dialog from the previous call, disposed before a new one is created.
    ''' </summary>
    Dim propertyWindow_DDSubComponent As frmDDBarcode_Linear
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorout
        If Not propertyWindow_DDSubComponent Is Nothing Then propertyWindow_DDSubComponent.Dispose()
        propertyWindow_DDSubComponent = New frmDDBarcode_Linear(Me)
        ' ShowDialog blocks until the dialog closes, so the canvas refresh below sees every change
        ' made in it.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        ' The whole canvas is invalidated, revalidated, has its background rebuilt and is
        ' repainted, so edits made in the dialog appear immediately.
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.updateBackground(False, False)
        getCanvas.Refresh()
        Exit Sub
errorout:
        errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub

End Class
