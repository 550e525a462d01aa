Option Strict On
Option Explicit On

Imports System.Drawing.Printing
Imports System.Xml
Imports System.Windows.Forms


Public Class PrintOptions
    Implements Iblueprint

    ''' <summary>
    ''' Built once on first use and shared by all instances; used in place of the printer's list
    ''' when no default printer exists. Sizes are in hundredths of an inch, e.g. 850 x 1100 is 8.5 x
    ''' 11 in.
    ''' </summary>
    Public Shared mNoPrinterPaperSizes As PrinterSettings.PaperSizeCollection = Nothing
    Public Shared ReadOnly Property NoPrinterPaperSizes() As PrinterSettings.PaperSizeCollection
        Get
            If mNoPrinterPaperSizes Is Nothing Then
                Dim lPaperSizeArray(5) As PaperSize
                lPaperSizeArray(0) = New PaperSize("Letter (8.5 x 11 in.)", 850, 1100)
                lPaperSizeArray(1) = New PaperSize("Legal (8.5 x 14 in.)", 850, 1400)
                lPaperSizeArray(2) = New PaperSize("A4 (210 x 297 mm.)", 827, 1169)
                lPaperSizeArray(3) = New PaperSize("A5 (148 x 210 mm.)", 583, 827)
                lPaperSizeArray(4) = New PaperSize("Thermal (4 x 4 in.)", 400, 400)
                lPaperSizeArray(5) = New PaperSize("Thermal (4 x 6 in.)", 400, 600)
                mNoPrinterPaperSizes = New PrinterSettings.PaperSizeCollection(lPaperSizeArray)
            End If
            Return mNoPrinterPaperSizes
        End Get
    End Property

    Public ReadOnly Property GetDefaultPaperSizes() As PaperSize
        Get
            Return mPrinterSpecifications.DefaultPaperSize
        End Get
    End Property
    Public mGetPrinterPaperSizes As PrinterSettings.PaperSizeCollection = Nothing
    Public ReadOnly Property GetPrinterPaperSizes() As PrinterSettings.PaperSizeCollection
        Get
            Return mPrinterSpecifications.PaperSizes
        End Get
    End Property

    WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Public WithEvents PrintDocument1 As New PrintDocument
    Public ignoreMarginsOutofRange As Boolean
    Public PrintRangeDefinition As PrintRangeDefn
    Public LabelStockDefinition As StockDefn
    Private mPrinterSpecifications As New PrinterSpecs(PrintDocument1)

    Private mPrinterName As String 'global name of the printer - DO NOT ACCESS DIRECTLY!
    Private mFirstLabelStockPosition As Integer = 1 'Defaults to first position on a page
    Private mLabelsToPrintPerPage As Integer = 0 'labels to print per page on this design - 0 means the rest of the sheet from the first position
    Public UseSubsetForFirstPageOnly As Boolean = True
    Private misThermalPrinter As Boolean = False
    Private mPrinterNameCachedBy As String = ""

    'Info about the currently selected material/paper setup on the printer

    Private mPaperSize As Printing.PaperSize
    Private Shared haveWarnedAboutNoPrinter As Boolean 'warn the user only once during a runtime that no printing devices are found on this PC

    Friend LabelComponent1 As LabelComponent

    #Region "Printing Variables"
    Public Property FirstLabelStockPosition() As Integer
        Get
            Return mFirstLabelStockPosition
        End Get
        Set(ByVal Value As Integer)
            mFirstLabelStockPosition = Value
        End Set
    End Property
    Public Property LabelsToPrintPerPage() As Integer
        Get
            If mLabelsToPrintPerPage = 0 Then 'their is no page preset use default 
                ' With no preset, the rest of the sheet from the first position is printed, e.g. 3
                ' rows x 10 columns with first position 5 gives 30 - 5 + 1 = 26 labels.
                Return LabelStockDefinition.RowsPerPage * LabelStockDefinition.ColsPerPage - mFirstLabelStockPosition + 1
            Else
                Return mLabelsToPrintPerPage
            End If
        End Get
        Set(ByVal Value As Integer)
            mLabelsToPrintPerPage = Value
        End Set
    End Property

    Public ReadOnly Property PrintableAreaWidth() As Integer
        Get
            Return mPrinterSpecifications.PrintableAreaWidth
        End Get
    End Property
    Public ReadOnly Property PrintableAreaHeight() As Integer
        Get
            Return mPrinterSpecifications.PrintableAreaHeight
        End Get
    End Property
    Public ReadOnly Property minLeftMargin() As Integer
        Get
            Return mPrinterSpecifications.minLeftMargin
        End Get
    End Property
    Public ReadOnly Property minRightMargin() As Integer
        Get
            Return mPrinterSpecifications.minRightMargin
        End Get
    End Property
    Public ReadOnly Property minTopMargin() As Integer
        Get
            Return mPrinterSpecifications.minTopMargin
        End Get
    End Property
    Public ReadOnly Property minBottomMargin() As Integer
        Get
            Return mPrinterSpecifications.minBottomMargin
        End Get
    End Property

    Public ReadOnly Property KnownPrinterSpecs() As PrinterSpecs
        Get
            Return mPrinterSpecifications
        End Get
    End Property

    ''' <summary>
    ''' The result is cached per printer name and recomputed only when the cached printer name
    ''' changes; otherwise the stored flag is returned.
    ''' </summary>
    Public ReadOnly Property isThermalPrinter() As Boolean
        Get
            Dim bsOurPrinterChange As String
            bsOurPrinterChange = cachedPrintSettings_PrinterName
            If bsOurPrinterChange <> mPrinterNameCachedBy Then 'the printer name has changed - recheck everything
                mPrinterNameCachedBy = bsOurPrinterChange
                misThermalPrinter = False
            Else
                Return misThermalPrinter
            End If
            ' These names stand for "no printer", so no paper sources are queried for them.
            If bsOurPrinterChange = "<no default printer>" Or bsOurPrinterChange = "Default printer is not set." Then
                misThermalPrinter = False
                Return False
            End If

            Dim tmpSource As PaperSource
            ' A printer counts as thermal if any of its paper sources has one of these names,
            ' compared case-insensitively.
            For Each tmpSource In getPrintSettings().PaperSources
                Select Case UCase(tmpSource.SourceName)
                    Case "INTERNAL SPOOL", "TOF BACKUP DISABLED", "TOF BACKUP ENABLED"
                        misThermalPrinter = True
                        Return True
                    Case Else
                End Select
            Next

            Return False
        End Get
    End Property

    Public ReadOnly Property CurrentPaperSize() As Printing.PaperSize
        Get
            Return mPaperSize
        End Get
    End Property

    ''' <summary>
    ''' If the stored name differs from the cached printer, the document is switched to it; if that
    ''' printer is not valid, both fall back to the cached name.
    ''' </summary>
    Public Property PrinterName() As String
        Get
            Dim originalName As String
            originalName = cachedPrintSettings_PrinterName
            If cachedPrintSettings_PrinterName <> mPrinterName Then
                PrintDocument1.PrinterSettings.PrinterName = mPrinterName
                If getPrintSettings.IsValid = False Then
                    mPrinterName = originalName
                    PrintDocument1.PrinterSettings.PrinterName = mPrinterName
                Else
                    refreshPrinterSettingCache()
                End If
            End If
            Return mPrinterName
        End Get
        Set(ByVal Value As String)
            ' This settings object is only used to test the requested name; the document's own
            ' settings are not touched until the name is accepted.
            Dim ourPrinter As New PrinterSettings
            ' Mono keeps the name but throws while loading the settings of a printer that is not
            ' installed; IsValid then answers False below.
            Try : ourPrinter.PrinterName = Value : Catch ex As NullReferenceException : End Try

            Dim validPrinterName As Boolean

            'Start Printer Available Logic
            If InStr(Value, "\\") > 0 Then
                'if there is no printer on this system specified then in this case,
                'active directory isn't valid in case of labeling powerusers are using design 
                'with barcles from some server.
                Dim bs As String
                ' A name containing "\\" is accepted only if it appears in the installed list,
                ' compared case-insensitively; a network name not in the list stays invalid.
                For Each bs In PrinterSettings.InstalledPrinters
                    If UCase(Value) = UCase(bs) Then
                        validPrinterName = True
                        GoTo keepGoing
                    End If
                Next
                ' Skips the IsValid check below, which only applies to local names.
                GoTo keepGoing
            Else
                validPrinterName = ourPrinter.IsValid
            End If
keepGoing:
            If validPrinterName = False Then 'printer selected is not a valid printer.
                ' With a usable cached default, the user is warned and the default is kept:
                ' execution falls through to the common update below with the cached name.
                If cachedPrintSettings_PrinterName <> "" And cachedPrintSettings_PrinterName <> "<no default printer>" And cachedPrintSettings_PrinterName <> "Default printer is not set." Then
                    MsgBox(ourPrinter.PrinterName & " is not currently a valid printer on your system." & vbCr & _
                        VersionInfo.name & " will attempt to configure the document for your default printer.", _
                        MsgBoxStyle.Critical)
                    'changes printer back to default printer
                    ourPrinter.PrinterName = cachedPrintSettings_PrinterName
                Else
                    ' The no-printer warning is shown at most once per run, because the flag is
                    ' shared across instances.
                    If PrinterSettings.InstalledPrinters Is Nothing Then
                        If haveWarnedAboutNoPrinter = True Then Exit Property
                        haveWarnedAboutNoPrinter = True
                        MsgBox("Since there are no printing devices found on your system. Print and Print Preview " & _
                                 "functionality will be degraded.")

                        Exit Property
                    End If
                    'try to find a valid printer
                    Dim foundValidPrinterName As Boolean = False
                    Dim testPrinter As String
                    ' The first installed printer that reports IsValid is adopted, and the cache
                    ' is refreshed from it.
                    For Each testPrinter In PrinterSettings.InstalledPrinters
                        ourPrinter.PrinterName = testPrinter
                        If ourPrinter.IsValid Then
                            MsgBox(Value & " is not currently a valid printer on your system." & vbCr & _
                                VersionInfo.name & " will attempt to configure the document to valid printer on your system: " & testPrinter & ".", _
                                 MsgBoxStyle.Critical)
                            ourPrinter.PrinterName = testPrinter 'found valid printer
                            mPrinterSpecifications.cachedPrinterName = PrinterName
                            PrintDocument1.PrinterSettings.PrinterName = testPrinter
                            refreshPrinterSettingCache()
                            foundValidPrinterName = True
                            Exit For
                        End If
                    Next
                    If foundValidPrinterName = False Then
                        If haveWarnedAboutNoPrinter = True Then Exit Property
                        haveWarnedAboutNoPrinter = True
                        MsgBox("Since there are no valid printing devices found on your system. Print and Print Preview " & _
                                 "functionality will be degraded." & vbCr & "If network printers are used, please ensure that the " & _
                                 "printer servers are currently accessible through the network.")
                        Exit Property
                    End If
                End If
            Else 'new printerName is valid, change to this printer
                Dim displayOriginalName As String = cachedPrintSettings_PrinterName

                ' mPrinterName is set before the early exit so the getter compares against the
                ' current cached printer.
                mPrinterName = cachedPrintSettings_PrinterName 'set because we will validated against it. 
                ' Selecting the printer already in use exits here, so no barcode or canvas data is
                ' invalidated.
                If displayOriginalName = Value Then Exit Property
                mPrinterSpecifications.cachedPrinterName = PrinterName
                PrintDocument1.PrinterSettings.PrinterName = Value
                refreshPrinterSettingCache()
            End If
            ' From here on mPrinterName always matches the cached printer, whether the request was
            ' accepted or replaced.
            mPrinterName = cachedPrintSettings_PrinterName
            'force design space to 'recache' data that is printer dependant on the current paper 
            LabelComponent1.DDCanvas1.metaFileValid = False
            Dim component As DDComponent
            For Each component In LabelComponent1.DDCanvas1.containedDDComponents
                If TypeOf component.DdSubComponent1 Is DDBarcode_Linear Then
                    component.DdSubComponent1.metaFileValid = False
                End If

                If TypeOf component.DdSubComponent1 Is DDBarcode_Maxicode Then
                    component.DdSubComponent1.metaFileValid = False
                ElseIf TypeOf component.DdSubComponent1 Is DDBarcode_DataMatrix Then
                    component.DdSubComponent1.metaFileValid = False
                ElseIf TypeOf component.DdSubComponent1 Is DDBarcode_PDF417 Then
                    component.DdSubComponent1.metaFileValid = False
                ElseIf TypeOf component.DdSubComponent1 Is DDBarCode_Databar Then
                    component.DdSubComponent1.metaFileValid = False
                End If
            Next
            LabelComponent1.DDCanvas1.validateSettings()
            ' Page settings are reapplied last, after the canvas has been revalidated for the new
            ' printer.
            updatePageSettings()
        End Set
    End Property

    ''' <summary>
    ''' Returns False without touching the printer when no paper size is given.
    ''' </summary>
    Public Function attemptToSetPageSizeForCurrentPrinter(ByRef labelPaperSize As Printing.PaperSize) As Boolean
        If Not (labelPaperSize Is Nothing) Then Return setPrinterPageSize(PrintDocument1.PrinterSettings, labelPaperSize)
        Return False
    End Function

    ''' <summary>
    ''' Matches the requested paper against the printer's list and makes it the printer's default
    ''' paper. Returns True on a match, False when nothing matches.
    ''' </summary>
    Private Function setPrinterPageSize(ByRef p As Printing.PrinterSettings, ByRef labelPaperSize As Printing.PaperSize, Optional ByVal force As Boolean = False) As Boolean
        Dim result As Boolean
        result = True
        ' Failure here is taken as an unavailable printer; the handler returns True when the
        ' spooler is not running or no printers are installed, so paper can still be chosen.
        On Error GoTo err
        'create new printerSpecs here for new printing to see whether the new printer support the pramaters are passed in
        Dim tempPrintDoc1 As New PrintDocument
        ' A separate document and specs object is used so that querying the printer's limits does
        ' not change PrintDocument1.
        Dim tempPrinterSpecs As New PrinterSpecs(tempPrintDoc1)
        tempPrintDoc1.PrinterSettings.PrinterName = p.PrinterName
        'check whether the current printer can print the specified width
        If tempPrinterSpecs.PrintableAreaWidth / 10 >= labelPaperSize.Width Then
            Dim pgSize As Printing.PaperSize
            Dim pgSizes As Printing.PrinterSettings.PaperSizeCollection
            ' Without a default printer the fixed fallback list is searched instead of the
            ' printer's own sizes.
            If (cachedPrintSettings_PrinterName = "<no default printer>") Or _
                        (cachedPrintSettings_PrinterName = "Default printer is not set.") Then
                pgSizes = NoPrinterPaperSizes
            Else
                pgSizes = p.PaperSizes
            End If
            For Each pgSize In pgSizes
                ' A size matches by name or by exact width and height, so a differently named size
                ' with the same dimensions is also accepted.
                If pgSize.PaperName = labelPaperSize.PaperName Or _
                  (pgSize.Width = labelPaperSize.Width And pgSize.Height = labelPaperSize.Height) Then
                    p.DefaultPageSettings.PaperSize = pgSize
                    tempPrintDoc1.Dispose()
                    Return True
                End If
            Next
            MsgBox("No paper match found, please pick another papersize", MsgBoxStyle.Information)
            setPrinterPageSize = False
        ElseIf force Or result Then 'if we don't force change this .. its still ok silently change to the new paper (hidden misdirection - replace with warning if ever occurs)
            Dim pgSize As Printing.PaperSize
            Dim pgSizes As Printing.PrinterSettings.PaperSizeCollection
            If (cachedPrintSettings_PrinterName = "<no default printer>") Or _
                        (cachedPrintSettings_PrinterName = "Default printer is not set.") Then
                pgSizes = NoPrinterPaperSizes
            Else
                pgSizes = p.PaperSizes
            End If
            For Each pgSize In pgSizes
                ' In this branch only a name match is accepted.
                If pgSize.PaperName = labelPaperSize.PaperName Then
                    p.DefaultPageSettings.PaperSize = pgSize
                    tempPrintDoc1.Dispose()
                    Return True
                End If
            Next
            MsgBox("No paper match found, please pick another papersize", MsgBoxStyle.Information)
            setPrinterPageSize = False
        Else 'This paper will not fit in the current printer - should we use the specified paper - report error? 
            Select Case frmBut1But2But3Box.YesNoAlwaysBox("Warning: " & p.PrinterName & " can not fit the specified paper type - " & labelPaperSize.PaperName & "." & vbCr & _
                                    "The max paper width the printer can support is " & CStr((tempPrinterSpecs.PrintableAreaWidth \ 10) / 100) & " in." & vbCr & _
                                    "Would you like to continue anyway?", "")
                Case frmBut1But2But3Box.But1But2But3Results.None, frmBut1But2But3Box.But1But2But3Results.But2
                    setPrinterPageSize = False
                Case frmBut1But2But3Box.But1But2But3Results.But1
                    'setup bigger page size then required, currently supports only width
                    setPrinterPageSize = setPrinterPageSize(p, labelPaperSize, True)
                Case frmBut1But2But3Box.But1But2But3Results.But3
                    Dim tempPrintDoc As New PrintDocument
                    Dim tempPrinterSpec As New PrinterSpecs(tempPrintDoc)
                    tempPrintDoc.DefaultPageSettings.PrinterSettings.PrinterName = p.PrinterName
                    Dim width As Integer
                    width = labelPaperSize.Width * 10
                    tempPrinterSpec.PrintableAreaWidth = width
                    tempPrinterSpec.saveKnownPrinters()
                    setPrinterPageSize = setPrinterPageSize(p, labelPaperSize, True)
            End Select
        End If
        tempPrinterSpecs = Nothing
        tempPrintDoc1.Dispose()
        Exit Function
' Errors end here, including any raised while matching the paper.
err:
        'this fails only when the printer is not available. In this case allow as is.
        If WMIFunctions.isSpoolerRuning() = False Then Return True
        If PrinterSettings.InstalledPrinters Is Nothing Then Return True
        If PrinterSettings.InstalledPrinters.Count = 0 Then Return True
        errorOut("PrintOptions:setPrinterPageSize", False, True, 0, Nothing)
    End Function

    #End Region

    ''' <summary>
    ''' Sets up the document and preview dialog, uses the given stock and range definitions or
    ''' creates defaults, then selects the document's current printer.
    ''' </summary>
    Sub New(ByRef mLabel As LabelComponent, _
                            Optional ByRef stockDefinition As StockDefn = Nothing, _
                            Optional ByRef rangeDefinition As PrintRangeDefn = Nothing)
        On Error GoTo err
        LabelComponent1 = mLabel

        ' StandardPrintController prints without the framework's page-progress dialog; progress is
        ' shown on the status form instead.
        PrintDocument1.PrintController = New StandardPrintController

        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.AutoScrollMargin = New Size(0, 0)
        PrintPreviewDialog1.AutoScrollMinSize = New Size(0, 0)
        PrintPreviewDialog1.ClientSize = New Size(400, 300)
        PrintPreviewDialog1.Enabled = True
        PrintPreviewDialog1.Location = New Point(266, 21)
        PrintPreviewDialog1.MaximumSize = New Size(0, 0)
        PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        PrintPreviewDialog1.Opacity = 1
        PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        PrintPreviewDialog1.Visible = False

        If stockDefinition Is Nothing Then
            LabelStockDefinition = New StockDefn(Me)
        Else
            LabelStockDefinition = stockDefinition
        End If
        If rangeDefinition Is Nothing Then
            PrintRangeDefinition = New PrintRangeDefn(LabelComponent1.DDCanvas1)
        Else
            PrintRangeDefinition = rangeDefinition
        End If
        ' Assigning through the property runs the full validation, cache refresh and canvas
        ' invalidation for the starting printer.
        PrinterName = PrintDocument1.PrinterSettings.PrinterName

        Exit Sub
err:
        ' Error 5 is reported as an unavailable printer, and the user is asked to pick another.
        If Err.Number = 5 Then
            MsgBox("The printer selected '" & PrintDocument1.PrinterSettings.PrinterName & _
                "' is unavailable. Please Pick a different printer." & vbCr & _
                "[" & Err.Description & "]" _
                , MsgBoxStyle.Critical, "Printer Unavailable")
            errorOut("PrintOptions:New", False, False, 0, Nothing) 'user generated error
        Else
            errorOut("PrintOptions:New", False, True, 0, Nothing)
        End If
    End Sub

    Public Sub Dispose()
        PrintPreviewDialog1.Dispose()
        PrintDocument1.Dispose()
        ' The status form exists only while a job is running, and its label is created with it.
        If Not frmPrintingStatus Is Nothing Then
            lblPrintingStatus.Dispose()
            frmPrintingStatus.Dispose()
        End If
    End Sub

#Region "Printer Caching - using CacheObject"
    'cached print Settings are always valid unless reset or recacheSettings is true - This is to reduce variablity in printing
    Public ReadOnly Property cachedPrintSettings_PrinterName() As String
        Get
            'There is bug caching the printer setting 
            'This change is needed when user selects a default printer on print setup table, 
            'the printer are not selected by default
            If Not isCachedPrinterSettingsValid Then
                refreshPrinterSettingCache()
                isCachedPrinterSettingsValid = True
            End If
            Return mps_PrinterName
        End Get
    End Property

    ''' <summary>
    ''' 600 dpi is the value kept when no measurement graphics can be created, for example with no
    ''' default printer.
    ''' </summary>
    Dim mCachedPrinterResolution As Single = 600
    Public ReadOnly Property cachedPrinterResolution() As Single
        Get
            Return mCachedPrinterResolution
        End Get
    End Property

    'Use to set PrinterSettings for PrintDoc1 and update all parameters based on the printerSetting speced
    Private mPrinterSettings As PrinterSettings
    Private mps_PrinterName As String = "" 'name of the printer
    Public isCachedPrinterSettingsValid As Boolean
    Public rememberLastUsedOptions As Boolean

    Private Sub refreshPrinterSettingCache()

        ' A clone is cached so later changes to PrintDocument1's settings do not alter the cached
        ' values.
        mPrinterSettings = CType(PrintDocument1.PrinterSettings.Clone, PrinterSettings)
        ' Mono's Clone gives the default printer's settings; the name brings back the document's.
        mPrinterSettings.PrinterName = PrintDocument1.PrinterSettings.PrinterName

        mps_PrinterName = mPrinterSettings.PrinterName
        Dim temp As Integer = mPrinterSpecifications.minBottomMargin
        'set cached resolution
        Try
            Dim g As Graphics = mPrinterSettings.CreateMeasurementGraphics
            mCachedPrinterResolution = g.DpiX
            g.Dispose()
        Catch
            mCachedPrinterResolution = 600
        End Try 'Incase no default printer exists
    End Sub

    ''' <summary>
    ''' Returns the cached settings, refreshing them first if the cache was cleared. If the refresh
    ''' raises an error, Nothing is returned after the error is reported.
    ''' </summary>
    Public Function getPrintSettings() As PrinterSettings
        On Error GoTo err
        If Not isCachedPrinterSettingsValid Then
            refreshPrinterSettingCache()
            isCachedPrinterSettingsValid = True
        End If
        Return mPrinterSettings
err:
        errorOut("PrintOptions:getPrintSettings", False, True, 0, Nothing)
    End Function
#End Region


    Dim currentLabelNumber As Integer
    Dim frmPrintingStatus As Form
    Dim lblPrintingStatus As Label
    Dim duplicateLabelCount As Integer
    ''' <summary>
    ''' Prints the label range. When silent is True the options dialog is skipped and the job always
    ''' prints.
    ''' </summary>
    Public Sub Print(Optional ByVal silent As Boolean = False)
        On Error GoTo err
        Dim result As DialogResult
        pageCount = 1
        labelCount = 0

        ' The current label number is saved so it can be restored after the job; PrintPage
        ' advances it as labels are drawn.
        currentLabelNumber = LabelComponent1.DDCanvas1.currentLabelNumber
        ' This flag stays set for the whole job and is cleared on both the normal and the error
        ' path.
        LabelComponent1.DDCanvas1.LabelFields.PrintingIgnoreCurrentLabelNumber = True

        'use the document name as the print job name
        Dim printJobName As String = LabelComponent1.DDCanvas1.DesignSpaceParent.shortFileName
        If Trim(printJobName) = "" Then printJobName = VersionInfo.name 'Incase designSpaceParent is a MDI child
        PrintDocument1.DocumentName = printJobName

        If Not silent Then
            result = showPrintOptions(False, True)
            ' Abort from the dialog means "show the options again", so it is repeated until the
            ' user prints or cancels.
            While result = DialogResult.Abort
                result = showPrintOptions(False, True)
            End While
        End If
        If result <> DialogResult.Cancel Or silent = True Then
            initStatusForm()
            updatePageSettings()
            ' Mono's print preview leaves its own controller on the document; a print goes back to
            ' the standard one set in New.
            If TypeOf PrintDocument1.PrintController Is PrintControllerWithStatusDialog Then PrintDocument1.PrintController = New StandardPrintController
            ' Copies and collation are read after the dialog closes, so choices made there apply
            ' to this job.
            PrintDocument1.PrinterSettings.Copies = PrintRangeDefinition.copies
            PrintDocument1.PrinterSettings.Collate = PrintRangeDefinition.collate
            ' PrintPage runs for every page before this call returns, so the status form can be
            ' closed right after it.
            PrintDocument1.Print()
            frmPrintingStatus.Close()
            lblPrintingStatus.Dispose()
            frmPrintingStatus.Dispose()
            frmPrintingStatus = Nothing
        End If
        LabelComponent1.DDCanvas1.LabelFields.PrintingIgnoreCurrentLabelNumber = False

        Exit Sub
err:
        ' Error details are copied first because On Error Resume Next clears the Err object.
        Dim errString As Exception = Err.GetException
        Dim errNumber As Integer = Err.Number
        Dim errDesc As String = Err.Description
        On Error Resume Next
        LabelComponent1.DDCanvas1.LabelFields.PrintingIgnoreCurrentLabelNumber = False
        If Not frmPrintingStatus Is Nothing Then
            frmPrintingStatus.Close()
            lblPrintingStatus.Dispose()
            frmPrintingStatus.Dispose()
            frmPrintingStatus = Nothing
        End If
        If errDesc = "A StartDocPrinter call was not issued" Then
            MsgBox("Printer currently unavailable: " & PrinterName, MsgBoxStyle.Critical)
        ElseIf errNumber = 5 Then
            MsgBox("The printer you have selected '" & PrintDocument1.PrinterSettings.PrinterName & _
                "' is unavailable. Please Pick a different printer." & vbCr & _
                "[" & errDesc & "]" _
                , MsgBoxStyle.Critical, "Printer Unavailable")
        Else
            errorOut("PrintOptions:Print", False, True, errNumber, errString)
        End If
    End Sub

    ''' <summary>
    ''' Builds and shows a small non-modal form whose label PrintPage updates with progress.
    ''' </summary>
    Private Sub initStatusForm()
        frmPrintingStatus = New Form
        lblPrintingStatus = New Label
        frmPrintingStatus.Text = "Printing"
        lblPrintingStatus.Top = 5
        lblPrintingStatus.Left = 5
        frmPrintingStatus.Controls.Add(lblPrintingStatus)
        frmPrintingStatus.ClientSize = New Size(frmPrintingStatus.ClientSize.Width, lblPrintingStatus.Height + 20)
        frmPrintingStatus.MinimizeBox = False
        frmPrintingStatus.MaximizeBox = False
        lblPrintingStatus.AutoSize = True
        lblPrintingStatus.Visible = True
        frmPrintingStatus.FormBorderStyle = FormBorderStyle.FixedToolWindow
        frmPrintingStatus.StartPosition = FormStartPosition.CenterScreen
        frmPrintingStatus.Show()
    End Sub


    Private printPreviewing As Boolean
    Public Sub showPrintPreview()
        On Error GoTo err
        ' pageCount is reset here as well as in Print, so a preview never continues an earlier
        ' count.
        pageCount = 1 'always initialize global vars
        PrintDocument1.DocumentName = LabelComponent1.DDCanvas1.DesignSpaceParent.filename

        Dim result As DialogResult
        result = showPrintOptions(True, False)
        While result = DialogResult.Abort
            result = showPrintOptions(True, False)
        End While
        If result = DialogResult.Cancel Then Exit Sub
        'save settings so that we can print from this label - starting from the first label on the multi-page template
        currentLabelNumber = LabelComponent1.DDCanvas1.currentLabelNumber

        PrintPreviewDialog1.Icon = LabelComponent1.DDCanvas1.ParentForm.Icon
        PrintPreviewDialog1.WindowState = FormWindowState.Maximized
        ' While printPreviewing is True, PrintPage leaves serial fields unchanged and shows no
        ' status form.
        printPreviewing = True
        PrintPreviewDialog1.Document = PrintDocument1
        ' The preview becomes an MDI child only when the main ribbon is hidden.
        If CType(LabelComponent1.DDCanvas1.DesignSpaceParent.ParentForm.MdiParent, frmMidaDexMain).Ribbon1.Visible = False Then PrintPreviewDialog1.MdiParent = LabelComponent1.DDCanvas1.ParentForm.ParentForm
        PrintPreviewDialog1.Text = "Print Preview - " & CType(LabelComponent1.DDCanvas1.ParentForm, frmMidaDexDocument).Text
        PrintPreviewDialog1.UseAntiAlias = True
        ' The preview's own Print button is hidden before Show; under Mono Activated may never come.
        PrintPreviewDialog1_Activated(PrintPreviewDialog1, EventArgs.Empty)

        PrintPreviewDialog1.Show()
        Exit Sub
err:
        If Err.Number = 5 Then
            MsgBox("The printer you have selected '" & PrintDocument1.PrinterSettings.PrinterName & _
                "' is unavailable. Please Pick a different printer." & vbCr & _
                "[" & Err.Description & "]" _
                , MsgBoxStyle.Critical, "Printer Unavailable")
        Else
            errorOut("PrintOptions:showPrintPreview", False, True, 0, Nothing)
        End If
    End Sub
    Dim pageCount As Integer
    Dim labelCount As Integer = 0
    Dim exitPrinting As Boolean
    Dim printingFirstPage As Boolean = True
    ''' <summary>
    ''' Draws one sheet: labels are placed on the sheet's grid, starting at the first stock position
    ''' on the first page. Each label number is repeated for duplicates, and HasMorePages is set
    ''' until the last label is reached.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error GoTo err
        Dim rowCount As Integer
        Dim colCount As Integer
        Dim mRows As Integer
        Dim mCols As Integer
        Dim mXPos As Single
        Dim mYPos As Single
        Dim tLabel As Integer
        Dim doNotPrintIt As Boolean = False 'flag to stop the printing - basically says we don't want to print this job - we are faking print

        ' A collection is forced every 100 pages of a job.
        If pageCount Mod 100 = 0 Then 'run garbage collect every 100 loops (we have been having out of memory issues)
            System.GC.Collect()
        End If
        exitPrinting = False
        pageCount = pageCount + 1
        ' Page settings are reapplied only on the first page, so later pages reuse them.
        If printingFirstPage = True Then 'Selected Paper size minus the margin is greater than the physical size of the label
            updatePageSettings()
        End If

        ' Every job and every preview starts from the first label of the print range.
        If printingFirstPage Then
            LabelComponent1.DDCanvas1.currentLabelNumber = PrintRangeDefinition.firstLabelToPrint
        End If
        LabelComponent1.DDCanvas1.validateSettings(False) 'always refresh prior to printing

        'The answer to "A StartDocPrinter call was not issued" is that if the using inches with e.Graphics it doesn't work on a thermal printer
        'I change this back all internals are now points, as it was working before.. not sure about all the work already done to fix bugs. 
        'e.Graphics default size is 1/10 of an size
        e.Graphics.PageScale = 1
        e.Graphics.PageUnit = GraphicsUnit.Point

        ' The printer's unprintable left margin is subtracted, because the page graphics start at
        ' the printable area rather than the paper edge.
        mXPos = CInt(LabelStockDefinition.MarginLeft - RulerConverter.UnitsToPoints(minLeftMargin, supportedUnits.inch) / 1000)
        If isThermalPrinter = False Then
            mYPos = CInt(LabelStockDefinition.MarginTop - RulerConverter.UnitsToPoints(minTopMargin, supportedUnits.inch) / 1000)
        Else 'for thermal printers set the topMargin to 0&
            mYPos = CInt(LabelStockDefinition.MarginTop / 1000)
        End If


        'Need to offset from the start of the page to the start of our Component based on pagePositions before the current label
        tLabel = 0

        ' For vertical ordering rows and columns are swapped, so mRows and mCols mean outer and
        ' inner loop counts rather than sheet rows and columns.
        If PrintRangeDefinition.printOrdering = printOrderingTypes.horizontal Then
            mRows = LabelStockDefinition.RowsPerPage
            mCols = LabelStockDefinition.ColsPerPage
        Else
            mCols = LabelStockDefinition.RowsPerPage
            mRows = LabelStockDefinition.ColsPerPage
        End If

        Dim mX As Integer = CInt(mXPos)
        Dim mY As Integer = CInt(mYPos)
        For rowCount = 1 To mRows
            For colCount = 1 To mCols
                tLabel = tLabel + 1
                ' On the first page only positions from FirstLabelStockPosition for
                ' LabelsToPrintPerPage labels are used, e.g. positions 5 to 30. When
                ' UseSubsetForFirstPageOnly is True every position prints on later pages; when it
                ' is False the subset applies to every page.
                If (tLabel >= FirstLabelStockPosition And _
                    tLabel <= FirstLabelStockPosition + LabelsToPrintPerPage - 1) Or _
                    (UseSubsetForFirstPageOnly And Not printingFirstPage) Then
                    labelCount = labelCount + 1

                    LabelComponent1.DDCanvas1.validateSettings(False) 'always refresh prior to printing
                    LabelComponent1.DDCanvas1.drawSelf(e.Graphics, mX, mY, True)

                    'works for normal printing and not printing without tops due to deletion - need to handle others
                    duplicateLabelCount = duplicateLabelCount + 1

                    ' Each label number is drawn duplicates + 1 times before advancing, e.g.
                    ' duplicates = 2 draws it three times.
                    If duplicateLabelCount >= PrintRangeDefinition.duplicates + 1 Then
                        ' Serial fields advance once per distinct label and only when really
                        ' printing, so a preview never uses up serial numbers.
                        If Not printPreviewing Then
                            Dim fieldPtr As Integer
                            For fieldPtr = 0 To LabelComponent1.DDCanvas1.LabelFields.FieldCount - 1
                                If LabelComponent1.DDCanvas1.LabelFields(fieldPtr).isSerialNumber Then
                                    LabelComponent1.DDCanvas1.LabelFields(fieldPtr).incrementNextNumberBy(1)
                                End If
                            Next
                        End If
                        ' Once the last label has been drawn, the remaining positions on the sheet
                        ' are left blank.
                        If LabelComponent1.DDCanvas1.currentLabelNumber < PrintRangeDefinition.lastLabelToPrint Then
                            duplicateLabelCount = 0 'reset to 0 so that new settings can start duplicate  
                            If Not doNotPrintIt Or printPreviewing Then 'incriment if we are printing - set if we are previewing
                                LabelComponent1.DDCanvas1.currentLabelNumber = LabelComponent1.DDCanvas1.currentLabelNumber + 1
                            End If
                            LabelComponent1.DDCanvas1.validateSettings(False)
                        Else
                            exitPrinting = True
                            GoTo pageLaidOut '(avoid incrimenting extra label number - also covers us for faster printing as well.
                        End If
                    End If
                End If
                If PrintRangeDefinition.printOrdering = printOrderingTypes.horizontal Then
                    ' Each position is computed from the start offset as index times size plus
                    ' spacing, so CInt rounding does not add up across the row.
                    mX = CInt(mXPos + LabelComponent1.DDCanvas1.componentWidth * colCount + LabelStockDefinition.horizontalSpacing * colCount)
                Else
                    mY = CInt(mYPos + LabelComponent1.DDCanvas1.componentHeight * colCount + LabelStockDefinition.verticalSpacing * colCount)
                End If
            Next colCount
            If PrintRangeDefinition.printOrdering = printOrderingTypes.horizontal Then 'fill across before filling down
                mX = CInt(mXPos)
                mY = CInt(mYPos + LabelComponent1.DDCanvas1.componentHeight * rowCount + LabelStockDefinition.verticalSpacing * rowCount)
            Else 'fill down before filling across (standard printing order)
                mY = CInt(mYPos)
                mX = CInt(mXPos + LabelComponent1.DDCanvas1.componentWidth * rowCount + LabelStockDefinition.horizontalSpacing * rowCount)
            End If
        Next rowCount
        ' Lets the status form and the rest of the interface repaint between sheets.
        Application.DoEvents()
pageLaidOut:
        If Not doNotPrintIt And Not printPreviewing Then
            If frmPrintingStatus Is Nothing Then
                initStatusForm()
            End If

            lblPrintingStatus.Text = PrintDocument1.DocumentName & " Label " & _
                                    CStr(labelCount) & _
                                    " of " & _
                                    CStr(PrintRangeDefinition.lastLabelToPrint - PrintRangeDefinition.firstLabelToPrint + 1)
            frmPrintingStatus.ClientSize = New Size(lblPrintingStatus.Width + 20, frmPrintingStatus.ClientSize.Height)
            frmPrintingStatus.Refresh()
        End If
        ' After the first sheet, the first-position subset and page-setting refresh no longer
        ' apply.
        If printingFirstPage = True Then
            printingFirstPage = False
        End If
        ' More pages are requested while the current label has not passed the last label of the
        ' range.
        If PrintRangeDefinition.lastLabelToPrint >= LabelComponent1.DDCanvas1.currentLabelNumber And Not exitPrinting Then
            If Not doNotPrintIt Or printPreviewing Then 'incriment if we are printing - set if we are previewing
                e.HasMorePages = True
            Else
                e.HasMorePages = False 'to take us out of the printing loop
            End If
        Else
            If printPreviewing Then
                ' The dialog is made visible before its page selector is reset, so it recounts the
                ' pages it has received.
                PrintPreviewDialog1.Visible = True 'Force print Preview to update its check if there are multiple pages to view
                ' The runtime's major version picks between the ToolStrip and ToolBar layouts of
                ' the preview dialog; the preview is set back to page 1 (its page selector counts
                ' from 1 in .NET and from 0 in Mono).
                If Left(System.Environment.Version.ToString, 1) >= "2" Then
                    PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
                Else
                    CType(CType(PrintPreviewDialog1.Controls(1), ToolBar).Controls(1), NumericUpDown).Value = 1
                End If
                printPreviewing = False 'Stop printing
                ' The label number, duplicate counter and first-page flag are restored so the next
                ' print or preview starts fresh.
                LabelComponent1.DDCanvas1.currentLabelNumber = currentLabelNumber
                duplicateLabelCount = 0 'reset to 0 so that new settings can start duplicate  
                e.HasMorePages = False
                printingFirstPage = True
                LabelComponent1.DDCanvas1.validateSettings(False)
            ElseIf Not doNotPrintIt Then
                LabelComponent1.DDCanvas1.currentLabelNumber = currentLabelNumber
                duplicateLabelCount = 0 'reset to 0 so that new settings can start duplicate
                e.HasMorePages = False
                printingFirstPage = True
                LabelComponent1.DDCanvas1.validateSettings(False)
            Else
                exitPrinting = True
                e.HasMorePages = False
            End If
        End If

        Exit Sub
err:
        errorOut("PrintOptions:PrintDocument1_PrintPage", False, True, 0, Nothing)

    End Sub


    'returns false if Printer cannot print in specified Position
    Public Function showPrintOptions(ByVal showAsPrintPreview As Boolean, ByVal showAsPrint As Boolean) As DialogResult
        On Error GoTo err
        ' Page settings are refreshed first so the dialog shows the current printer's paper.
        updatePageSettings()
        Dim showPrinterSelection As frmPrintOptions = New frmPrintOptions(Me)

        showPrinterSelection.MdiParent = Nothing

        If showAsPrintPreview Then
            showPrinterSelection.butPrint.Text = "Print Preview"
            showPrintOptions = showPrinterSelection.ShowDialog
            showPrinterSelection.Dispose()
        ElseIf showAsPrint Then
            showPrinterSelection.butPrint.Text = "Print"
            showPrintOptions = showPrinterSelection.ShowDialog
            showPrinterSelection.Dispose()
        Else
            showPrinterSelection.butPrint.Text = "OK" 'rename our DefaultOption Button
            showPrinterSelection.gbRange.Visible = False
            showPrinterSelection.gbOrdering.Visible = False
            showPrinterSelection.gbOrdering.Visible = False
            showPrinterSelection.butAdvanced.Visible = False
            showPrinterSelection.lblPaperType.Visible = False
            showPrinterSelection.lblPaperTypeLabel.Visible = False
            showPrinterSelection.butPrint.Top = showPrinterSelection.gbPrinterSelection.Top + showPrinterSelection.gbPrinterSelection.Height + showPrinterSelection.butPrint.Height + 5
            showPrinterSelection.butCancel.Top = showPrinterSelection.butPrint.Top
            showPrinterSelection.ClientSize = New Size(showPrinterSelection.ClientSize.Width, showPrinterSelection.butPrint.Top + showPrinterSelection.butPrint.Height + 5)

            showPrinterSelection.Text = "Printer Selection"
            Dim currentPrinter As String = Me.PrinterName
            Dim dlgResult As DialogResult = showPrinterSelection.ShowDialog
            showPrinterSelection.Dispose()
            If dlgResult <> DialogResult.Cancel Then
                Return LabelComponent1.PrintingLayout.LabelStockDefinition.ShowDialog(False, supportedUnits.inch, "")
            End If
        End If
        Exit Function
err:
        errorOut("PrintOptions:showPrintOptions", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Points the document at the current printer, clears its margins, and copies paper size and
    ''' source from the cached settings. Does nothing when no printer is set.
    ''' </summary>
    Private Sub updatePageSettings()
        On Error GoTo err
        If Me.PrinterName = "" Or Me.PrinterName = "<no default printer>" Or Me.PrinterName = "Default printer is not set." Then Exit Sub
        Dim bs As String
        ' The document is switched only if the name is in the installed list, compared
        ' case-sensitively.
        For Each bs In PrinterSettings.InstalledPrinters
            If bs = Me.PrinterName Then
                mPrinterSpecifications.cachedPrinterName = PrinterName
                PrintDocument1.PrinterSettings.PrinterName = PrinterName
                refreshPrinterSettingCache()
            End If
        Next
        With PrintDocument1.DefaultPageSettings.Margins
            ' Margins are zeroed because label placement in PrintPage uses the stock margins and
            ' the printer's own margins.
            .Left = 0
            .Right = 0
            .Top = 0
            .Bottom = 0
        End With
        PrintDocument1.DefaultPageSettings.PaperSize = Me.getPrintSettings().DefaultPageSettings.PaperSize
        ' The stock's paper, where the printer has a size of that name or of those dimensions.
        For Each pgSize As Printing.PaperSize In Me.getPrintSettings().PaperSizes
            If pgSize.PaperName = LabelStockDefinition.PaperName OrElse (LabelStockDefinition.PaperSize IsNot Nothing AndAlso pgSize.Width = LabelStockDefinition.PaperSize.Width And pgSize.Height = LabelStockDefinition.PaperSize.Height) Then PrintDocument1.DefaultPageSettings.PaperSize = pgSize : Exit For
        Next
        PrintDocument1.DefaultPageSettings.PaperSource = Me.getPrintSettings().DefaultPageSettings.PaperSource
        Exit Sub
err:
        errorOut("PrintOptions:updatePageSettings", False, True, 0, Nothing)
    End Sub

    'Added this code in PrintOptions object since this event was not getting fired when user was selecting print preview multiple
    'time, in this sub when user is closing the print preview form by click on close button at the top right side of form, this form is 
    'not getting closed, this code keeps the Print Preview window from being hidden instead of closed
    'Add code if user close the printpreview form assume that he is hiding and add this code.
    Private Sub PrintPreviewDialog1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PrintPreviewDialog1.Closing
        On Error GoTo err
        ' Closing would dispose the dialog, which this object reuses for every preview; cancelling
        ' and hiding keeps it usable for the next preview.
        e.Cancel = True
        PrintPreviewDialog1.Visible = False
        Dim tParent As System.Windows.Forms.Form = PrintPreviewDialog1.MdiParent
        LabelComponent1.DDCanvas1.validateSettings(False)
        'Restore LabelComponent to its original state
        LabelComponent1.DDCanvas1.Refresh()
        Exit Sub
err:
        errorOut("PrintOptions:PrintPreviewDialog1_Closing", False, True, 0, Nothing)
    End Sub

#Region "iBlueprint Implementation"
    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property
    Const mNodeName As String = "PrintOptions"    'name of the Node

    ''' <summary>
    ''' Reads the printer name, print range and stock definition from the saved node. Attribute
    ''' names are compared case-insensitively, and unknown ones are reported to the user.
    ''' </summary>
    Public WriteOnly Property blueprint() As XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As XmlNode)
            On Error GoTo err
            Dim i As Integer

            'Dim used to store our values until parsing is complete
            Dim firstLabelToPrint As Integer
            Dim lastLabelToPrint As Integer

            'Read Values
            With Value
                If UCase(.Name) = UCase(Me.NodeName) Then
                    For i = 0 To .Attributes.Count - 1
                        Select Case UCase(.Attributes(i).Name)
                            Case UCase("PrinterName")
                                ' Assigning through the property validates the saved printer and
                                ' may replace it with the default or another installed printer.
                                PrinterName = .Attributes(i).Value
                            Case UCase("SeperatePrintJobsPerLabel")
                                'Removed 
                            Case UCase("rememberLastUsedOptions")
                                ' Presence alone turns the option on; the writer only emits it
                                ' when True.
                                rememberLastUsedOptions = True
                            Case UCase("firstLabelToPrint") 'overridden by label definition 
                                firstLabelToPrint = CInt(.Attributes(i).Value)
                            Case UCase("lastLabelToPrint") 'should never be set - should always be updated by sheets i.e. the entire sheet should print
                                lastLabelToPrint = CInt(.Attributes(i).Value)
                            Case Else
                                MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & .Attributes(i).Name)
                        End Select
                    Next
                    Dim j As Integer
                    For j = 0 To .ChildNodes.Count - 1
                        Select Case UCase(.ChildNodes(j).Name)
                            Case UCase(LabelStockDefinition.NodeName)
                                LabelStockDefinition.blueprint = .ChildNodes(j)
                            Case Else
                                'Not parsable
                                MsgBox(Me.NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                        End Select
                    Next
                Else
                    MsgBox(Me.NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If

                ' The saved range is applied only when both ends were read and are positive.
                If lastLabelToPrint > 0 And firstLabelToPrint > 0 Then
                    PrintRangeDefinition.setPrintRange(firstLabelToPrint, lastLabelToPrint)
                End If

            End With
            Exit Property

err:
            errorOut("PrintOptions:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Writes the printer name and stock definition. The print range is saved only when
    ''' rememberLastUsedOptions is set, together with that flag.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As XmlNode, _
     Optional ByVal includingSubComponents As Boolean = True, _
     Optional ByVal saveLocation As String = "") As XmlNode Implements Iblueprint.bluePrint
        Get
            On Error GoTo err
            'Build Required Structure Nodes
            Dim ourNode As XmlNode
            Dim tempNode As XmlNode
            Dim tempAttr As XmlAttribute
            Dim ourFactory As XmlDocument = parentNode.OwnerDocument

            ourNode = ourFactory.CreateNode(XmlNodeType.Element, mNodeName, "")
            'Save Current Values
            tempAttr = ourFactory.CreateAttribute("PrinterName")
            tempAttr.Value = Me.PrinterName
            ourNode.Attributes.Append(tempAttr)
            If rememberLastUsedOptions Then
                tempAttr = ourFactory.CreateAttribute("rememberLastUsedOptions")
                tempAttr.Value = CStr(rememberLastUsedOptions)
                ourNode.Attributes.Append(tempAttr)
                tempAttr = ourFactory.CreateAttribute("firstLabelToPrint")
                tempAttr.Value = CStr(PrintRangeDefinition.firstLabelToPrint)
                ourNode.Attributes.Append(tempAttr)
                tempAttr = ourFactory.CreateAttribute("lastLabelToPrint")
                tempAttr.Value = CStr(PrintRangeDefinition.lastLabelToPrint)
                ourNode.Attributes.Append(tempAttr)
            End If
            ourFactory = Nothing

            ' The stock definition appends its own node under ourNode.
            tempNode = LabelStockDefinition.bluePrint(ourNode, True, "")
            parentNode.AppendChild(ourNode)

            Return ourNode

err:
            errorOut("PrintOptions:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Hides the preview's own print button, using the ToolStrip layout where the dialog has one
    ''' (runtime 2 and later) and the ToolBar layout otherwise (also Mono's). If the preview is an
    ''' MDI child, it also refreshes the main window's menus.
    ''' </summary>
    Private Sub PrintPreviewDialog1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Activated
        If previewControl(PrintPreviewDialog1, GetType(ToolStrip)) IsNot Nothing Then
            Dim tS As System.Windows.Forms.ToolStrip
            Dim tI As System.Windows.Forms.ToolStripItem
            Dim tempString As String = ""
            tS = CType(previewControl(PrintPreviewDialog1, GetType(ToolStrip)), System.Windows.Forms.ToolStrip)
            'hide the print button on the ToolStrip
            tI = tS.Items.Item(0)
            tI.Visible = False
        Else
            CType(previewControl(PrintPreviewDialog1, GetType(ToolBar)), ToolBar).Buttons.Item(0).Visible = False 'Reomves the print button on ToolBar
        End If
        If PrintPreviewDialog1.MdiParent IsNot Nothing Then
            CType(PrintPreviewDialog1.MdiParent, frmMidaDexMain).UpdateMainMenuItemsAndToolBarButtons(False, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The first control of the given type among the preview dialog's controls and theirs, as the
    ''' runtimes lay the dialog out differently; Nothing if there is none.
    ''' </summary>
    Private Function previewControl(ByVal parent As Control, ByVal controlType As Type) As Control
        For Each c As Control In parent.Controls
            If controlType.IsInstanceOfType(c) Then Return c
            Dim found As Control = previewControl(c, controlType)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Class
