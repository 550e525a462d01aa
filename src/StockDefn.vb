' Holds one label-stock layout (label size, rows and columns per page, gaps, margins and a paper
' size) and reads and writes it as a StockDefn XML element under a Label_Stock_Definition root.
' Values come in three ways: through setDimensions, which checks that the labels fit and converts
' them to points; through the blueprint setter from XML; or from the picker and editor dialogs.
' They go out through the bluePrint getter into .ids files. When a PrintOptions is given to the
' constructor, label width and height live on its design canvas and the paper size is read lazily
' from its printer, so this object shares that state. loadFromFile and save record mFileName,
' which also supplies a fallback label name and a legacy paper name.
Imports System.Math

Public Class StockDefn
    Implements Iblueprint

    ''' <summary>
    ''' Extension without the dot, shared by the predefined file, the save dialog filter and the
    ''' names that save builds.
    ''' </summary>
    Private Const midaDexStockFileExtention As String = "ids"

    ''' <summary>
    ''' The predefined definitions file is expected next to the executable under this fixed name.
    ''' save refuses to write to that path.
    ''' </summary>
    Private Shared PredefinedStockDefinitionsfileName As String = "PredefinedLabelDefinitions" & "." & midaDexStockFileExtention

    ''' <summary>
    ''' Full path of the predefined definitions file, built from the executable's folder plus the
    ''' fixed file name.
    ''' </summary>
    Public Shared ReadOnly Property PredefinedStockDefinitionsPath() As String
        Get
            Dim i As Integer
            Dim path = ""
            ' Scans back to the last directory separator of the executable path and keeps it. If there is
            ' none, only the bare file name is returned.
            For i = Len(Application.ExecutablePath) To 1 Step -1
                If Mid(Application.ExecutablePath, i, 1) = IO.Path.DirectorySeparatorChar Then
                    path = Microsoft.VisualBasic.Left(Application.ExecutablePath, i)
                    Exit For
                End If
            Next i
            Return path & PredefinedStockDefinitionsfileName
        End Get
    End Property

    ''' <summary>
    ''' Per-user folder for custom stock templates under the user's documents folder. save creates
    ''' it on demand.
    ''' </summary>
    Public Shared ReadOnly Property CustomStockDefinitionsFolderName() As String
        Get
            Dim sCompanyName As String = "MidaDex"

            ' The trailing separator lets callers append a file name straight after the folder.
            Return IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments), sCompanyName & " Labels", "Stock Templates") & IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Public Shared ReadOnly Property fileExtension() As String
        Get
            Return midaDexStockFileExtention
        End Get
    End Property

    ''' <summary>
    ''' Label name as stored. An empty value makes LabelName fall back to the file name.
    ''' </summary>
    Private mLabelName As String = ""
    Private mLabelId As Integer = 0
    ''' <summary>
    ''' Label width and height fields are used only when no PrintOptions is attached. Otherwise the
    ''' canvas holds these sizes.
    ''' </summary>
    Private mLabelHeight As Single = 0
    Private mLabelWidth As Single = 0
    ''' <summary>
    ''' Rows and columns start at 1, so an untouched instance describes a single label per page.
    ''' </summary>
    Private mRowsPerPage As Integer = 1
    Private mColsPerPage As Integer = 1
    Private mHorizontalSpacing As Single = 0
    Private mVerticalSpacing As Single = 0
    Private mMarginLeft As Single = 0
    Private mMarginRight As Single = 0
    Private mMarginTop As Single = 0
    Private mMarginBottom As Single = 0
    Private bCustomPaperType As Boolean
    ''' <summary>
    ''' Product name defaults to Custom until XML or a caller sets another one.
    ''' </summary>
    Private mProductName As String = "Custom"
    Private mDescription As String = ""

    Public Property ProductName() As String
        Get
            Return mProductName
        End Get
        Set(ByVal Value As String)
            mProductName = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored name, or the last path segment of the loaded or saved file (extension
    ''' included) when no name was set. Returns an empty string when neither exists.
    ''' </summary>
    Public Property LabelName() As String
        Get
            If mLabelName <> "" Then
                Return mLabelName
            End If
            Return shortFileName
        End Get
        Set(ByVal Value As String)
            mLabelName = Value
        End Set
    End Property

    Public Property LabelID() As Integer
        Get
            Return mLabelId
        End Get
        Set(ByVal Value As Integer)
            mLabelId = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public ReadOnly Property CustomPaperType() As Boolean
        Get
            Return bCustomPaperType
        End Get
    End Property

    ''' <summary>
    ''' Rows, columns and both spacings have no setters. They change only through setDimensions or
    ''' the blueprint setter.
    ''' </summary>
    Public ReadOnly Property RowsPerPage() As Integer
        Get
            Return mRowsPerPage
        End Get
    End Property
    Public ReadOnly Property ColsPerPage() As Integer
        Get
            Return mColsPerPage
        End Get
    End Property
    Public ReadOnly Property horizontalSpacing() As Single
        Get
            Return mHorizontalSpacing
        End Get
    End Property
    Public ReadOnly Property verticalSpacing() As Single
        Get
            Return mVerticalSpacing
        End Get
    End Property

    ''' <summary>
    ''' Margins are held in whatever numbers they were given. setDimensions stores them in points,
    ''' and the file saves and reloads the same numbers unchanged.
    ''' </summary>
    Public Property MarginLeft() As Single
        Get
            Return mMarginLeft
        End Get
        Set(ByVal value As Single)
            mMarginLeft = value
        End Set
    End Property

    Public Property MarginRight() As Single
        Get
            Return mMarginRight
        End Get
        Set(ByVal value As Single)
            mMarginRight = value
        End Set
    End Property

    Public Property MarginTop() As Single
        Get
            Return mMarginTop
        End Get
        Set(ByVal value As Single)
            mMarginTop = value
        End Set
    End Property
    Public Property MarginBottom() As Single
        Get
            Return mMarginBottom
        End Get
        Set(ByVal value As Single)
            mMarginBottom = value
        End Set
    End Property
    ''' <summary>
    ''' With a PrintOptions attached, reading and writing go straight to the canvas, so
    ''' setDimensions and the blueprint setter resize the live design.
    ''' </summary>
    Public Property LabelHeight() As Single
        Get
            ' With print options attached, the label size lives on the design canvas and the
            ' mLabelHeight field is not used.
            If mPrintOptions Is Nothing Then
                Return mLabelHeight
            Else
                Return mPrintOptions.LabelComponent1.DDCanvas1.componentHeight
            End If
        End Get
        Set(ByVal value As Single)
            If mPrintOptions Is Nothing Then
                mLabelHeight = value
            Else
                mPrintOptions.LabelComponent1.DDCanvas1.componentHeight = value
            End If
        End Set
    End Property
    Public Property LabelWidth() As Single
        Get
            If mPrintOptions Is Nothing Then
                Return mLabelWidth
            Else
                Return mPrintOptions.LabelComponent1.DDCanvas1.componentWidth
            End If
        End Get
        Set(ByVal value As Single)
            If mPrintOptions Is Nothing Then
                mLabelWidth = value
            Else
                mPrintOptions.LabelComponent1.DDCanvas1.componentWidth = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads mPaperSize directly, not the lazy PaperSize property, so it returns 0 until that
    ''' property or setPaperSize has filled the field. PaperSize widths are in hundredths of an
    ''' inch, hence the division by 100 before converting to points.
    ''' </summary>
    Public ReadOnly Property PaperWidth() As Single
        Get
            If mPaperSize Is Nothing Then Return 0
            Return RulerConverter.UnitsToPoints(mPaperSize.Width / 100, supportedUnits.inch)
        End Get
    End Property
    Public ReadOnly Property PaperHeight() As Single
        Get
            If mPaperSize Is Nothing Then Return 0
            Return RulerConverter.UnitsToPoints(mPaperSize.Height / 100, supportedUnits.inch)
        End Get
    End Property
    ''' <summary>
    ''' Same rule as PaperWidth: an empty string until a paper size has been filled in.
    ''' </summary>
    Public ReadOnly Property PaperName() As String
        Get
            If mPaperSize Is Nothing Then Return ""
            Return mPaperSize.PaperName
        End Get
    End Property


    ''' <summary>
    ''' Cached paper size. Once set, it is kept until setPaperSize replaces it.
    ''' </summary>
    Private mPaperSize As Drawing.Printing.PaperSize
    ''' <summary>
    ''' Fills mPaperSize lazily on first read. Without PrintOptions it stays Nothing. With
    ''' PrintOptions, the first no-printer size is used when the cached printer name is one of the
    ''' two no-printer strings; otherwise the printer's default size is used. Later printer changes
    ''' are not picked up once a value is cached.
    ''' </summary>
    Public ReadOnly Property PaperSize() As Drawing.Printing.PaperSize
        Get
            If mPaperSize Is Nothing Then

                If mPrintOptions Is Nothing Then
                    mPaperSize = Nothing
                Else
                    If mPrintOptions.cachedPrintSettings_PrinterName = "<no default printer>" Or _
                         mPrintOptions.cachedPrintSettings_PrinterName = "Default printer is not set." Then
                        mPaperSize = PrintOptions.NoPrinterPaperSizes(0)
                    Else
                        mPaperSize = mPrintOptions.GetDefaultPaperSizes
                    End If
                End If

            End If
            Return mPaperSize
        End Get
    End Property
    ''' <summary>
    ''' Takes width and height in points and builds a PaperSize in hundredths of an inch, rounded to
    ''' whole numbers. A width that converts to 8.5 inches becomes 850. Any error is reported
    ''' through errorOut and leaves the previous size cleared.
    ''' </summary>
    Public Sub setPaperSize(ByVal width As Single, ByVal height As Single, ByVal PaperName As String)
        On Error GoTo errorTrap:

        If mPaperSize IsNot Nothing Then mPaperSize = Nothing

        mPaperSize = New Drawing.Printing.PaperSize(PaperName, Math.Round(RulerConverter.PointsToUnits(width * 100, supportedUnits.inch)), Math.Round(RulerConverter.PointsToUnits(height * 100, supportedUnits.inch)))


        Exit Sub
errorTrap:
        Debugger.errorOut("StockDefn:setPaperSize", False, True)
    End Sub

#Region "Save And Load File"
    ''' <summary>
    ''' Set the dimensions of your labels ensuring that they can fit on the page
    ''' with the appropriate margins, and spacings.  If ignoreRightandBottomOnly is set to true then
    ''' the right and bottom margins are ignored as it is assumed that the label technicians set those values
    ''' properly.
    ''' </summary>
    ''' <returns>Returns True or False depending upon if things will physically fit</returns>
    Public Function setDimensions(ByVal numCols As Integer, ByVal numRows As Integer, ByVal lw As Single, ByVal lh As Single, ByVal lm As Single, ByVal tm As Single, ByVal rm As Single, ByVal bm As Single, ByVal vGap As Single, ByVal hGap As Single, ByVal pw As Single, ByVal ph As Single, ByVal PaperName As String, ByVal units As supportedUnits, ByVal ignoreRightandBottomOnly As Boolean) As Boolean
        On Error GoTo errorTrap:
        Dim requiredSpace As Single
        Dim sThing As String = "Label"

        ' The largest label width that fits is assigned to and read back from this box, set to
        ' three decimal places, and the read-back value is what gets compared.
        Dim nb As New NumberBox
        nb.numberOfDecimalPlaces = 3

        ' With the flag set, the right margin is passed as 0, so only the left margin and the gaps
        ' reduce the space available to the labels.
        If ignoreRightandBottomOnly Then
            nb.Text = calcLabelDimension(numCols, hGap, lm, 0, pw)
        Else
            nb.Text = calcLabelDimension(numCols, hGap, lm, rm, pw)
        End If
        requiredSpace = nb.Text

        ' Example: pw 8.5, lm and rm 0.5, hGap 0.125, three columns gives (8.5 - 1 - 0.25) / 3 =
        ' 2.417. A requested lw of 2.5 fails here and a 2.4 passes.
        If requiredSpace >= lw Then
            'here's where we compare the vertical options
            If ignoreRightandBottomOnly Then
                nb.Text = calcLabelDimension(numRows, vGap, tm, 0, ph)
            Else
                nb.Text = calcLabelDimension(numRows, vGap, tm, bm, ph)
            End If
            requiredSpace = nb.Text
            If requiredSpace >= lh Then
                ' LabelWidth and LabelHeight go through their properties, so with PrintOptions
                ' attached the values land on the canvas, not in the fields.
                LabelWidth = RulerConverter.UnitsToPoints(lw, units)
                mColsPerPage = numCols
                mHorizontalSpacing = RulerConverter.UnitsToPoints(hGap, units)
                mMarginLeft = RulerConverter.UnitsToPoints(lm, units)
                mMarginRight = RulerConverter.UnitsToPoints(rm, units)
                LabelHeight = RulerConverter.UnitsToPoints(lh, units)
                mRowsPerPage = numRows
                mVerticalSpacing = RulerConverter.UnitsToPoints(vGap, units)
                mMarginTop = RulerConverter.UnitsToPoints(tm, units)
                mMarginBottom = RulerConverter.UnitsToPoints(bm, units)
                ' The paper size is rebuilt from the given paper dimensions, so the stored paper
                ' always matches the layout that just passed the check.
                setPaperSize(RulerConverter.UnitsToPoints(pw, units), RulerConverter.UnitsToPoints(ph, units), PaperName)

                Return True
            Else 'vertical problem 
                ' The minimum shown always includes the bottom margin, even when the flag excluded
                ' it from the check.
                requiredSpace = tm + bm + vGap * (numRows - 1) + lh * numRows
                MsgBox(sThing & "s and spacing can not fit vertically on the page" & vbCr & _
                       "PaperHeight = " & ph & " " & RulerConverter.UnitsName(units) & vbCr & _
                       "Minimum Required = " & requiredSpace & " " & RulerConverter.UnitsName(units), MsgBoxStyle.Critical)
                Return (False)
            End If
        Else 'horizontal problem 
            ' Continuing the example, lw 2.5 needs 0.5 + 0.5 + 0.125 * 2 + 2.5 * 3 = 8.75, which
            ' is reported against the 8.5 width.
            requiredSpace = lm + rm + hGap * (numCols - 1) + lw * numCols
            MsgBox(sThing & "s and spacing can not fit horizontally on the page" & vbCr & _
                   "PaperWidth = " & pw & " " & RulerConverter.UnitsName(units) & vbCr & _
                   "Minimum Required = " & requiredSpace & " " & RulerConverter.UnitsName(units), MsgBoxStyle.Critical)
            Return (False)
        End If

        Exit Function
errorTrap:
        Debugger.errorOut("StockDefn:setDimensions", False, True)

    End Function
    ''' <summary>
    ''' Space left after both margins and the n-1 gaps, shared equally among n labels. With zero
    ''' labels this is a floating-point division by zero, which yields infinity or NaN rather than
    ''' raising an error.
    ''' </summary>
    Public Function calcLabelDimension(ByVal numofLabelsInDirection As Integer, ByVal bufferSpace As Single, ByVal margin1 As Single, ByVal margin2 As Single, ByVal space As Single) As Single
        On Error GoTo errorTrap

        Return ((space - margin1 - margin2) - bufferSpace * (numofLabelsInDirection - 1)) / numofLabelsInDirection
        Exit Function
errorTrap:
        Debugger.errorOut("StockDefn:calcLabelDimension", False, True)
    End Function

    ''' <summary>
    ''' Optional link to the print options and their design canvas. It is set only by the
    ''' constructor and changes where label size and paper size come from.
    ''' </summary>
    Dim mPrintOptions As PrintOptions


    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property


    ''' <summary>
    ''' Element name written by bluePrint and required by both the blueprint setter and
    ''' loadFromFile.
    ''' </summary>
    Private Const mNodeName As String = "StockDefn"

    ''' <summary>
    ''' Numbers are written and parsed with en-US formatting, so files use a dot as the decimal
    ''' separator on any machine locale.
    ''' </summary>
    Dim CI_US As New System.Globalization.CultureInfo("en-US")
    ''' <summary>
    ''' Copies the attributes of a StockDefn element into this instance. Names match
    ''' case-insensitively. An unknown attribute shows a message and the loop continues. An element
    ''' with another name shows a message and changes nothing. Attributes missing from the element
    ''' keep their current values.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorTrap
            Dim temp As String
            Dim z As Integer
            Dim tempSplit() As String

            With (Value)
                If UCase(.Name) = UCase(NodeName) Then
                    For z = 0 To .Attributes.Count - 1
                        temp = UCase(.Attributes(z).Name)
                        If temp = UCase("LabelName") Then
                            mLabelName = .Attributes(z).Value
                        ElseIf temp = UCase("ProductName") Then
                            mProductName = .Attributes(z).Value
                        ElseIf temp = UCase("LabelID") Then
                            mLabelId = CInt(.Attributes(z).Value)
                        ElseIf temp = UCase("RowsPerPage") Then
                            mRowsPerPage = CInt(.Attributes(z).Value)
                        ElseIf temp = UCase("ColsPerPage") Then
                            mColsPerPage = CInt(.Attributes(z).Value)
                        ElseIf temp = UCase("HorizontalSpacing") Then
                            mHorizontalSpacing = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("VerticalSpacing") Then
                            mVerticalSpacing = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("MarginLeft") Then
                            ' Margins and label sizes go through their properties, so label width
                            ' and height reach the canvas when PrintOptions is attached.
                            MarginLeft = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("MarginRight") Then
                            MarginRight = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("MarginTop") Then
                            MarginTop = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("MarginBottom") Then
                            MarginBottom = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("LabelWidth") Then
                            LabelWidth = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("LabelHeight") Then
                            LabelHeight = Convert.ToSingle(.Attributes(z).Value, CI_US)
                        ElseIf temp = UCase("Description") Then
                            Description = .Attributes(z).Value
                        ElseIf temp = UCase("Paper") Then
                            ' A Paper value of * gets a fixed 8.5 by 11 inch size, named after the
                            ' loaded file. A file named Shelf.ids gives the paper name Shelf.ids,
                            ' and with no file the name is Custom.
                            If Trim(.Attributes(z).Value) = "*" Then
                                'can't read custom header info
                                Dim legacyPaperName As String
                                If Me.shortFileName = "" Then
                                    legacyPaperName = "Custom"
                                Else
                                    legacyPaperName = Me.shortFileName
                                End If
                                setPaperSize(RulerConverter.UnitsToPoints(8.5, supportedUnits.inch), RulerConverter.UnitsToPoints(11, supportedUnits.inch), legacyPaperName)
                            Else
                                ' Expects width::height::name, with sizes in hundredths of an inch
                                ' as bluePrint writes them. 850::1100::X becomes 8.5 by 11 inches.
                                ' Any other number of parts leaves the paper size untouched
                                ' without a message.
                                tempSplit = Split(.Attributes(z).Value, "::")
                                If UBound(tempSplit) = 2 Then
                                    setPaperSize(RulerConverter.UnitsToPoints(Convert.ToSingle(tempSplit(0), CI_US) / 100, supportedUnits.inch), RulerConverter.UnitsToPoints(Convert.ToSingle(tempSplit(1), CI_US) / 100, supportedUnits.inch), tempSplit(2))
                                End If
                            End If
                        Else
                            MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(z).Name)
                        End If
                    Next z
                Else
                    MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If
            End With
            Exit Property
errorTrap:
            Debugger.errorOut("StockDefn:bluePrint", False, True)
        End Set
    End Property
    ''' <summary>
    ''' Builds a StockDefn element in parentNode's document, appends it to parentNode and returns
    ''' it. parentNode must have an owner document. Reading PaperSize here may trigger its lazy fill
    ''' from the printer.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get
            On Error GoTo errorTrap
            Dim thisElement As System.Xml.XmlNode
            Dim thisAttribute As System.Xml.XmlAttribute


            Dim newDoc As System.Xml.XmlDocument
            newDoc = parentNode.OwnerDocument
            thisElement = newDoc.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")

            thisAttribute = newDoc.CreateAttribute("LabelName")
            thisAttribute.Value = mLabelName
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("ProductName")
            thisAttribute.Value = mProductName
            thisElement.Attributes.Append(thisAttribute)

            ' LabelID is always written as 0, so loading a saved file by a nonzero ID cannot match
            ' its entries. The default ID 0 takes the first entry instead.
            thisAttribute = newDoc.CreateAttribute("LabelID")
            thisAttribute.Value = "0"
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("RowsPerPage")
            thisAttribute.Value = mRowsPerPage
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("ColsPerPage")
            thisAttribute.Value = mColsPerPage
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("HorizontalSpacing")
            thisAttribute.Value = mHorizontalSpacing.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("VerticalSpacing")
            thisAttribute.Value = mVerticalSpacing.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("MarginLeft")
            thisAttribute.Value = MarginLeft.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("MarginRight")
            thisAttribute.Value = MarginRight.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("MarginTop")
            thisAttribute.Value = MarginTop.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("MarginBottom")
            thisAttribute.Value = MarginBottom.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("LabelWidth")
            thisAttribute.Value = LabelWidth.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("LabelHeight")
            thisAttribute.Value = LabelHeight.ToString(CI_US)
            thisElement.Attributes.Append(thisAttribute)

            thisAttribute = newDoc.CreateAttribute("Paper")
            ' Written in PaperSize's own hundredths-of-an-inch units, the format the setter's
            ' Paper branch splits on the :: separator.
            thisAttribute.Value = PaperSize.Width.ToString(CI_US) & "::" & PaperSize.Height.ToString(CI_US) & "::" & PaperSize.PaperName
            thisElement.Attributes.Append(thisAttribute)

            newDoc = Nothing
            parentNode.AppendChild(thisElement)

            Return thisElement
            Exit Property
errorTrap:
            Debugger.errorOut("StockDefn:bluePrint", False, True)
        End Get
    End Property

    ''' <summary>
    ''' Set by loadFromFile and save, cleared by Edit. It feeds LabelName's fallback and the legacy
    ''' paper name.
    ''' </summary>
    Private mFileName As String
    Public ReadOnly Property filename() As String
        Get
            Return mFileName
        End Get
    End Property

    ''' <summary>
    ''' Splits on the platform separator only, so a path that uses the other slash comes back whole.
    ''' </summary>
    Public ReadOnly Property shortFileName() As String
        Get
            If filename = "" Then Return ""
            ' Last segment after the directory separator, extension included.
            Dim temp() As String = Split(filename, IO.Path.DirectorySeparatorChar)
            Return temp(UBound(temp))
        End Get
    End Property

    ''' <summary>
    ''' The root element is never attached to the document. bluePrint appends the StockDefn element
    ''' under it, and the root's OuterXml is written after a hand-written XML declaration, giving
    ''' the layout that loadFromFile expects.
    ''' </summary>
    Private Sub saveToFile(ByVal fileName As String)
        On Error GoTo errorTrap
        Dim singleNode As System.Xml.XmlNode = Nothing
        Dim singleNode1 As System.Xml.XmlNode
        Dim node As System.Xml.XmlNode
        Dim doc As New Xml.XmlDocument
        doc.CreateNode(Xml.XmlNodeType.Element, "Document", "")
        Dim rootNode As Xml.XmlNode = doc.CreateElement("Label_Stock_Definition")
        singleNode = bluePrint(rootNode)
        Dim sw As New IO.StreamWriter(fileName)
        sw.Write("<?xml version=""1.0""?>" & rootNode.OuterXml)
        sw.Flush()
        sw.Close()
        sw = Nothing
        singleNode = Nothing
        singleNode1 = Nothing
        node = Nothing
        doc = Nothing
        Exit Sub
errorTrap:
        ' The writer is closed on failure too, so the file handle is not left open when writing
        ' throws.
        If sw IsNot Nothing Then sw.Close()
        Debugger.errorOut("StockDefn:saveToFile", False, True)
    End Sub
    Private loadedFromFileSoIgnoreRightAndBottomMarginsOutOfBounds As Boolean = False

    ''' <summary>
    ''' Filled only during getAllStockDefinitionssinFile. It is replaced with a new collection on
    ''' each call.
    ''' </summary>
    Private allStockDefs As Collection
    ''' <summary>
    ''' Returns the collection of all StockDefns in the file
    ''' </summary>
    Public Function getAllStockDefinitionssinFile(ByVal fileName As String) As Collection
        allStockDefs = Nothing
        allStockDefs = New Collection
        loadFromFile(fileName, -1)
        Return allStockDefs
    End Function
    ''' <summary>
    ''' Defaults to 0 which returns the first LabelStockDefinition
    ''' If Id is set to 1 then it will retrieve the first Label definition with LabelId of 1 in the collection.  
    ''' If it is set to -1 then all Stock definitions are added to the allStockDefs collection.
    ''' If set to -1 then nothing is returned
    ''' </summary>
    Public Function loadFromFile(ByVal fileName As String, Optional ByVal IDofLabel As Integer = 0) As StockDefn
        On Error GoTo errorTrap
        loadedFromFileSoIgnoreRightAndBottomMarginsOutOfBounds = True
        Dim Attb As System.Xml.XmlAttribute
        Dim Count As Integer
        Dim Count2 As Integer
        Dim xmlDoc As Xml.XmlDataDocument
        Dim oThis As StockDefn


        xmlDoc = New Xml.XmlDataDocument
        ' With no resolver, external DTDs or entities referenced by the file are not fetched while
        ' loading.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fileName)
        ' The file name is recorded before parsing so the blueprint setter can use it as the
        ' legacy paper name.
        mFileName = fileName
        ' The requested ID is stored first so the not-found message can show it. A matching
        ' entry's LabelID attribute then overwrites it.
        mLabelId = IDofLabel
        oThis = Nothing
        Dim node As Xml.XmlNode

        With xmlDoc.ChildNodes
            For Count = 0 To .Count - 1
                If .Item(Count).Name = "Label_Stock_Definition" Then
                    'go through the child nodes of Label_Stock_Definition and find the desired LabelStockDefinition to grab
                    node = .Item(Count)

                    With node
                        For Count2 = 0 To .ChildNodes.Count - 1
                            If .ChildNodes(Count2).LocalName = NodeName Then
                                If IDofLabel = -1 Then
                                    Dim newStockdefn = New StockDefn
                                    newStockdefn.blueprint = xmlDoc.Item("Label_Stock_Definition").ChildNodes(Count2)
                                    allStockDefs.Add(newStockdefn)

                                ElseIf IDofLabel <> 0 Then
                                    For Each Attb In .ChildNodes(Count2).Attributes
                                        If Attb.Name = "LabelID" Then
                                            If CInt(.ChildNodes(Count2).Attributes("LabelID").Value) = IDofLabel Then
                                                blueprint = xmlDoc.Item("Label_Stock_Definition").ChildNodes(Count2)
                                                Return (Me)
                                            End If
                                        End If
                                    Next
                                Else
                                    blueprint = xmlDoc.Item("Label_Stock_Definition").ChildNodes(Count2)
                                    Return (Me)
                                End If
                            Else
                                MsgBox("StockDefnError=Can't Read: " & .ChildNodes(Count2).Name)
                                Return Nothing
                            End If
                        Next
                    End With
                ' The XML declaration appears as a node named xml and is skipped. Any other
                ' top-level node besides the definitions root aborts the load.
                ElseIf .Item(Count).Name <> "xml" Then
                    MsgBox("StockDefnError=Can't Read: " & .Item(Count).Name)
                    Return Nothing
                End If
            Next
        End With
        If IDofLabel <> -1 Then
            MsgBox("Error: Unable to find Label " & mLabelId & " in " & vbCr & mFileName, , "StockDefn:loadFromFile")
            Return Nothing
        End If
        Exit Function
errorTrap:
        Debugger.errorOut("StockDefn:loadFromFile - Corrupt Stock Definition File", False, True)
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' A single save dialog is kept per instance and reused across calls to save.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As SaveFileDialog = New SaveFileDialog

    ''' <summary>
    ''' Interactive saves ask for a name but always write into the custom templates folder, keeping
    ''' only the chosen name with the .ids extension. Silent saves reuse the current file name, or
    ''' build one from LabelName. Writing to the predefined file's path is refused with a message.
    ''' </summary>
    Public Sub save(Optional ByVal silent As Boolean = False)
        On Error GoTo errorTrap
        Dim folder As New IO.DirectoryInfo(CustomStockDefinitionsFolderName)
        If Not folder.Exists Then
            folder.Create()
        End If
        Dim chosenFile As IO.FileInfo
        If Not silent Then
            SaveFileDialog1.InitialDirectory = folder.FullName
            SaveFileDialog1.Filter = "MidaDex Stock Template(*.ids)|*.ids"
            Dim suggestedName As String = LabelName
            If mLabelName = "" Then suggestedName = IO.Path.GetFileNameWithoutExtension(shortFileName)
            ' FullName ends with the separator added by CustomStockDefinitionsFolderName, so the
            ' name can be appended directly.
            SaveFileDialog1.FileName = folder.FullName & suggestedName & ".ids"
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                chosenFile = New IO.FileInfo(SaveFileDialog1.FileName)
                mFileName = folder.FullName & Left(chosenFile.Name, chosenFile.Name.Length - chosenFile.Extension.Length) & ".ids"
            Else
                Exit Sub
            End If
        ElseIf mFileName = "" Then
            mFileName = folder.FullName & LabelName & ".ids"
        End If

        If filename <> PredefinedStockDefinitionsPath Then
            saveToFile(filename)
            Exit Sub
        End If
        Dim title As String = "Label Definition Save Error"
        MsgBox("Sorry you can not save definition as " & vbCr & PredefinedStockDefinitionsPath, , title)
        Exit Sub
errorTrap:
        ' Error number 5 is reported to errorOut with a different final flag; in both cases the
        ' method then exits.
        If Err.Number = 5 Then
            Debugger.errorOut("StockDefn:saveDesignSpace", False, False)
            Exit Sub
        End If
        Debugger.errorOut("StockDefn:saveDesignSpace", False, True)
    End Sub


#Region "Choose StockDefn"
    ''' <summary>
    ''' Allows the user to choose from a predefined list of label stock definitions or
    ''' load a customStockDefinition last saved.
    ''' </summary>
    Public Function choose(ByVal wizardMode As Boolean) As Boolean
        On Error GoTo errorTrap

        Dim newdialog As frmLabelCreationWizardLabelStockPicker
        newdialog = New frmLabelCreationWizardLabelStockPicker(wizardMode, mPrintOptions)
        If Not mPrintOptions Is Nothing Then
            ' The dialog is owned by the canvas form only while that form is visible, which keeps
            ' an owner from being set to a hidden window.
            If mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.ParentForm.Visible Then
                newdialog.Owner = mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.ParentForm
            End If
        End If

        If newdialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If Not newdialog.selectedStockDefinition Is Nothing Then

                Dim newDoc As New Xml.XmlDocument
                newDoc.CreateNode(Xml.XmlNodeType.Element, "Document", "")

                Dim rootElement As Xml.XmlNode
                rootElement = newDoc.CreateElement("Label_Stock_Definition")

                blueprint = newdialog.selectedStockDefinition.bluePrint(rootElement)

                newDoc = Nothing
                Return True

            Else
                Return False
            End If
        Else
            Return False
        End If

        Exit Function
errorTrap:
        Debugger.errorOut("StockDefn:choose", False, True)
    End Function
#End Region
    ''' <summary>
    ''' Edits the dimensions of your label stock.
    ''' mPaperSize is returned according to the current active printer selected in the progam's Print Options.
    ''' To change the mPaperSize you need to change your active printer in File>Printer Setup>Print Options
    ''' </summary>
    Public Function Edit(ByVal wizardMode As Boolean, Optional ByVal units As supportedUnits = supportedUnits.inch, Optional ByVal PrinterForDeterminingSupportedPaper As String = "") As System.Windows.Forms.DialogResult
        On Error GoTo errorTrap
        Dim newDialog As frmLabelCreationWizardStockDefinition
        If Not mPrintOptions Is Nothing Then
            newDialog = New frmLabelCreationWizardStockDefinition(mPrintOptions, wizardMode)
        Else
            newDialog = New frmLabelCreationWizardStockDefinition(Me, units, wizardMode, PrinterForDeterminingSupportedPaper)
        End If

        mFileName = "" 'reset the fileName
        newDialog.txLabelName.Text = LabelName

        Edit = newDialog.ShowDialog()

        If Not mPrintOptions Is Nothing Then
            ' After any dialog result, an attached canvas is invalidated and redrawn so its labels
            ' are rebuilt from the possibly edited stock.
            mPrintOptions.LabelComponent1.DDCanvas1.metaFileValid = False 'need this to remake our labels
            mPrintOptions.LabelComponent1.DDCanvas1.validateSettings()
            mPrintOptions.LabelComponent1.DDCanvas1.updateBackground()
            mPrintOptions.LabelComponent1.DDCanvas1.Refresh()
        End If

        newDialog.Dispose()
        Exit Function
errorTrap:
        Debugger.errorOut("StockDefn:ShowDialog", False, True)
    End Function

    ''' <summary>
    ''' Opens the same editor as Edit but keeps the file name and does not pre-fill the label name
    ''' box.
    ''' </summary>
    Public Function ShowDialog(ByVal wizardMode As Boolean, Optional ByVal units As supportedUnits = supportedUnits.inch, Optional ByVal PrinterForDeterminingSupportedPaper As String = "") As System.Windows.Forms.DialogResult
        On Error GoTo errorTrap
        Dim newDialog As frmLabelCreationWizardStockDefinition
        If Not mPrintOptions Is Nothing Then
            newDialog = New frmLabelCreationWizardStockDefinition(mPrintOptions, wizardMode)
        Else
            newDialog = New frmLabelCreationWizardStockDefinition(Me, units, wizardMode, PrinterForDeterminingSupportedPaper)
        End If
        ShowDialog = newDialog.ShowDialog()

        If Not mPrintOptions Is Nothing Then
            mPrintOptions.LabelComponent1.DDCanvas1.metaFileValid = False 'need this to remake our labels
            mPrintOptions.LabelComponent1.DDCanvas1.validateSettings()
            mPrintOptions.LabelComponent1.DDCanvas1.updateBackground()
            mPrintOptions.LabelComponent1.DDCanvas1.Refresh()
        End If

        newDialog.Dispose()
        Exit Function
errorTrap:
        Debugger.errorOut("StockDefn:ShowDialog", False, True)
    End Function


    ''' <summary>
    ''' Without print options, label size stays in this object's fields and PaperSize remains
    ''' Nothing until setPaperSize or a Paper attribute sets it.
    ''' </summary>
    Public Sub New(Optional ByVal mPrinterOptions As PrintOptions = Nothing)
        MyBase.New()
        On Error GoTo errorTrap
        mPrintOptions = mPrinterOptions
        Exit Sub
errorTrap:
        Debugger.errorOut("StockDefn:New", False, True)
    End Sub

End Class
