' Works out and caches each printer's hardware margins and printable area in thousandths of an
' inch, and can also read a printer's driver name or driver path through the Windows spooler API.
' An instance is tied to a PrintDocument, and reading any margin or area property calls
' updateHardMargins. That method first looks in the shared knownPrinters collection and queries
' the printer through GDI GetDeviceCaps only when the name is not found there, then stores a
' detached copy in the collection. The collection is loaded from an XML cache file by the first
' constructor call and rewritten whenever a fresh query returns a real resolution. Setting a
' property pushes the new values into the matching cached entry, and the two blueprint properties
' turn the whole collection into XML and back.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Xml

Public Class PrinterSpecs
    Implements Iblueprint



    ''' <summary>
    ''' Reads one capability of a GDI device context; the constants below are the nIndex values
    ''' passed in, and the caller widens each Short result to Single before dividing.
    ''' </summary>
    Private Declare Function GetDeviceCaps Lib "GDI32" (ByVal hdc As System.IntPtr, ByVal nIndex As Short) As Short
    Private Const HORZSIZE As Short = 4
    Private Const VERTSIZE As Short = 6
    ''' <summary>
    ''' HORZRES and VERTRES give the printable area in device pixels; they are subtracted from the
    ''' physical page size to get the right and bottom margins.
    ''' </summary>
    Private Const HORZRES As Short = 8
    Private Const VERTRES As Short = 10

    ''' <summary>
    ''' Full page width and height in device pixels, including the parts the printer cannot reach.
    ''' </summary>
    Private Const PHYSICALWIDTH As Short = 110
    Private Const PHYSICALHEIGHT As Short = 111

    ''' <summary>
    ''' Distance in device pixels from the page edge to the first printable pixel; these become the
    ''' left and top margins.
    ''' </summary>
    Private Const PHYSICALOFFSETX As Short = 112
    Private Const PHYSICALOFFSETY As Short = 113

    ''' <summary>
    ''' Pixels per inch; every pixel value is divided by these to get inches.
    ''' </summary>
    Private Const LOGPIXELSX As Short = 88
    Private Const LOGPIXELSY As Short = 90

    ''' <summary>
    ''' Written as the version attribute of the cache file. loadKnownPrinters drops any file with a
    ''' lower version, so raising this value makes every stored printer be measured again.
    ''' </summary>
    Private Const currentVersion As Integer = 4

    ''' <summary>
    ''' Margins and area in thousandths of an inch when measured. For example, a 600 dpi printer
    ''' with a left offset of 120 pixels gives mLeft = 120 / 600 * 1000 = 200.
    ''' </summary>
    Private mLeft As Integer
    Private mRight As Integer
    Private mTop As Integer
    Private mBottom As Integer
    Private mPrintableAreaWidth As Integer
    Private mPrintableAreaHeight As Integer
    ''' <summary>
    ''' Copied from the document's PrinterSettings on a query, or rebuilt from Paper nodes on load;
    ''' both can remain Nothing for entries read without valid papers.
    ''' </summary>
    Private mDefaultPaperSize As PaperSize
    Private mPaperSizes As PrinterSettings.PaperSizeCollection

    ''' <summary>
    ''' Unlike the margin properties, this getter and PaperSizes do not refresh, so they return
    ''' whatever the last updateHardMargins call or XML load left.
    ''' </summary>
    Public ReadOnly Property DefaultPaperSize() As PaperSize
        Get
            Return Me.mDefaultPaperSize
        End Get
    End Property

    Public ReadOnly Property PaperSizes() As PrinterSettings.PaperSizeCollection
        Get
            Return mPaperSizes
        End Get
    End Property

    ''' <summary>
    ''' Each getter below refreshes first, so it returns the cached or measured value for the
    ''' document's current printer. Each setter stores the value and copies all of this instance's
    ''' figures into the matching knownPrinters entry, but does not write the file.
    ''' </summary>
    Public Property PrintableAreaWidth() As Integer
        Get
            Me.updateHardMargins()
            Return Me.mPrintableAreaWidth
        End Get
        Set(ByVal Value As Integer)
            Me.mPrintableAreaWidth = Value
            updateValuesinCollection()
        End Set
    End Property

    Public Property PrintableAreaHeight() As Integer
        Get
            Me.updateHardMargins()
            Return Me.mPrintableAreaHeight
        End Get
        Set(ByVal Value As Integer)
            Me.mPrintableAreaHeight = Value
            updateValuesinCollection()
        End Set
    End Property

    Public Property minLeftMargin() As Integer
        Get
            Me.updateHardMargins()
            Return Me.mLeft
        End Get
        Set(ByVal Value As Integer)
            Me.mLeft = Value
            updateValuesinCollection()
        End Set
    End Property

    Public Property minRightMargin() As Integer
        Get
            Me.updateHardMargins()
            Return Me.mRight
        End Get
        Set(ByVal Value As Integer)
            Me.mRight = Value
            updateValuesinCollection()
        End Set
    End Property

    Public Property minTopMargin() As Integer
        Get
            Me.updateHardMargins()
            Return Me.mTop
        End Get
        Set(ByVal Value As Integer)
            Me.mTop = Value
            updateValuesinCollection()
        End Set
    End Property

    Public Property minBottomMargin() As Integer
        Get
            Me.updateHardMargins()
            Return Me.mBottom
        End Get
        Set(ByVal Value As Integer)
            Me.mBottom = Value
            updateValuesinCollection()
        End Set
    End Property
    ''' <summary>
    ''' Copies this instance's margin, area and paper values onto the first knownPrinters entry with
    ''' the same printerName, so later instances for that printer pick up manual edits. When nothing
    ''' matches, nothing changes; VB string equality treats Nothing as equal to an empty string.
    ''' </summary>
    Private Sub updateValuesinCollection()
        If PrinterSpecs.knownPrinters IsNot Nothing Then
            For Each p As PrinterSpecs In PrinterSpecs.knownPrinters
                If p.printerName = Me.printerName Then
                    p.mBottom = Me.mBottom
                    p.mTop = Me.mTop
                    p.mLeft = Me.mLeft
                    p.mRight = Me.mRight
                    p.mPrintableAreaHeight = Me.mPrintableAreaHeight
                    p.mPrintableAreaWidth = Me.mPrintableAreaWidth
                    ' Reference assignment, so the entry and this instance share one paper
                    ' collection object.
                    p.mPaperSizes = Me.mPaperSizes
                    p.mDefaultPaperSize = Me.mDefaultPaperSize
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the driver file path of the named printer, read with GetPrinterDriver at level 2, or
    ''' an empty string if any step fails. Every exception is caught and only leads to closing the
    ''' handle.
    ''' </summary>
    Public Shared Function getDriverPathForPrinter(ByVal sPrinterName As String) As String
        Dim BufferSize As Integer = 0
        Dim DriverName As String = ""
        Dim DriverInfo As DRIVER_INFO_2 = Nothing
        Dim DefaultPrinterDefaults As New PRINTER_DEFAULTS
        Dim hPrinter As IntPtr = Nothing
        Dim pInfo As New DRIVER_INFO_2
        Dim pIcopy As IntPtr
        Dim retcode As Integer
        Try
            retcode = OpenPrinter(sPrinterName, hPrinter, DefaultPrinterDefaults)
            ' Probe call with a zero-size buffer; it is expected to return 0 and to report the
            ' required byte count in BufferSize.
            retcode = GetPrinterDriver(hPrinter, IntPtr.Zero, 2, pIcopy, 0, BufferSize)
            ' A zero return with a positive size is the normal result of the probe; any other
            ' combination throws and ends in the Catch.
            If retcode = 0 Then
                If BufferSize > 0 Then
                    pIcopy = Marshal.AllocCoTaskMem(BufferSize)
                    retcode = GetPrinterDriver(hPrinter, IntPtr.Zero, 2, pIcopy, BufferSize, BufferSize)
                    If retcode > 0 Then
                        ' The buffer holds the DRIVER_INFO_2 followed by the strings it points to,
                        ' so the path must be copied out before the buffer is freed below.
                        DriverInfo = CType(Marshal.PtrToStructure(pIcopy, GetType(DRIVER_INFO_2)), DRIVER_INFO_2)
                        ' ANSI conversion matches the GetPrinterDriverA entry point.
                        DriverName = Marshal.PtrToStringAnsi(DriverInfo.pDriverPath)
                    Else
                        Throw New Win32Exception(Marshal.GetLastWin32Error())
                    End If
                    Marshal.FreeCoTaskMem(pIcopy)
                Else
                    Throw New Win32Exception(Marshal.GetLastWin32Error())
                End If
            Else
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If
            retcode = ClosePrinter(hPrinter)
        Catch ex As Exception
            ' Closing is tried again on failure, and a second exception is ignored so the function
            ' still returns an empty name.
            Try
                retcode = ClosePrinter(hPrinter)
            Catch
            End Try
        End Try
        Return DriverName
    End Function

    ''' <summary>
    ''' Returns the driver name of the named printer from a PRINTER_INFO_2 read with GetPrinter, or
    ''' an empty string when opening or reading fails. It uses the same two-call pattern: first a
    ''' zero buffer to learn lBytesNeeded, then a buffer of exactly that size.
    ''' </summary>
    Public Shared Function getDriverNameForPrinter(ByVal sPrinterName As String) As String
        Dim pc, pl, ps, pf, pd, pt, pp, pr, pdt, pa As String
        Dim DriverName As String = ""
        Dim hPrinter As IntPtr = Nothing
        Dim RtnCode As Integer
        Dim pi As New PRINTER_INFO_2
        Dim lBytesNeeded As Integer
        Dim dfs As Integer
        Dim DefaultPrinterDefaults As New PRINTER_DEFAULTS
        Dim pIcopy As IntPtr
        Dim pInfo As New PRINTER_INFO_2
        Dim retcode As Integer
        Try
            RtnCode = OpenPrinter(sPrinterName, hPrinter, DefaultPrinterDefaults)
            If RtnCode = 0 Then
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If
            ' Get the # of bytes need to return information on this printer
            RtnCode = GetPrinter(hPrinter, 2, pIcopy, 0, lBytesNeeded)
            ' The first call's return value is not checked; lBytesNeeded alone sets the buffer
            ' size.
            pIcopy = Marshal.AllocCoTaskMem(lBytesNeeded)
            RtnCode = GetPrinter(hPrinter, 2, pIcopy, lBytesNeeded, lBytesNeeded)
            If RtnCode = 0 Then
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If
            pInfo = CType(Marshal.PtrToStructure(pIcopy, GetType(PRINTER_INFO_2)), PRINTER_INFO_2)

            ' Strings are read as UTF-16 to match the wide GetPrinterW entry point.
            pc = Marshal.PtrToStringUni(pInfo.pServerName)
            ps = Marshal.PtrToStringUni(pInfo.pPrinterName)
            pp = Marshal.PtrToStringUni(pInfo.pShareName)
            pt = Marshal.PtrToStringUni(pInfo.pPortName)
            DriverName = Marshal.PtrToStringUni(pInfo.pDriverName)
            pd = Marshal.PtrToStringUni(pInfo.pComment)
            pl = Marshal.PtrToStringUni(pInfo.pLocation)
            pf = Marshal.PtrToStringUni(pInfo.pSepFile)
            pr = Marshal.PtrToStringUni(pInfo.pPrintProcessor)
            pdt = Marshal.PtrToStringUni(pInfo.pDatatype)
            pa = Marshal.PtrToStringUni(pInfo.pParameters)
            ' Freed only after every string has been copied, since each pointer in pInfo points
            ' into this buffer.
            Marshal.FreeCoTaskMem(pIcopy)
            retcode = ClosePrinter(hPrinter)
        Catch ex As Exception
            Try
                retcode = ClosePrinter(hPrinter)
            Catch
            End Try
        End Try
        Return DriverName
    End Function

    ''' <summary>
    ''' Passed by reference to OpenPrinter; a New instance has all three fields at zero.
    ''' </summary>
    Public Structure PRINTER_DEFAULTS
        Dim pDatatype As Integer
        Dim pDevMode As Integer
        Dim DesiredAccess As Integer
    End Structure

    ''' <summary>
    ''' Sequential layout lets PtrToStructure map the fields in declaration order onto the native
    ''' level-2 record; the pointer fields point into the caller's buffer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Private Structure PRINTER_INFO_2
        Dim pServerName As IntPtr
        Dim pPrinterName As IntPtr
        Dim pShareName As IntPtr
        Dim pPortName As IntPtr
        Dim pDriverName As IntPtr
        Dim pComment As IntPtr
        Dim pLocation As IntPtr
        Dim pDevMode As IntPtr
        Dim pSepFile As IntPtr
        Dim pPrintProcessor As IntPtr
        Dim pDatatype As IntPtr
        Dim pParameters As IntPtr
        Dim pSecurityDescriptor As IntPtr
        Dim Attributes As Integer
        Dim Priority As Integer
        Dim DefaultPriority As Integer
        Dim StartTime As Integer
        Dim UntilTime As Integer
        Dim Status As Integer
        Dim cJobs As Integer
        Dim AveragePPM As Integer
    End Structure

    ''' <summary>
    ''' Sequential layout places pDriverPath in the fourth pointer-sized slot of the buffer returned
    ''' at level 2.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Private Structure DRIVER_INFO_2
        Dim cVersion As IntPtr
        Dim pName As IntPtr
        Dim pEnvironment As IntPtr
        Dim pDriverPath As IntPtr
        Dim pDatafile As IntPtr
        Dim pConfigFile As IntPtr
    End Structure

    ''' <summary>
    ''' A non-zero return means success. SetLastError lets callers build a Win32Exception from
    ''' GetLastWin32Error.
    ''' </summary>
    <DllImport("winspool.drv", EntryPoint:="GetPrinterW", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function GetPrinter(ByVal hPrinter As IntPtr, ByVal Level As Integer, ByVal pPrinter As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer) As Integer
    End Function

    ''' <summary>
    ''' ANSI OpenPrinterA; a zero return means the printer could not be opened.
    ''' </summary>
    Public Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" (ByVal pPrinterName As String, ByRef hPrinter As IntPtr, ByRef pDefault As PRINTER_DEFAULTS) As Integer

    <DllImport("winspool.drv", EntryPoint:="ClosePrinter", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Integer
    End Function

    <DllImport("winspool.drv", EntryPoint:="GetPrinterDriverA", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> Public Shared Function GetPrinterDriver(ByVal hPrinter As IntPtr, ByVal pEnvironment As IntPtr, ByVal Level As Integer, ByVal pDriverInfo As IntPtr, ByVal cdBuf As Integer, ByRef pcbNeeded As Integer) As Integer
    End Function

    ''' <summary>
    ''' Refreshes this instance for the printer currently chosen in its source document.
    ''' </summary>
    Private Sub updateHardMargins()
        updateHardMargins(Me)
    End Sub

    ''' <summary>
    ''' Fills the margin, area and paper fields for the document's current printer. It returns at
    ''' once when printerName already equals cachedPrinterName, so repeated property reads cost
    ''' nothing. Otherwise it copies the first matching knownPrinters entry, and only when none
    ''' matches does it query the printer, add a detached copy to knownPrinters, and save the file
    ''' if the query found a real resolution. Errors go to Debugger.errorOut with the last printer
    ''' name and step reached.
    ''' </summary>
    Private Shared Sub updateHardMargins(ByRef PrinterSpecToUpdate As PrinterSpecs)
        ' Marks the last step reached, so the error report shows where in the sequence the failure
        ' happened.
        Dim dbgErrloc As Integer = 0
        Dim dbgStrloc As String = ""
        Try
            dbgErrloc = 1

            ' Instances built with Nothing, such as the knownPrinters entries, have no document.
            ' Reading a margin getter on one of them shows this message and then returns the
            ' stored value.
            If PrinterSpecToUpdate.SourcePrintDocument Is Nothing Then
                MsgBox("Error: UpdateHardMargins can not be called when no source PrintDocument exists", MsgBoxStyle.Critical)
                Return
            End If
            ' printerName records which printer the fields were last filled for. If the document
            ' moves from printer A to printer B, cachedPrinterName becomes B while printerName is
            ' still A, so a refresh runs.
            If PrinterSpecToUpdate.printerName = PrinterSpecToUpdate.cachedPrinterName Then
                Return
            Else
                PrinterSpecToUpdate.printerName = PrinterSpecToUpdate.cachedPrinterName
            End If

            dbgErrloc = 2
            '
            'first look it up in the collection of already known printer specs
            '
            If knownPrinters IsNot Nothing Then
                ' The first match wins; a later duplicate entry with the same name is never read.
                For Each p As PrinterSpecs In knownPrinters
                    If p.printerName = PrinterSpecToUpdate.printerName Then
                        PrinterSpecToUpdate.mBottom = p.mBottom
                        PrinterSpecToUpdate.mTop = p.mTop
                        PrinterSpecToUpdate.mLeft = p.mLeft
                        PrinterSpecToUpdate.mRight = p.mRight
                        PrinterSpecToUpdate.mPrintableAreaHeight = p.mPrintableAreaHeight
                        PrinterSpecToUpdate.mPrintableAreaWidth = p.mPrintableAreaWidth

                        dbgErrloc = 3

                        ' Read through the non-refreshing properties, so this cannot recurse into
                        ' updateHardMargins.
                        PrinterSpecToUpdate.mPaperSizes = p.PaperSizes
                        PrinterSpecToUpdate.mDefaultPaperSize = p.DefaultPaperSize
                        Return
                    End If
                Next
            End If
            '
            'Given max papersize, subtract off the boundaries (pre-printed margins of page).
            Dim hardMarginsUpdated As Boolean
            dbgErrloc = 4
            ' Fills PrinterSpecToUpdate directly and returns True only when both resolutions were
            ' positive.
            hardMarginsUpdated = PrinterSpecs.updateHardMarginsFromPrinter(PrinterSpecToUpdate)
            dbgErrloc = 5
            ' A separate instance with no document is stored, so later refreshes of this instance,
            ' which overwrite its fields, leave the cache entry untouched.
            Dim effectivePrinterInfo As PrinterSpecs = New PrinterSpecs(Nothing)
            effectivePrinterInfo.printerName = PrinterSpecToUpdate.printerName
            dbgStrloc = effectivePrinterInfo.printerName
            effectivePrinterInfo.mBottom = PrinterSpecToUpdate.mBottom
            effectivePrinterInfo.mTop = PrinterSpecToUpdate.mTop
            effectivePrinterInfo.mLeft = PrinterSpecToUpdate.mLeft
            effectivePrinterInfo.mRight = PrinterSpecToUpdate.mRight
            effectivePrinterInfo.mPrintableAreaHeight = PrinterSpecToUpdate.mPrintableAreaHeight
            effectivePrinterInfo.mPrintableAreaWidth = PrinterSpecToUpdate.mPrintableAreaWidth
            effectivePrinterInfo.mPaperSizes = PrinterSpecToUpdate.mPaperSizes
            effectivePrinterInfo.mDefaultPaperSize = PrinterSpecToUpdate.mDefaultPaperSize
            effectivePrinterInfo.mPaperSizes = PrinterSpecToUpdate.mPaperSizes
            dbgErrloc = 6
            ' Can still be Nothing if loadKnownPrinters stopped after clearing it.
            If knownPrinters Is Nothing Then
                knownPrinters = New Collection
            End If
            knownPrinters.Add(effectivePrinterInfo)
            dbgErrloc = 7
            ' Fallback values from a non-positive resolution or from the error handler are kept in
            ' memory but trigger no save. Any later save writes the whole collection, including
            ' them, whichever instance it is called on.
            If hardMarginsUpdated = True Then
                effectivePrinterInfo.saveKnownPrinters()
            End If
        Catch ex As Exception
            Debugger.errorOut("PrinterSpec:updateHardMargins()" & "-" & dbgStrloc & "-" & dbgErrloc, False, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Measures the document's printer through a measurement Graphics and GetDeviceCaps, stores
    ''' margins and area in thousandths of an inch, and copies the printer's paper list and default
    ''' paper size. Returns True when both resolutions were positive. With On Error, a runtime error
    ''' jumps to the handler at the end: error number 5 resets to letter-sized defaults without a
    ''' message, and other errors are reported with the fields left as far as they got.
    ''' </summary>
    Public Shared Function updateHardMarginsFromPrinter(ByRef PrinterSpecToUpdate As PrinterSpecs) As Boolean
        On Error GoTo premature_termination

        If PrinterSpecToUpdate.SourcePrintDocument Is Nothing Then
            MsgBox("Error: UpdateHardMargins can not be called when no source PrintDocument exists", MsgBoxStyle.Critical)
            Return False
        End If
        '
        'Create a GDI context
        '
        PrinterSpecToUpdate.printerName = PrinterSpecToUpdate.cachedPrinterName
        Dim hdc As IntPtr
        ' The Graphics belongs to the printer chosen in the document's settings, so the
        ' capabilities describe that printer; its hdc is released before the Graphics is disposed.
        Dim gr As System.Drawing.Graphics = PrinterSpecToUpdate.SourcePrintDocument.PrinterSettings.CreateMeasurementGraphics()
        hdc = gr.GetHdc

        '
        'Given max papersize, subtract off the boundaries (pre-printed margins of page).
        '
        Dim PhysicalWidth As Single
        Dim PhysicalHeight As Single
        Dim nPhysicalOffsetX As Single
        Dim nPhysicalOffsetY As Single


        '
        ' (this is the Maximum size paper that the printer can feed)
        PhysicalWidth = Convert.ToSingle(GetDeviceCaps(hdc, PHYSICALWIDTH))
        PhysicalHeight = Convert.ToSingle(GetDeviceCaps(hdc, PHYSICALHEIGHT))


        ' The offset of the printable area from the origin of the physial page.
        nPhysicalOffsetX = Convert.ToSingle(GetDeviceCaps(hdc, PHYSICALOFFSETX))
        nPhysicalOffsetY = Convert.ToSingle(GetDeviceCaps(hdc, PHYSICALOFFSETY))

        ' Get the resolution of the printer in dpi.
        Dim horzDPI As Single
        Dim vertDPI As Single
        horzDPI = Convert.ToSingle(GetDeviceCaps(hdc, LOGPIXELSX))
        vertDPI = Convert.ToSingle(GetDeviceCaps(hdc, LOGPIXELSY))

        Dim PrintableAreaWidth As Single
        Dim PrintableAreaHeight As Single
        PrintableAreaWidth = Convert.ToSingle(GetDeviceCaps(hdc, HORZRES))
        PrintableAreaHeight = Convert.ToSingle(GetDeviceCaps(hdc, VERTRES))

        '
        'Set the Margins from 
        ' (this implies that the printer may require different 
        '   size labels to have different top or left margins.
        '
        If (horzDPI > 0 And vertDPI > 0) Then
            ' Pixels divided by dpi, times 1000, gives thousandths of an inch. At 600 dpi, a
            ' horizontal offset of 150 pixels gives mLeft 250, and a physical height of 6600
            ' pixels gives mPrintableAreaHeight 11000.
            PrinterSpecToUpdate.mLeft = CInt(((nPhysicalOffsetX / horzDPI) * 1000))
            PrinterSpecToUpdate.mTop = CInt(((nPhysicalOffsetY / vertDPI) * 1000))
            ' The stored printable height and width are the full physical page, not the
            ' HORZRES/VERTRES area; the part the printer cannot reach is carried by the four
            ' margins.
            PrinterSpecToUpdate.mPrintableAreaHeight = CInt(((PhysicalHeight / vertDPI) * 1000))
            ' Printers whose name contains this text, compared without regard to case, get a fixed
            ' width instead of the measured one.
            If InStr(PrinterSpecToUpdate.printerName, "EASYCODE", CompareMethod.Text) > 0 Then
                PrinterSpecToUpdate.mPrintableAreaWidth = 4650
            Else
                PrinterSpecToUpdate.mPrintableAreaWidth = CInt(((PhysicalWidth / horzDPI) * 1000))
            End If
            '
            '  assume that the unit of measurement is uni.  The printer needs loading in uni anyway and the physical Width and offset
            '  left exist as uni, not mili's (right?);
            '
            '
            'note that the printable area in uni should be *equal* to the size of the biggest label that fits on the biggest 
            '   paper size that the printer can handle without changing margins.
            PrinterSpecToUpdate.mRight = CInt(((((PhysicalWidth - nPhysicalOffsetX) - PrintableAreaWidth) / horzDPI) * 1000))
            PrinterSpecToUpdate.mBottom = CInt(((((PhysicalHeight - nPhysicalOffsetY) - PrintableAreaHeight) / vertDPI) * 1000))
        Else
            '
            'Set everything to 0 - if we don't know the specs of the printer.
            '
            PrinterSpecToUpdate.mLeft = 0
            PrinterSpecToUpdate.mTop = 0
            PrinterSpecToUpdate.mRight = 0
            PrinterSpecToUpdate.mBottom = 0
            PrinterSpecToUpdate.mPrintableAreaWidth = 8500
            PrinterSpecToUpdate.mPrintableAreaHeight = 11000
            MsgBox("Unable to retrieve the specifications of " & PrinterSpecToUpdate.printerName & " automatically." & Chr(13) & "(GetDeviceCaps of printer resolution did not returned a positive number.)" & Chr(13) & "Please input values manually.", MsgBoxStyle.Information, "Error quering printer properties")
        End If
        '
        'Cleanup GDI
        '
        gr.ReleaseHdc(hdc)
        gr.Dispose()
        ' Paper data comes from the document's settings in both branches, so even the fallback
        ' keeps the printer's real paper list.
        PrinterSpecToUpdate.mPaperSizes = PrinterSpecToUpdate.SourcePrintDocument.PrinterSettings.PaperSizes
        PrinterSpecToUpdate.mDefaultPaperSize = PrinterSpecToUpdate.SourcePrintDocument.PrinterSettings.DefaultPageSettings.PaperSize
        ' The explicit Return keeps a successful run from falling into the error handler below.
        Return (horzDPI > 0 And vertDPI > 0)
premature_termination:
        ' Error number 5 gets silent defaults. PaperSize uses hundredths of an inch, so 850 by
        ' 1100 matches the 8500 by 11000 area in thousandths.
        If (Err.Number = 5) Then
            PrinterSpecToUpdate.mLeft = 0
            PrinterSpecToUpdate.mTop = 0
            PrinterSpecToUpdate.mRight = 0
            PrinterSpecToUpdate.mBottom = 0
            PrinterSpecToUpdate.mPrintableAreaWidth = 8500
            PrinterSpecToUpdate.mPrintableAreaHeight = 11000

            PrinterSpecToUpdate.mPaperSizes = PrintOptions.NoPrinterPaperSizes
            PrinterSpecToUpdate.mDefaultPaperSize = New PaperSize("Letter (8.5 x 11 in.)", 850, 1100)
        Else
            Debugger.errorOut("PrinterSpecs:updateHardMarginsFromPrinter", False, True, 0, Nothing)
        End If
        ' Both handler branches return False, so updateHardMargins does not save this result.
        Return False

    End Function

    ''' <summary>
    ''' Assigned only through set_SourcePrintDocument from the constructor; it stays Nothing for
    ''' instances built with Nothing, which blocks every refresh of them.
    ''' </summary>
    Private mySourcePrintDocument As PrintDocument
    Private ReadOnly Property SourcePrintDocument() As PrintDocument
        Get
            Return mySourcePrintDocument
        End Get
    End Property

    ''' <summary>
    ''' Stores the document and its current printer name only when that name differs from
    ''' cachedPrinterName. When the names are equal, nothing is stored.
    ''' </summary>
    Private Sub set_SourcePrintDocument(ByRef value As PrintDocument)
        If value Is Nothing Then Return
        Dim tmppn As String = value.PrinterSettings.PrinterName
        If Not Me.cachedPrinterName = tmppn Then
            Me.cachedPrinterName = tmppn
            mySourcePrintDocument = value
        End If
    End Sub
    ''' <summary>
    ''' The printer the fields were last filled for. It serves as the lookup key in knownPrinters
    ''' and as the PrinterName attribute in the XML.
    ''' </summary>
    Private printerName As String
    Private mcachedPrinterName As String = ""
    ''' <summary>
    ''' Public, so a caller can set it directly. The next property read then looks up the cache
    ''' under that name, although a fresh measurement still uses the document's own printer
    ''' settings.
    ''' </summary>
    Public Property cachedPrinterName() As String
        Get
            Return mcachedPrinterName
        End Get
        Set(ByVal value As String)
            mcachedPrinterName = value
        End Set
    End Property


    ''' <summary>
    ''' Shared VB Collection of document-less PrinterSpecs, filled from the file by the first
    ''' constructor call and extended as printers are measured or loaded; lookups take the first
    ''' entry whose name matches.
    ''' </summary>
    Public Shared knownPrinters As Collection
    Private PrinterSpecsOutThere As Integer

    ''' <summary>
    ''' Binds the instance to a document and loads the cache file when knownPrinters is still
    ''' Nothing. It measures straight away only when there is a document,
    ''' WMIFunctions.isSpoolerRuning returns True, and at least one printer is installed. The And
    ''' operators evaluate every operand, so the spooler check runs even without a document.
    ''' </summary>
    Public Sub New(ByRef sourcePrintDocumentToUse As PrintDocument)
        On Error GoTo premature_termination
        Me.set_SourcePrintDocument(sourcePrintDocumentToUse)
        If knownPrinters Is Nothing Then
            Me.loadKnownPrinters()
        End If
        If (Not SourcePrintDocument Is Nothing) And (WMIFunctions.isSpoolerRuning() = True And System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0) Then
            Me.updateHardMargins()
        End If
        Exit Sub
premature_termination:
        ' Any error is reported, and the instance is left as far as it was set up.
        Debugger.errorOut("PrinterSpecs:New", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Element name for the printer list in XML; loadKnownPrinters accepts only child elements
    ''' whose local name equals it.
    ''' </summary>
    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property

    Private Const mNodeName As String = "PrinterSecs"
    ' Returns a set of the controls bookmark settings.  You can take this information
    ' and later use it to restore the settings using set_bluePrint() 
    Public WriteOnly Property blueprint() As XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            ' Set the control to fit the specs of Value
            On Error GoTo premature_termination
            ' Entries are appended, never replaced, so a printer listed twice in the XML ends up
            ' twice and only the first copy is ever found.
            If knownPrinters Is Nothing Then
                knownPrinters = New Collection()
            End If
            Dim n As XmlNode
            Dim i As Integer
            ' Names are compared in upper case, so element and attribute names match without
            ' regard to case.
            If UCase(Value.Name) = UCase(NodeName) Then
                ' Try to figure out what value Node to use by
                '   going up through the entire list until we've either
                '   located an exact match, or have "gone up to"
                '   the first match.
                For Each n In Value.ChildNodes
                    Dim printerNode As XmlNode = n
                    If UCase(printerNode.Name) = UCase("Printer") Then
                        ' A bare instance with no document. Its constructor does not reload the
                        ' file, because knownPrinters was made non-Nothing above.
                        Dim loadedPrinter As New PrinterSpecs(Nothing)
                        ' CInt throws on a non-numeric value; that jumps to the handler and stops
                        ' the load, and printers added before it stay in the collection.
                        For i = 0 To printerNode.Attributes.Count - 1
                            Select Case UCase(printerNode.Attributes(i).Name)
                                Case UCase("PrinterName")
                                    loadedPrinter.printerName = printerNode.Attributes(i).Value
                                Case UCase("minBottomMargin")
                                    loadedPrinter.mBottom = CInt(printerNode.Attributes(i).Value)
                                Case UCase("minTopMargin")
                                    loadedPrinter.mTop = CInt(printerNode.Attributes(i).Value)
                                Case UCase("minLeftMargin")
                                    loadedPrinter.mLeft = CInt(printerNode.Attributes(i).Value)
                                Case UCase("minRightMargin")
                                    loadedPrinter.mRight = CInt(printerNode.Attributes(i).Value)
                                Case UCase("PrintableAreaHeight")
                                    loadedPrinter.mPrintableAreaHeight = CInt(printerNode.Attributes(i).Value)
                                Case UCase("PrintableAreaWidth")
                                    loadedPrinter.mPrintableAreaWidth = CInt(printerNode.Attributes(i).Value)

                                Case Else
                                    ' An unknown attribute is reported, but the printer is still
                                    ' loaded with the other values.
                                    MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & printerNode.Attributes(i).Name)

                            End Select
                        Next
                        '
                        ' Extract PaperSizes
                        '
                        Dim myPaperCollection As New Collection
                        Dim CurrentPaper As XmlNode
                        ' Every child of a Printer element is read as a paper whatever its name,
                        ' and attributes other than the four known ones are skipped without a
                        ' message.
                        For Each CurrentPaper In printerNode.ChildNodes
                            Dim nxtPaperName As String = ""
                            Dim nxtPaperSizeH As Integer = 0
                            Dim nxtPaperSizeW As Integer = 0
                            Dim nxtDefault As Boolean = False
                            For i = 0 To CurrentPaper.Attributes.Count - 1
                                Select Case UCase(CurrentPaper.Attributes(i).Name)
                                    Case Is = "PAPERNAME"
                                        nxtPaperName = CurrentPaper.Attributes(i).Value
                                    Case Is = "WIDTH"
                                        nxtPaperSizeW = CInt(CurrentPaper.Attributes(i).Value)
                                    Case Is = "HEIGHT"
                                        nxtPaperSizeH = CInt(CurrentPaper.Attributes(i).Value)
                                    Case Is = "DEFAULT"
                                        nxtDefault = CBool(CurrentPaper.Attributes(i).Value)
                                End Select
                            Next
                            ' A paper is kept only with a name and non-zero width and height; a
                            ' Paper element without a Height attribute is skipped even if it is
                            ' marked Default.
                            If nxtPaperName <> "" And nxtPaperSizeW <> 0 And nxtPaperSizeH <> 0 Then
                                myPaperCollection.Add(New PaperSize(nxtPaperName, nxtPaperSizeW, nxtPaperSizeH))
                                If nxtDefault = True Then
                                    ' When several papers are marked Default, the last one wins.
                                    loadedPrinter.mDefaultPaperSize = New PaperSize(nxtPaperName, nxtPaperSizeW, nxtPaperSizeH)
                                End If
                            End If
                        Next
                        ' PaperSizeCollection takes an array, so the VB Collection is copied into
                        ' one; with no valid papers mPaperSizes stays Nothing.
                        If myPaperCollection.Count > 0 Then
                            Dim myPapers(myPaperCollection.Count - 1) As PaperSize
                            '
                            ' createt a PaperSetting Collection object:
                            '
                            i = 0
                            For Each p As PaperSize In myPaperCollection
                                myPapers(i) = p
                                i += 1
                            Next
                            loadedPrinter.mPaperSizes = New PrinterSettings.PaperSizeCollection(myPapers)

                        End If
                        '
                        'add a new printer to list
                        '
                        knownPrinters.Add(loadedPrinter)


                    Else
                        ' Children other than Printer are reported and skipped.
                        MsgBox(Me.NodeName & " was unable to parse " & printerNode.InnerXml & " FOR " & printerNode.Name & " NODE")

                    End If
                    printerNode = Nothing
                Next
            Else
                MsgBox(Me.NodeName & "'Printers' was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")

            End If
            Exit Property
premature_termination:
            Debugger.errorOut("StockDefn:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Builds one mNodeName element holding a Printer element for each knownPrinters entry, with
    ''' the six numeric fields as attributes and one Paper child for each paper size. It appends
    ''' this element to parentNode and returns it. The default paper is matched by name, so every
    ''' paper with that name gets the Default attribute. A later call on the same parent appends a
    ''' second copy.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode Implements Iblueprint.bluePrint
        Get
            ' Now Fill in the values for what members of the 
            '   Node to blueprint:
            On Error GoTo premature_termination
            ' Nodes must be created by the parent's own document to be appended to it.
            Dim ownerDoc As XmlDocument = parentNode.OwnerDocument
            Dim retValue As XmlNode = ownerDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

            Dim printerIterator As PrinterSpecs
            ' Reads each entry's fields directly instead of the margin properties, so entries
            ' without a document trigger neither a refresh nor a message box.
            For Each printerIterator In knownPrinters
                Dim aPrinter As XmlNode = ownerDoc.CreateNode(XmlNodeType.Element, "Printer", "")
                Dim anAttr As XmlAttribute
                anAttr = ownerDoc.CreateAttribute("PrinterName")
                anAttr.Value = printerIterator.printerName
                aPrinter.Attributes.Append(anAttr)
                anAttr = ownerDoc.CreateAttribute("minBottomMargin")
                anAttr.Value = printerIterator.mBottom
                aPrinter.Attributes.Append(anAttr)
                anAttr = ownerDoc.CreateAttribute("minTopMargin")
                anAttr.Value = printerIterator.mTop
                aPrinter.Attributes.Append(anAttr)
                anAttr = ownerDoc.CreateAttribute("minLeftMargin")
                anAttr.Value = printerIterator.mLeft
                aPrinter.Attributes.Append(anAttr)
                anAttr = ownerDoc.CreateAttribute("minRightMargin")
                anAttr.Value = printerIterator.mRight
                aPrinter.Attributes.Append(anAttr)
                anAttr = ownerDoc.CreateAttribute("PrintableAreaHeight")
                anAttr.Value = printerIterator.mPrintableAreaHeight
                aPrinter.Attributes.Append(anAttr)
                anAttr = ownerDoc.CreateAttribute("PrintableAreaWidth")
                anAttr.Value = printerIterator.mPrintableAreaWidth
                aPrinter.Attributes.Append(anAttr)
                Dim nextPaperType As Printing.PaperSize
                ' Entries loaded without any valid paper have no PaperSizes and get no Paper
                ' children.
                If printerIterator.PaperSizes IsNot Nothing Then
                For Each nextPaperType In printerIterator.PaperSizes
                    Dim nextPaperID As XmlNode = ownerDoc.CreateNode(XmlNodeType.Element, "Paper", "")
                    anAttr = ownerDoc.CreateAttribute("PaperName")
                    anAttr.Value = nextPaperType.PaperName
                    nextPaperID.Attributes.Append(anAttr)
                    anAttr = ownerDoc.CreateAttribute("Width")
                    anAttr.Value = CStr(nextPaperType.Width)
                    nextPaperID.Attributes.Append(anAttr)
                    anAttr = ownerDoc.CreateAttribute("Height")
                    anAttr.Value = CStr(nextPaperType.Height)
                    nextPaperID.Attributes.Append(anAttr)
                    If Not printerIterator.DefaultPaperSize Is Nothing AndAlso nextPaperType.PaperName = printerIterator.DefaultPaperSize.PaperName Then
                        anAttr = ownerDoc.CreateAttribute("Default")
                        anAttr.Value = CStr(True)
                        nextPaperID.Attributes.Append(anAttr)
                    End If
                    aPrinter.AppendChild(nextPaperID)
                Next
                End If
                retValue.AppendChild(aPrinter)

            Next
            ownerDoc = Nothing
            parentNode.AppendChild(retValue)

            Return retValue
' After an error, the getter reports it and ends without a Return, so the caller receives Nothing.
premature_termination:
            Debugger.errorOut("StockDefn:bluePrint", False, True, 0, Nothing)
        End Get

    End Property

    ''' <summary>
    ''' Writes the whole shared collection to printerInfo.xml, whichever instance it is called on.
    ''' The file has a Known_Printers root with a version attribute and one mNodeName child from
    ''' bluePrint, the shape that loadKnownPrinters reads back.
    ''' </summary>
    Public Sub saveKnownPrinters()
        On Error GoTo premature_termination
        Dim appFolder As String = "MidaDex"
        ' The cache file is Documents\MidaDex Labels\printerInfo.xml; the folder is created on
        ' the first save.
        Dim DirectoryWhereTemplatesAreSaved As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), appFolder & " Labels"))
        If DirectoryWhereTemplatesAreSaved.Exists = False Then DirectoryWhereTemplatesAreSaved.Create()

        Dim fileWhereTemplateIsSaved As String = System.IO.Path.Combine(DirectoryWhereTemplatesAreSaved.FullName, "printerInfo.xml")
        Dim tmp As XmlDocument = New System.Xml.XmlDocument
        Dim tempNode As XmlNode
        tmp.CreateNode(XmlNodeType.Element, "Document", "")
        Dim parent As XmlNode = tmp.CreateElement("Known_Printers")
        Dim aversion As XmlAttribute
        aversion = tmp.CreateAttribute("version")
        aversion.Value = PrinterSpecs.currentVersion
        parent.Attributes.Append(aversion)
        ' bluePrint appends its element to parent, so parent's OuterXml below contains every
        ' printer.
        tempNode = Me.bluePrint(parent)
        Dim DocOuterLocal As System.IO.StreamWriter
        ' Opening an existing hidden file with StreamWriter fails, so the old hidden copy is
        ' deleted before the new one is written.
        System.IO.File.Delete(fileWhereTemplateIsSaved)
        DocOuterLocal = New System.IO.StreamWriter(fileWhereTemplateIsSaved)
        ' Only the element's OuterXml is written, not a whole document, so the XML declaration is
        ' added by hand.
        DocOuterLocal.Write("<?xml version=" & Chr(34) & "1.0" & Chr(34) & "?>" & parent.OuterXml)
        DocOuterLocal.Flush()
        DocOuterLocal.Close()
        DocOuterLocal = Nothing
        ' Hidden only after it has been written and closed, ready for the next delete-and-rewrite.
        System.IO.File.SetAttributes(fileWhereTemplateIsSaved, IO.FileAttributes.Hidden)
        tempNode = Nothing
        parent = Nothing
        aversion = Nothing
        tmp = Nothing

        Exit Sub
premature_termination:
        Debugger.errorOut("PrinterSpecs:saveToFile", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds knownPrinters from the cache file. The result is an empty collection when the file
    ''' is missing or its version is below currentVersion; otherwise it holds the entries the
    ''' blueprint setter makes for each mNodeName child. Only an xml declaration and a
    ''' Known_Printers element are allowed at the top level, and anything else shows a message and
    ''' stops. The collection is cleared first, so a load that stops before any printer list is read
    ''' leaves it Nothing.
    ''' </summary>
    Public Sub loadKnownPrinters()

        On Error GoTo premature_termination
        knownPrinters = Nothing
        Dim appFolder As String = "MidaDex"
        Dim DirectoryWhereTemplatesAreSaved As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), appFolder & " Labels"))
        Dim fileWhereTemplateIsSaved As String = System.IO.Path.Combine(DirectoryWhereTemplatesAreSaved.FullName, "printerInfo.xml")
        If System.IO.File.Exists(fileWhereTemplateIsSaved) = False Then
            knownPrinters = New Collection
            Exit Sub
        End If
        ' If the file exists, fill it to the calling control
        ' (destroy the control currently content, if any)
        '' Only run the routine if the file exists
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        '' just a quick check to make sure that the nodeNames for each "Document" parentNode have the same name as OUR name (PrinterSpecs, whatever
        Dim printerInfoDoc As XmlDataDocument = New XmlDataDocument
        Dim allPrinterDataNode As XmlNodeList
        Dim tmpnode As XmlNode
        Dim fileVersion As Integer
        ' With no resolver, the load fetches no external resources such as a DTD.
        printerInfoDoc.XmlResolver = Nothing
        printerInfoDoc.Load(fileWhereTemplateIsSaved)
        ' The declaration appears as a child node named xml, which is why that name is let through
        ' below.
        allPrinterDataNode = printerInfoDoc.ChildNodes
        For i = 0 To allPrinterDataNode.Count - 1
            If Not (allPrinterDataNode.Item(i).Name = "Known_Printers") Then
                If Not (allPrinterDataNode.Item(i).Name = "xml") Then
                    MsgBox("PrinterSpecsError=Can't Read: " & allPrinterDataNode.Item(i).Name)
                    Exit Sub
                End If
            Else
                tmpnode = allPrinterDataNode.Item(i)
                For k = 0 To tmpnode.Attributes.Count - 1
                    Select Case tmpnode.Attributes(k).Name
                        Case Is = "version"
                            ' A missing version attribute leaves fileVersion at 0, which counts as
                            ' outdated.
                            fileVersion = CInt(tmpnode.Attributes(k).Value)
                    End Select
                Next
                ' For example, a file written with version 3 is dropped whole, and each printer is
                ' measured again on first use.
                If fileVersion < PrinterSpecs.currentVersion Then
                    'empty knownprinters
                    knownPrinters = New Collection
                    Exit Sub
                End If
                For j = 0 To tmpnode.ChildNodes.Count - 1
                    If tmpnode.ChildNodes(j).LocalName = NodeName Then
                        ' Assigning the setter appends this node's printers to knownPrinters,
                        ' creating the collection if it is Nothing.
                        Me.blueprint = allPrinterDataNode.Item(i).ChildNodes(j)
                    Else
                        MsgBox("PrinterSpecsError=Can't Read: " & tmpnode.ChildNodes(j).Name)
                        Exit Sub
                    End If

                Next
            End If
        Next
        allPrinterDataNode = Nothing
        printerInfoDoc = Nothing
        Exit Sub
premature_termination:
        ' Errors while loading or parsing, including CInt failures, end here with knownPrinters
        ' holding whatever was added so far.
        Debugger.errorOut("StockDefn:loadFromFile - Corrupt Stock Definition File", False, True, 0, Nothing)
    End Sub


End Class
