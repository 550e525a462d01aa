' Wraps a Databar barcode control as a label component, turning its two linked data values into a
' printable barcode image. The font and margin properties pass settings through to the control,
' and the two bluePrint properties save and restore those settings as attributes of one XML
' element. validateSettings copies the linked values into the control and keeps its rotation and
' DPI in step with the component. It then resizes the component to the picture's physical size and
' calls updateMetaFile, which records the control's EMF into the cached metafile drawn at
' componentWidth by componentHeight points. drawSelf paints the control directly onto a Graphics
' instead. The font and margin setters clear the shared metaFileValid flag so that the next
' validation rebuilds that metafile.
Option Strict On

Imports MidaDex.Windows.Forms.Databar_Barcode
Imports System.Xml
Imports System.Drawing.Imaging
Imports System.ComponentModel

Public Class DDBarCode_Databar
    ''' <summary>
    ''' Holds the margin in the component's own units, which are points. The setter passes the
    ''' control centimetres by dividing by the centimetre-to-points factor, so the two values stay
    ''' in step.
    ''' </summary>
    Dim mBarcodeTextMargins As Single 'All text settings use text margins...this does not
    ''' <summary>
    ''' Keeps the last property dialog so that showPropertyWindow can dispose of it before opening a
    ''' new one.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarCode_Databar
    ''' <summary>
    ''' Indexes into the 1-based linked values: the data to encode and the composite data.
    ''' </summary>
    Public Enum LinkedDataValuesReferences
        DataSource = 1
        CompositeData = 2
    End Enum

    ''' <summary>
    ''' Gives callers such as the property dialog direct access to the barcode control that every
    ''' other member configures.
    ''' </summary>
    ReadOnly Property Barcode() As Databar
        Get
            Return Barcode1
        End Get
    End Property

    Property BarcodeTextMargins() As Single
        Get
            Return mBarcodeTextMargins
        End Get
        Set(ByVal Value As Single)
            ' Only a real change clears metaFileValid, so assigning the same margin again does not
            ' force a rebuild of the cached image.
            If mBarcodeTextMargins <> Value Then
                metaFileValid = False
                mBarcodeTextMargins = Value
                'margins are now in CM
                Barcode1.TextMarginCM = Value / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Property BarcodeFont() As Font
        Get
            Return Barcode1.Font
        End Get
        Set(ByVal Value As Font)
            ' Font.Equals compares the font's values, not the object reference, so setting an
            ' equal font leaves the cached metafile valid.
            If Barcode1.Font.Equals(Value) = False Then
                metaFileValid = False
                Barcode1.Font = Value
            End If
        End Set
    End Property

    Property BarcodeFontSize() As Single
        Get
            Return Barcode1.Font.Size
        End Get
        Set(ByVal Value As Single)
            ' Sizes outside the open range 1 to 100 are ignored without any message. For example,
            ' 100 or 0.5 leaves the current font size unchanged.
            If Value > 1 And Value < 100 Then
                If Barcode1.Font.Size <> Value Then
                    metaFileValid = False
                    ' Builds a new font rather than changing the size of the old one, because a
                    ' Font object cannot be changed. Family and style carry over.
                    Barcode1.Font = New Font(Barcode1.Font.FontFamily, Value, Barcode1.Font.Style)
                End If
            End If
        End Set
    End Property

    Property BarcodeFontName() As String
        Get
            Return Barcode1.Font.Name
        End Get
        Set(ByVal Value As String)
            Dim fontDoesExist As Boolean
            Dim fm As System.Drawing.FontFamily
            Dim fmt As System.Drawing.FontFamily
            Dim m_FontStyle As System.Drawing.FontStyle
            Dim idd As System.Drawing.Text.InstalledFontCollection
            idd = New System.Drawing.Text.InstalledFontCollection
            ' Checks that the font is installed by matching the family's neutral-language name,
            ' ignoring case. The loop stops at the first match.
            For Each fm In idd.Families
                If String.Compare(fm.GetName(0), Value, True) = 0 Then
                    fontDoesExist = True
                    Exit For
                End If
            Next
            If fontDoesExist = True Then
                ' This comparison is case-sensitive, while the installed-font check above is not.
                ' A name that differs only in case therefore counts as a change and rebuilds the
                ' font.
                If Barcode1.Font.FontFamily.Name <> (Value) Then
                    metaFileValid = False
                    fmt = New FontFamily(Value)
                    m_FontStyle = FontStyle.Regular
                    ' Picks the first style the family supports, in this order: Regular, Italic,
                    ' Bold, Strikeout, Underline, Bold Italic. If none of these is available, the
                    ' style stays Regular.
                    If fmt.IsStyleAvailable(FontStyle.Regular) = False Then
                        If fmt.IsStyleAvailable(FontStyle.Italic) Then
                            m_FontStyle = FontStyle.Italic
                        ElseIf fmt.IsStyleAvailable(FontStyle.Bold) Then
                            m_FontStyle = FontStyle.Bold
                        ElseIf fmt.IsStyleAvailable(FontStyle.Strikeout) Then
                            m_FontStyle = FontStyle.Strikeout
                        ElseIf fmt.IsStyleAvailable(FontStyle.Underline) Then
                            m_FontStyle = FontStyle.Underline
                        ElseIf fmt.IsStyleAvailable(FontStyle.Bold Or FontStyle.Italic) Then
                            m_FontStyle = FontStyle.Bold Or FontStyle.Italic
                        End If
                    End If
                    ' The new font keeps the current size, read through BarcodeFontSize from the
                    ' old font. Setting the name first and the size second therefore gives the
                    ' intended size.
                    Barcode1.Font = New Font(Value, BarcodeFontSize, m_FontStyle)
                End If
            Else
                ' An unknown font only shows a message box, and the control keeps its previous
                ' font.
                MsgBox("Barcode Error: Font " & Value & " unknown.")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attaching the component to an owner switches the control to Custom resolution at that
    ''' owner's cached printer DPI, so the picture is rendered for the printer and not for the
    ''' screen.
    ''' </summary>
    Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            MyBase.OwnerLabelComponent = Value
            ' The custom DPI is set before Resolution becomes Custom, so the control uses the
            ' printer value as soon as it switches modes.
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Barcode1.Resolution = Databar.Resolutions.Custom
        End Set
    End Property

    Sub New()
        MyBase.New()

        'inform super class of values needed.
        Me.setValuesRequired(2)

        On Error GoTo errorOut

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Angle = RotationAngles.angle_0

        ' Both linked values get the same twelve-digit standard value, so a new component has data
        ' to encode before the user links anything.
        Me.LinkedDataValues(LinkedDataValuesReferences.DataSource).mStandardValue = "123456789012"
        Me.LinkedDataValues(LinkedDataValuesReferences.CompositeData).mStandardValue = "123456789012"
        'set default values
        Barcode1.Resolution = Databar.Resolutions.Screen

        ' The caption fonts are built in pixels. bluePrint writes their Size and rebuilds them
        ' with GraphicsUnit.Pixel, so the saved number round-trips in the same unit.
        Barcode1.CaptionFontAbove = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Barcode1.CaptionFontBelow = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Pixel)

        Barcode1.Font = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        Barcode1.SymbologyID = Databar.Symbologies.DatabarStackedOmnidirectional

        Exit Sub
' Any failure during construction is passed to errorOut, and the object is still created with
' whatever settings were applied before the failure.
errorOut:
        errorOut("DDBarCode_Databar:New", False, True, 0, Nothing)
    End Sub

    Private Const mNodeName As String = "Barcode_Databar"
    ''' <summary>
    ''' Shadows the base NodeName, so code running in this class sees this element's name.
    ''' MyBase.NodeName still names the base class's child element, which is passed on in both
    ''' bluePrint properties.
    ''' </summary>
    Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    Overrides WriteOnly Property bluePrint() As XmlNode
        'only one set of node attributes for this subcomponent
        'sub components take care of children

        'INPUT: blueprint == The nodes matching Me's name
        Set(ByVal Value As XmlNode)
            ' An element with attributes but no child nodes fails the check below and is ignored
            ' entirely, so the element must contain at least the base class's child node.
            On Error GoTo errorOut


            If Value.HasChildNodes = True Then

                Dim blueprint As XmlNode = Value
                Dim x As Integer
                Dim fontDef() As String
                Dim fontAboveDef() As String
                ' Element names are compared in upper case, so case differences in saved files are
                ' accepted. Both the current name and the older Barcode_RSS name load into the
                ' same settings.
                If UCase(blueprint.Name) = UCase(Me.NodeName) Or UCase(blueprint.Name) = "BARCODE_RSS" Then 'older files name the node Barcode_RSS
                    ' Painting is suspended while many properties change one after another.
                    ' DoPaint is turned back on after the child nodes and also on the error path.
                    Me.Barcode1.DoPaint = False
                    'field for attributes
                    For x = 0 To blueprint.Attributes.Count - 1
                        ' Attributes are applied in document order. The writer emits
                        ' BarcodeFontName before BarcodeFontSize, so the size is applied to the
                        ' newly chosen family.
                        Select Case UCase(blueprint.Attributes(x).Name)
                            Case UCase("ApplyTilde")
                                Barcode1.ApplyTilde = CType(blueprint.Attributes(x).Value, Boolean)
                            Case UCase("BackColor")
                                ' Colours are stored as signed ARGB integers from Color.ToArgb and
                                ' rebuilt with Color.FromArgb. For example, opaque black is stored
                                ' as -16777216.
                                Barcode1.BackColor = Color.FromArgb(CType(blueprint.Attributes(x).Value, Integer))
                            Case UCase("CaptionAbove")
                                Barcode1.CaptionAbove = blueprint.Attributes(x).Value
                            Case UCase("CaptionBelow")
                                Barcode1.CaptionBelow = blueprint.Attributes(x).Value
                            Case UCase("CaptionBottomAlignment")
                                Barcode1.CaptionBottomAlignment = CType(blueprint.Attributes(x).Value, StringAlignment)
                            Case UCase("CaptionBottomColor")
                                Barcode1.CaptionBottomColor = Color.FromArgb(CType(blueprint.Attributes(x).Value, Integer))
                            Case UCase("CaptionBottomSpace")
                                ' Floating-point attributes are parsed with the same CI_US culture
                                ' that the writer uses. The decimal separator in the file
                                ' therefore does not depend on the machine's culture.
                                Barcode1.CaptionBottomSpace = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("CaptionFontAbove")
                                ' The value is stored as name::size::style, where style is the
                                ' integer form of FontStyle. For example, Arial::9::0 is rebuilt
                                ' as a 9-pixel Regular Arial font.
                                fontAboveDef = Split(blueprint.Attributes(x).Value, "::")
                                Barcode1.CaptionFontAbove = New Font(fontAboveDef(0), Convert.ToSingle(fontAboveDef(1), CI_US), CType(fontAboveDef(2), System.Drawing.FontStyle), GraphicsUnit.Pixel)
                            Case UCase("CaptionFontBelow")
                                fontDef = Split(blueprint.Attributes(x).Value, "::")
                                Barcode1.CaptionFontBelow = New Font(fontDef(0), Convert.ToSingle(fontDef(1), CI_US), CType(fontDef(2), System.Drawing.FontStyle), GraphicsUnit.Pixel)
                            Case UCase("CaptionTopAlignment")
                                Barcode1.CaptionTopAlignment = CType(blueprint.Attributes(x).Value, StringAlignment)
                            Case UCase("CaptionTopColor")
                                Barcode1.CaptionTopColor = Color.FromArgb(CType(blueprint.Attributes(x).Value, Integer))
                            Case UCase("CaptionTopSpace")
                                Barcode1.CaptionTopSpace = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("PDFMode")
                                Barcode1.PDFMode = CType(blueprint.Attributes(x).Value, MicroPDF417.MicroPDF417_CompactionModes)
                            Case UCase("ForeColor")
                                Barcode1.ForeColor = Color.FromArgb(CType(blueprint.Attributes(x).Value, Integer))
                            Case UCase("Resolution")
                                Barcode1.Resolution = CType(blueprint.Attributes(x).Value, Databar.Resolutions)
                            Case UCase("LeftMarginCM")
                                Barcode1.LeftMarginCM = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("TopMarginCM")
                                Barcode1.TopMarginCM = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("XDimensionCM")
                                Barcode1.XDimensionCM = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("XDimensionMILS")
                                Barcode1.XDimensionMILS = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("PDFColumns")
                                Barcode1.PDFColumns = CType(blueprint.Attributes(x).Value, Integer)
                            Case UCase("PDFErrorCorrectionLevel")
                                Barcode1.PDFErrorCorrectionLevel = CType(blueprint.Attributes(x).Value, PDF417.ErrorCorrectionLevels)
                            Case UCase("PDFRows")
                                Barcode1.PDFRows = CType(blueprint.Attributes(x).Value, Integer)
                            Case UCase("TruncatePDF417")
                                Barcode1.TruncatePDF417 = CType(blueprint.Attributes(x).Value, Boolean)
                            Case UCase("XtoYRatio")
                                Barcode1.XtoYRatio = CType(blueprint.Attributes(x).Value, Integer)
                            Case UCase("BarHeightCM")
                                Barcode1.BarHeightCM = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("Code128Set")
                                Barcode1.Code128Set = CType(blueprint.Attributes(x).Value, Databar.Code128CharacterSets)
                            ' CompositeData is written by no current save, and the composite data
                            ' comes from the linked value, so any stored attribute is skipped.
                            Case UCase("CompositeData")
                                'do nothing, data is read from the main node or from the user explicitly
                            Case UCase("IncludeAIinHRText")
                                Barcode1.IncludeAIinHRText = CType(blueprint.Attributes(x).Value, Boolean)
                            Case UCase("IncludeLinkageFlaginHRText")
                                Barcode1.IncludeLinkageFlaginHRText = CType(blueprint.Attributes(x).Value, Boolean)
                            Case UCase("IsComposite")
                                Barcode1.IsComposite = CType(blueprint.Attributes(x).Value, Boolean)
                            Case UCase("ShowText")
                                Barcode1.ShowText = CType(blueprint.Attributes(x).Value, Boolean)
                            Case UCase("ShowTextLocation")
                                Barcode1.ShowTextLocation = CType(blueprint.Attributes(x).Value, Databar.HRTextPositions)
                            Case UCase("SuppSeparationCM")
                                Barcode1.SuppSeparationCM = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("SymbologyID")
                                Barcode1.SymbologyID = CType(blueprint.Attributes(x).Value, Databar.Symbologies)
                            Case UCase("TextFontColor")
                                Barcode1.TextFontColor = Color.FromArgb(CType(blueprint.Attributes(x).Value, Integer))
                            Case UCase("TextMarginCM")
                                Barcode1.TextMarginCM = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("UPCESystem")
                                Barcode1.UPCESystem = blueprint.Attributes(x).Value
                            Case UCase("ExpandedStackedSegments")
                                Barcode1.ExpandedStackedSegments = CType(blueprint.Attributes(x).Value, Integer)
                            Case UCase("DataBarSuggestedHeight")
                                'new added to disable automatic databar height
                                Barcode1.DataBarSuggestedHeight = CType(blueprint.Attributes(x).Value, Boolean)
                            Case UCase("BarcodeFontName")
                                ' These three go through the component's own properties, so the
                                ' installed-font check, the 1 to 100 size range and the conversion
                                ' from points to centimetres all apply on load too.
                                Me.BarcodeFontName = blueprint.Attributes(x).Value
                            Case UCase("BarcodeFontSize")
                                Me.BarcodeFontSize = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("BarcodeTextMargins")
                                Me.BarcodeTextMargins = Convert.ToSingle(blueprint.Attributes(x).Value, CI_US)
                            Case UCase("BarcodeCharacterGrouping")
                                Me.Barcode1.CharacterGrouping = CInt(blueprint.Attributes(x).Value)
                            Case Else
                                ' An unknown attribute shows a message box but does not stop the
                                ' loop, so the remaining attributes still load.
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & blueprint.Attributes(x).Name)
                        End Select
                    Next x
                    For x = 0 To blueprint.ChildNodes.Count - 1
                        ' Only a child named like the base class's element is passed to
                        ' MyBase.bluePrint. Any other child is reported and skipped.
                        If blueprint.ChildNodes.Item(x).Name = MyBase.NodeName Then
                            MyBase.bluePrint = blueprint.ChildNodes(x)
                        Else
                            MsgBox(NodeName & " was unable to parse " & blueprint.ChildNodes(x).OuterXml & " FOR " & blueprint.ChildNodes(x).Name & " NODE")
                        End If
                    Next x
                    Me.Barcode1.DoPaint = True
                Else
                    MsgBox(NodeName & " was unable to parse " & blueprint.InnerXml & " FOR " & blueprint.Name & " NODE")
                End If
                blueprint = Nothing
            End If
            Exit Property
errorOut:
            ' The error path must turn painting back on, or a failed load would leave the control
            ' unable to draw.
            Me.Barcode1.DoPaint = True
            errorOut("DDBarCode_Databar:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Builds one element with all the control's settings as attributes, appends it to parentNode,
    ''' and then lets the base class add its own child node inside it. If any step fails, errorOut
    ''' is called and the property returns Nothing.
    ''' </summary>
    Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        'creates the appropriate xml in the parents outer XML
        'INPUT:parentNode-add node to parentNode.outerXML
        '       includingSubComponents - are those nodes returned in the output
        'OUTPUT: The nodes matching Me's name

        '            container node =mNodeName
        Get
            On Error GoTo errorOut
            Dim thisNode As XmlNode
            Dim newAttribute As XmlAttribute
            Dim newSubComponentNode As XmlNode
            ' Attributes are created from the parent's owner document, so the new element can be
            ' appended to parentNode.
            Dim d As XmlDocument = parentNode.OwnerDocument
            'container node
            thisNode = d.CreateNode(XmlNodeType.Element, mNodeName, "")
            'append all attributes

            newAttribute = d.CreateAttribute("ApplyTilde")
            ' CType writes Booleans as True or False and numbers or enum values as their numeric
            ' text. The setter reads these back with CType into the same types.
            newAttribute.Value = CType(Barcode1.ApplyTilde, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("BackColor")
            newAttribute.Value = CType(Barcode1.BackColor.ToArgb, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionAbove")
            newAttribute.Value = Barcode1.CaptionAbove
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionBelow")
            newAttribute.Value = Barcode1.CaptionBelow
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionBottomAlignment")
            ' Alignments are written through an explicit Integer conversion, so the attribute
            ' holds the numeric StringAlignment value that the setter casts back.
            newAttribute.Value = CType(CType(Barcode1.CaptionBottomAlignment, Integer), String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionBottomColor")
            newAttribute.Value = CType(Barcode1.CaptionBottomColor.ToArgb, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionBottomSpace")
            newAttribute.Value = Barcode1.CaptionBottomSpace.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionFontAbove")
            ' The size uses CI_US formatting inside the name::size::style string, matching the
            ' Convert.ToSingle call used when loading.
            newAttribute.Value = Barcode1.CaptionFontAbove.Name & "::" & Barcode1.CaptionFontAbove.Size.ToString(CI_US) & "::" & CType(Barcode1.CaptionFontAbove.Style, Integer)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionFontBelow")
            newAttribute.Value = Barcode1.CaptionFontBelow.Name & "::" & Barcode1.CaptionFontBelow.Size.ToString(CI_US) & "::" & CType(Barcode1.CaptionFontBelow.Style, Integer)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionTopAlignment")
            newAttribute.Value = CType(CType(Barcode1.CaptionTopAlignment, Integer), String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionTopColor")
            newAttribute.Value = CType(Barcode1.CaptionTopColor.ToArgb, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("CaptionTopSpace")
            newAttribute.Value = Barcode1.CaptionTopSpace.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("PDFMode")
            newAttribute.Value = CType(Barcode1.PDFMode, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("ForeColor")
            newAttribute.Value = CType(Barcode1.ForeColor.ToArgb, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("Resolution")
            newAttribute.Value = CType(CType(Barcode1.Resolution, Integer), String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("LeftMarginCM")
            newAttribute.Value = Barcode1.LeftMarginCM.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("TopMarginCM")
            newAttribute.Value = Barcode1.TopMarginCM.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("XDimensionCM")
            newAttribute.Value = Barcode1.XDimensionCM.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("XDimensionMILS")
            newAttribute.Value = Barcode1.XDimensionMILS.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("PDFColumns")
            newAttribute.Value = CType(Barcode1.PDFColumns, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("PDFErrorCorrectionLevel")
            newAttribute.Value = CType(Barcode1.PDFErrorCorrectionLevel, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("PDFRows")
            newAttribute.Value = CType(Barcode1.PDFRows, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("TruncatePDF417")
            newAttribute.Value = CType(Barcode1.TruncatePDF417, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("XtoYRatio")
            newAttribute.Value = CType(Barcode1.XtoYRatio, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("BarHeightCM")
            newAttribute.Value = Barcode1.BarHeightCM.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("Code128Set")
            newAttribute.Value = CType(Barcode1.Code128Set, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("IncludeAIinHRText")
            newAttribute.Value = CType(Barcode1.IncludeAIinHRText, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("IncludeLinkageFlaginHRText")
            newAttribute.Value = CType(Barcode1.IncludeLinkageFlaginHRText, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("IsComposite")
            newAttribute.Value = CType(Barcode1.IsComposite, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("ShowText")
            newAttribute.Value = CType(Barcode1.ShowText, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("ShowTextLocation")
            newAttribute.Value = CType(Barcode1.ShowTextLocation, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("SuppSeparationCM")
            newAttribute.Value = Barcode1.SuppSeparationCM.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("SymbologyID")
            newAttribute.Value = CType(Barcode1.SymbologyID, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("TextFontColor")
            newAttribute.Value = CType(Barcode1.TextFontColor.ToArgb, String)
            thisNode.Attributes.Append(newAttribute)


            newAttribute = d.CreateAttribute("TextMarginCM")
            newAttribute.Value = Barcode1.TextMarginCM.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("UPCESystem")
            newAttribute.Value = Barcode1.UPCESystem
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("ExpandedStackedSegments")
            newAttribute.Value = CType(Barcode1.ExpandedStackedSegments, String)
            thisNode.Attributes.Append(newAttribute)

            'to disable automatic databar height
            newAttribute = d.CreateAttribute("DataBarSuggestedHeight")
            newAttribute.Value = CType(Barcode1.DataBarSuggestedHeight, String)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("BarcodeFontName")
            ' Saves the component-level font properties alongside the control's own attributes, so
            ' loading them restores the barcode font's family and size.
            newAttribute.Value = BarcodeFontName
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("BarcodeFontSize")
            newAttribute.Value = BarcodeFontSize.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("BarcodeTextMargins")
            ' The margin is written in the component's units, and the setter converts it to
            ' centimetres again on load. TextMarginCM above is also written, and whichever
            ' attribute is read last wins.
            newAttribute.Value = BarcodeTextMargins.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            newAttribute = d.CreateAttribute("BarcodeCharacterGrouping")
            newAttribute.Value = Barcode1.CharacterGrouping.ToString(CI_US)
            thisNode.Attributes.Append(newAttribute)

            d = Nothing

            'insert this subcomponents child nodes
            parentNode.AppendChild(thisNode)

            'add child nodes
            newSubComponentNode = MyBase.bluePrint(thisNode)
            ' The element has already been appended to parentNode, so callers receive a node that
            ' is already part of the document.
            Return thisNode
errorOut:
            errorOut("DDBarCode_Databar:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Draws the barcode directly onto g at the given offsets, temporarily in pixel units because
    ''' PaintOnGraphics works in pixels. The original PageUnit is restored on both the success and
    ''' the error path.
    ''' </summary>
    Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Dim origUnit As Drawing.GraphicsUnit = g.PageUnit
        Try
            ' Exit Try is reached before PageUnit is changed, so a "NULL" value draws nothing and
            ' leaves g as it was.
            If Me.Value = "NULL" Then Exit Try 'not painting component when the user analyzes the script for dData
            Select Case g.PageUnit
                Case Drawing.GraphicsUnit.Pixel
                    'no conversion
                Case Drawing.GraphicsUnit.Point
                    g.PageUnit = GraphicsUnit.Pixel
                    ' Points are converted to inches and multiplied by the device DPI. For
                    ' example, an offset the converter turns into 0.5 inch lands at pixel 150 on a
                    ' 300 dpi printer graphics.
                    xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
                Case Drawing.GraphicsUnit.Display
                    g.PageUnit = GraphicsUnit.Pixel
                    ' Display units are first turned into points and then handled like the Point
                    ' case, so both unit types end up at the same pixel position for the same
                    ' physical offset.
                    xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
                Case Else
                    ' Unsupported page units show a message and return before PageUnit is changed,
                    ' so g needs no restoring.
                    MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                    Exit Sub
            End Select
            'don't need size...already setup 
            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
            g.PageUnit = origUnit
        Catch ex As Exception
            ' Errors from the control are drawn as text at the offsets, which may already be in
            ' pixels, instead of being raised to the caller.
            drawErrorText(g, ex.Message, xOffset, yOffset)
            g.PageUnit = origUnit
        End Try
    End Sub

    ''' <summary>
    ''' Records the control's EMF into a new metafile and stores it in mMetaFile. It returns the
    ''' metafile, or Nothing if any step fails. oneLine always holds the text of the step in
    ''' progress, so the error message can name the step that failed.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Metafile
        Dim oneLine As String
        Dim designerError As Boolean
        Dim toReturn As Metafile = Nothing
        oneLine = ""
        Dim hdc As IntPtr
        Dim metaFile1 As Metafile = Nothing
        Dim newGraphics As Graphics = Nothing
        Dim metaGraphics As Graphics = Nothing
        Try
            oneLine = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The previous metafile is disposed and cleared first, so a failed rebuild leaves
            ' mMetaFile as Nothing and not as a disposed object.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()
            mMetaFile = Nothing
            Try
                oneLine = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Reading IndependentEMF here is a probe. If it throws, designerError is set,
                ' doNotDrawMe is turned on, and the metafile is still created but left empty.
                If Barcode1.IndependentEMF.Width > 0 Then

                End If
            Catch ex As Exception
                designerError = True
                'updating  component is not necessary in designer
                Me.doNotDrawMe = True
            End Try
            oneLine = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            newGraphics = Me.CreateGraphics

            oneLine = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            ' The control's device context is the reference device for the metafile. It must be
            ' released with ReleaseHdc before newGraphics is disposed.
            hdc = newGraphics.GetHdc()

            'MUST DISPOSE metaFile1 and metaGraphics after they are used
            oneLine = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            metaFile1 = New Metafile(hdc, EmfType.EmfPlusOnly)

            oneLine = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            metaGraphics = Graphics.FromImage(metaFile1)

            oneLine = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Point units match componentWidth and componentHeight, which validateSettings
            ' computes in points, so the EMF fills the component exactly.
            metaGraphics.PageUnit = GraphicsUnit.Point

            oneLine = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' With a "NULL" value or a designer error, the drawing is skipped, which gives an
            ' empty metafile of the component's size instead of an error.
            If Me.Value <> "NULL" And designerError = False Then
                oneLine = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If

            oneLine = "metaGraphics.Dispose()"
            ' metaGraphics is disposed before the metafile is stored, so the recording is complete
            ' when mMetaFile is set.
            metaGraphics.Dispose()

            oneLine = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            hdc = IntPtr.Zero

            oneLine = "newGraphics.Dispose()"
            newGraphics.Dispose()

            oneLine = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            oneLine = "Return metaFile1"
            ' Marking the cache valid here lets validateSettings skip the rebuild until a setting
            ' or a linked value changes again.
            metaFileValid = True
            toReturn = metaFile1
        Catch
            MsgBox("An error occured executing the following line of code" & vbCr & oneLine & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarCode_Databar:updateMetafile  - ERROR")
            Err.Clear()
            ' Hands every partly created object and the device context to releaseFailedRecording,
            ' which runs only on failure. toReturn stays Nothing in that case.
            releaseFailedRecording(metaGraphics, newGraphics, hdc, metaFile1)
        End Try
        Return toReturn
    End Function

    ''' <summary>
    ''' Runs in two phases. The first copies the linked values into the control and decides whether
    ''' the component is shown or hidden. The second, which needs a canvas, brings rotation, DPI and
    ''' size up to date and rebuilds the metafile only when something changed.
    ''' </summary>
    Overrides Sub validateSettings()
        Dim newAngle As Databar.RotationAngles
        Dim newBarcodeWidth, newBarcodeHeight As Single

        Try
            ' Because this is a single-line If, the statement after the colon also depends on the
            ' condition, so metaFileValid is cleared only when the data actually changed.
            If Barcode1.DataToEncode <> Me.Value Then Barcode1.DataToEncode = Me.Value : metaFileValid = False
            If Barcode1.CompositeData <> Me.Value(LinkedDataValuesReferences.CompositeData) Then
                'CompositeData now includes{nl} and [lt}, must convert before validating symbology.IsvalidForOption
                Barcode1.CompositeData = Me.Value(LinkedDataValuesReferences.CompositeData)
                metaFileValid = False
            End If

            If Barcode1.IndependentEMF.Width > 0 Then

            End If

            ' A "NULL" in either linked value hides the component, and both must be real data for
            ' it to draw.
            If Me.Value <> "NULL" And Me.Value(LinkedDataValuesReferences.CompositeData) <> "NULL" Then
                'NormalComponent
                stopPaint = False
                ' doNotDrawMe being set means the component was hidden before. The barcode is
                ' regenerated and the metafile rebuilt, then marked invalid again so that the
                ' second phase redoes it at the new size.
                If doNotDrawMe = True Then
                    doNotDrawMe = False

                    'also causes regeneration
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me.Value
                    Barcode1.CompositeData = Me.Value(LinkedDataValuesReferences.CompositeData)

                    Me.metaFileValid = False
                    updateMetaFile()
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                    'just validating
                End If

            Else
                'null value
                stopPaint = True
                If doNotDrawMe = True Then
                    ' On a repeated "NULL" pass the cache is marked valid so that nothing tries to
                    ' rebuild or report it again. The first such pass only sets doNotDrawMe.
                    metaFileValid = True 'don't generate an error second time around
                    Exit Sub
                End If
                doNotDrawMe = True
                Exit Sub
            End If
        Catch ex As Exception
            ' When copying data or regenerating throws, the component switches to hidden and
            ' rebuilds its metafile once. Later failures while already hidden do nothing.
            If doNotDrawMe = False Then
                doNotDrawMe = True
                metaFileValid = False
                updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        Try
            ' Without a canvas there is nothing to size against, so only the first phase runs.
            If getCanvas Is Nothing Then Exit Sub

            'NormalComponent
            stopPaint = True
            ' Rebuilds when there is no cached metafile, when it was invalidated, or when the
            ' control's data differs from the linked values.
            If mMetaFile Is Nothing Or metaFileValid = False Or Barcode1.DataToEncode <> Me.Value Or Barcode1.CompositeData <> Me.Value(LinkedDataValuesReferences.CompositeData) Then


                If Barcode1.DataToEncode <> Me.Value Then Barcode1.DataToEncode = Me.Value
                If Barcode1.CompositeData <> Me.Value(LinkedDataValuesReferences.CompositeData) Then
                    'CompositeData now includes{nl} and [lt}, must convert before validating symbology.IsvalidForOption
                    Barcode1.CompositeData = Me.Value(LinkedDataValuesReferences.CompositeData)
                End If

                ' Maps the component's rotation enum onto the control's own rotation enum, since
                ' the two types are separate.
                Select Case Me.Angle
                    Case Is = RotationAngles.angle_0
                        newAngle = MidaDex.Windows.Forms.Databar_Barcode.Databar.RotationAngles.Zero_Degrees
                    Case Is = RotationAngles.angle_90
                        newAngle = MidaDex.Windows.Forms.Databar_Barcode.Databar.RotationAngles.Ninety_Degrees
                    Case Is = RotationAngles.angle_180
                        newAngle = MidaDex.Windows.Forms.Databar_Barcode.Databar.RotationAngles.One_Hundred_Eighty_Degrees
                    Case Is = RotationAngles.angle_270
                        newAngle = MidaDex.Windows.Forms.Databar_Barcode.Databar.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                ' RotationAngle is assigned only when it differs, because assigning it regenerates
                ' the barcode.
                If newAngle <> Barcode1.RotationAngle Then
                    'cause regeneration
                    Barcode1.RotationAngle = newAngle
                End If

                ' Keeps the control at Custom resolution with the owner's cached printer DPI, so
                ' the picture's pixel size can be turned into physical size below.
                If Barcode1.ResolutionCustomDPI <> OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or Barcode1.Resolution <> Databar.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    'changed to custom
                    Barcode1.Resolution = Databar.Resolutions.Custom
                End If

                Dim screenGraphics As Graphics
                screenGraphics = Me.CreateGraphics
                ' Pixels divided by DPI give inches, which are then converted to points. For
                ' example, a 600-pixel-wide picture at 300 DPI is 2 inches, which is then
                ' converted to points.
                newBarcodeWidth = RulerConverter.UnitsToPoints(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                newBarcodeHeight = RulerConverter.UnitsToPoints(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                screenGraphics.Dispose()

                ' componentSize is replaced only when a dimension actually changed, so an
                ' unchanged barcode does not trigger a resize.
                If componentWidth <> newBarcodeWidth Or componentHeight <> newBarcodeHeight Then
                    componentSize = New exactSize(newBarcodeWidth, newBarcodeHeight)
                End If

                'async call must happen at the very end of any method that generates a new image of the component 
                updateMetaFile()
            End If
            ' Painting resumes only after the size and metafile are up to date, and the error path
            ' below also turns it back on.
            stopPaint = False
        Catch ex As Exception
            stopPaint = False
            errorOut("DDBarCode_Databar:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        ' Double-clicking the barcode itself opens the same property dialog as the component.
        showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorOut
        ' The component can be dragged but not stretched, because validateSettings always sets its
        ' size from the barcode picture.
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False
        ' Clearing the flag on load makes the first validation build the metafile.
        Me.metaFileValid = False
        Exit Sub
errorOut:
        errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

    Overrides Sub showPropertyWindow()
        On Error GoTo errorOut
        ' Disposes any earlier dialog before creating a new one, so only one dialog object is
        ' kept.
        If Not propertyWindow_DDSubComponent Is Nothing Then propertyWindow_DDSubComponent.Dispose()
        propertyWindow_DDSubComponent = New frmDDBarCode_Databar(Me)
        ' ShowDialog is modal, so the canvas refresh below runs only after the user closes the
        ' dialog.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        ' Invalidates the canvas and revalidates it, so that changes made in the dialog are
        ' regenerated and repainted.
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.Refresh()

        Exit Sub
errorOut:
        errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
