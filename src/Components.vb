' Holds the program's startup path and shared helpers. Main shows the splash screen, writes
' machine-wide registry settings when the user is an administrator, parses the command line and
' runs the main form with any file path it collected. The alignment helpers measure a label's
' drawn text with MeasureDisplayStringWidth, so that controls line up with the visible text rather
' than with the label's box, and keep the gap set by ConstantGapSizeBetweenControls. Per-user
' preferences and the recent-file list live under one current-user registry key, which each
' accessor opens or creates and then closes. isWin8 and getWindowsBorderWidth keep their first
' answer in shared fields.
Option Strict On
Option Explicit On
Imports System.IO
Imports Microsoft.Win32

Public Class MidaDexApp

    ''' <summary>
    ''' Pixel gap that the alignment helpers below add between a label's text and the control beside
    ''' it.
    ''' </summary>
    Public Shared ConstantGapSizeBetweenControls As Integer = 4
    ''' <summary>
    ''' Created when the class is first used, so Main can show it before any other startup work
    ''' runs.
    ''' </summary>
    Public Shared MidaDexSplashScreen As New frmSplash
#Region "Handle Documents"

#End Region

    Private Shared Sub forceErrorForTestingPurposes()
        ' Any error raised below jumps to errorCondition and is reported through errorOut.
        On Error GoTo errorCondition

        'will throw an error of frmSplash is NOT found or compiled.
        MidaDexSplashScreen.Show()
        ' Exit before the label so the normal path does not fall into the error handler.
        Exit Sub
errorCondition:
        errorOut("MidaDexApp:forceErrorForTestingPurposes", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Returns the pixel width of the text as drawn, rather than the width of the control that
    ''' holds it.
    ''' </summary>
    Public Shared Function MeasureDisplayStringWidth(ByVal graphics As Graphics, ByVal text As String, ByVal font As System.Drawing.Font) As Integer
        ' An empty string returns 1 instead of being measured, which also avoids a character range
        ' of length zero.
        If text.Length = 0 Then
            Return 1
        End If
        Dim format As New System.Drawing.StringFormat
        ' A 1000 by 1000 layout box gives the text room to lay out on one line before it is
        ' measured.
        Dim rect As New RectangleF(0, 0, 1000, 1000)
        ' One range spanning every character gives back a single region that covers the whole
        ' string.
        Dim ranges() As CharacterRange = {New CharacterRange(0, text.Length)}
        Dim regions() As Region = New Region(0) {}

        format.SetMeasurableCharacterRanges(ranges)

        regions = graphics.MeasureCharacterRanges(text, font, rect, format)
        rect = regions(0).GetBounds(graphics)

        ' The right edge plus one, rounded by CInt. For example, a right edge of 37.4 becomes
        ' 38.4, which rounds to 38.
        Return CInt(rect.Right + 1.0F)
    End Function
    ''' <summary>
    ''' Moves a label so its visible text starts at the setter control's left edge, by taking away
    ''' the blank space the label leaves before its text.
    ''' </summary>
    Public Shared Sub alignLabelLeftWithControl(ByVal ControlToSet As Label, ByVal SetterControl As System.Windows.Forms.Control)
        Dim alignOffset As Integer = 0
        ' For a fixed-width, right-aligned label, all the spare width lies before the text. With a
        ' width of 100 and text 60 wide, the offset is 40.
        If Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomRight Or ControlToSet.TextAlign = ContentAlignment.TopRight Or ControlToSet.TextAlign = ContentAlignment.MiddleRight) Then
            With ControlToSet
                Dim g As Graphics = .CreateGraphics
                alignOffset = .Width - MeasureDisplayStringWidth(g, .Text, .Font)
                g.Dispose()
            End With
        ElseIf ControlToSet.AutoSize Or (Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomCenter Or ControlToSet.TextAlign = ContentAlignment.TopCenter Or ControlToSet.TextAlign = ContentAlignment.MiddleCenter)) Then
            With ControlToSet
                Dim g As Graphics = .CreateGraphics
                alignOffset = (.Width - MeasureDisplayStringWidth(g, .Text, .Font)) \ 2
                g.Dispose()
            End With
        End If
        ' Subtracting the offset pulls the label left. With an offset of 40, the text then begins
        ' exactly at SetterControl.Left.
        ControlToSet.Left = SetterControl.Left - alignOffset

    End Sub
    ''' <summary>
    ''' The reverse of alignLabelLeftWithControl: the control moves to where the label's visible
    ''' text begins, using the same offset rules.
    ''' </summary>
    Public Shared Sub alignControlLeftWithLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim alignOffset As Integer = 0
        If Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight) Then
            With SetterControl
                Dim g As Graphics = .CreateGraphics
                alignOffset = .Width - MeasureDisplayStringWidth(g, .Text, .Font)
                g.Dispose()
            End With
        ElseIf SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomCenter Or SetterControl.TextAlign = ContentAlignment.TopCenter Or SetterControl.TextAlign = ContentAlignment.MiddleCenter)) Then
            With SetterControl
                Dim g As Graphics = .CreateGraphics
                alignOffset = (.Width - MeasureDisplayStringWidth(g, .Text, .Font)) \ 2
                g.Dispose()
            End With
        End If
        ' Adding the offset moves the control right by the blank space in front of the label's
        ' text.
        ControlToSet.Left = SetterControl.Left + alignOffset
    End Sub
    ''' <summary>
    ''' Places the control to the left of the label, so that its right edge sits one gap before the
    ''' label's visible text.
    ''' </summary>
    Public Shared Sub alignControlLeftOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim alignOffset As Integer = ConstantGapSizeBetweenControls
        ' Only AutoSize or right-aligned labels have blank space before the text removed. Other
        ' labels are measured from their box edge.
        If SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight)) Then
            With SetterControl
                Dim g As Graphics = .CreateGraphics
                ' The blank space is subtracted from the gap. With a width of 100 and text 60
                ' wide, the offset is 4 - 40 = -36, so the control moves 36 pixels nearer the
                ' text.
                alignOffset -= .Width - MeasureDisplayStringWidth(g, .Text, .Font)
                g.Dispose()
            End With
        End If
        ' The control's right edge ends alignOffset pixels left of the label's Left.
        ControlToSet.Left = SetterControl.Left - ControlToSet.Width - alignOffset
    End Sub

    ''' <summary>
    ''' Places the control one gap to the right of the label, measured from the end of the text when
    ''' the text hugs the left edge, and from the box edge otherwise.
    ''' </summary>
    Public Shared Sub alignControlRightOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim alignOffset As Integer = ConstantGapSizeBetweenControls
        If SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomLeft Or SetterControl.TextAlign = ContentAlignment.TopLeft Or SetterControl.TextAlign = ContentAlignment.MiddleLeft)) Then
            With SetterControl
                Dim g As Graphics = .CreateGraphics
                ' For a label at Left 10 with text 50 pixels wide, the offset is 4 + 50 = 54, so
                ' the control's Left becomes 64.
                alignOffset += MeasureDisplayStringWidth(g, .Text, .Font)
                g.Dispose()
            End With
        Else
            ' With centred or right-aligned text, the full label width is used, so the control
            ' clears the whole box.
            alignOffset += SetterControl.Width
        End If
        ControlToSet.Left = SetterControl.Left + alignOffset
    End Sub
    ''' <summary>
    ''' Places the label to the left of a control, one gap before the control's left edge.
    ''' </summary>
    Public Shared Sub alignLabelLeftOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim alignOffset As Integer = ConstantGapSizeBetweenControls
        If ControlToSet.AutoSize Then
            With ControlToSet
                Dim g As Graphics = .CreateGraphics
                Dim strWidth As Integer = MeasureDisplayStringWidth(g, .Text, .Font)
                ' For an AutoSize label, the text width is added to half the spare width. With a
                ' width of 60 and text 56 wide, the offset is 4 + 56 + 2 = 62.
                alignOffset += strWidth + (.Width - strWidth) \ 2
                g.Dispose()
            End With
        Else
            ' A fixed-size label is moved by its full width plus the gap.
            alignOffset += ControlToSet.Width
        End If

        ControlToSet.Left = SetterControl.Left - alignOffset
    End Sub
    ''' <summary>
    ''' Places the label one gap past the control's right edge. It then shifts the label left by
    ''' half its spare width, whatever its alignment, so centred text appears one gap from the
    ''' control.
    ''' </summary>
    Public Shared Sub alignLabelRightOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim g As Graphics
        Dim alignOffset As Integer = ConstantGapSizeBetweenControls
        With ControlToSet
            g = .CreateGraphics
            ControlToSet.Left = SetterControl.Left + SetterControl.Width + alignOffset - (.Width - MeasureDisplayStringWidth(g, .Text, .Font)) \ 2
            g.Dispose()
        End With
    End Sub

    <STAThread()> _
    Public Shared Sub Main(ByVal CmdArgs() As String)

        ' Any unhandled error in startup, including one from the main form's message loop, ends up
        ' in errorOut.
        On Error GoTo errorCondition

        'will throw an error of frmSplash is NOT found or compiled.
        MidaDexSplashScreen.Show()
        ' Both registry steps write only when isAdmin is true, so an ordinary user starts up
        ' without changing machine-wide keys.
        verifyNetworkAccessToCHMFiles()
        verifyFileTypeRegistration()
        LinkedData.MDAC_Validation_And_Install(isAdmin())

        Dim i, lRetVal As Integer
        Dim tmpString As String = ""
        Dim tmpChar As String
        ' Each argument is either a /D= debug switch, an unknown switch, or part of a file path.
        ' With no arguments, UBound is -1 and the loop does not run.
        For i = Microsoft.VisualBasic.LBound(CmdArgs) To UBound(CmdArgs)
            If Left(CmdArgs(i), 3) = "/D=" Then
                ' Mid from position 4 takes everything after "/D=", so "/D=3" yields "3" and sets
                ' debugThreshHold to 3.
                If IsNumeric(Mid(CmdArgs(i), 4, Len(CmdArgs(i)) - 3)) Then
                    debugThreshHold = CInt(Mid(CmdArgs(i), 4, Len(CmdArgs(i)) - 3))
                    MsgBox("DebugLevel Set to " & CStr(debugThreshHold))
                Else
                    usage(DebugUsage())
                End If
            ElseIf Left(CmdArgs(i), 1) = "/" And Not IO.File.Exists(CmdArgs(i)) Then
                usage(CmdArgs(i) & " - unknown")
            Else
                ' Remaining tokens are joined with spaces, so a path split by the shell is put
                ' back together. For example, "C:\My" and "Labels\a.IDA" become "C:\My
                ' Labels\a.IDA".
                tmpString = tmpString & " " & CmdArgs(i)
            End If
        Next i
        tmpString = Trim(tmpString)
        ' Only a warning: startup goes on without printing support when the services are not
        ' running.
        If Not WMIFunctions.isSpoolerRuning() Then
            MsgBox("Either the 'Window Management Instrumentation' service or the 'Print Spooler' service is not running." & vbNewLine & "Please start these services to enable printing capabilities.", vbCritical)
        End If

        ' Blocks until the main form closes. The joined path, which may be empty, is passed to the
        ' form's constructor.
        Application.Run(New frmMidaDexMain(tmpString))

        ' Keeps a normal return from running the error handler.
        Exit Sub

errorCondition:
        errorOut("MidaDexApp:main", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the usage line followed by the reason, such as "/x - unknown" or the text from
    ''' DebugUsage.
    ''' </summary>
    Public Shared Sub usage(ByVal appendedText As String)
        On Error GoTo errorCondition
        MsgBox("Usage: FileName [FileSpec] [/D=(DebugType)]" & vbCr & appendedText)
        Exit Sub
errorCondition:
        errorOut("mdlMain:usage", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Reports whether the current Windows user is in the built-in Administrators role.
    ''' </summary>
    Public Shared Function isAdmin() As Boolean
        Try
            ' A major OS version of 4 returns True without any role check.
            If System.Environment.OSVersion.Version.Major = 4 Then
                Return True
            End If

            Dim wi As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent
            Dim principal As New System.Security.Principal.WindowsPrincipal(wi)

            Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            errorOut("mdlMain:isAdmin", True, True, 0, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' As administrator, opens the HTML Help ItssRestrictions key under the local machine, creating
    ''' it if needed, and sets MaxAllowedZone to 1.
    ''' </summary>
    Public Shared Sub verifyNetworkAccessToCHMFiles()
        Try
            If isAdmin() Then
                Dim regVersion As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\HTMLHelp\\1.x\\ItssRestrictions", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Microsoft\\HTMLHelp\\1.x\\ItssRestrictions")
                End If
                ' CreateSubKey may still return Nothing, so the value is written only when a key
                ' was obtained.
                If Not regVersion Is Nothing Then
                    regVersion.SetValue("MaxAllowedZone", 1)
                    regVersion.Close()
                End If
            End If
        Catch ex As Exception
            errorOut("mdlMain:verifyFileTypeRegistration", False, True, 0, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' As administrator, registers the .IDA and .IDS extensions under the local machine's classes
    ''' key. Each extension gets a type name, a description, shell commands and, for label
    ''' documents, an icon. Every key is opened writable, or created if absent, so the routine can
    ''' run at each startup.
    ''' </summary>
    Public Shared Sub verifyFileTypeRegistration()
        Dim countMsgBoxChecks As Integer
        Dim FileExtentionLabel As String = "IDA"

        Dim StockDefinitionsLabel As String = "IDS"

        Dim PublisherName As String = "MidaDex"
        Try
            If isAdmin() Then
                Dim regVersion As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\." & FileExtentionLabel, True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\." & FileExtentionLabel)
                End If
                ' The default value of the extension key names the type key that is filled in
                ' below.
                regVersion.SetValue("", "MidaDex.LabelDocument")
                regVersion.Close()

                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument")
                End If
                regVersion.SetValue("EditFlags", 0)
                regVersion.SetValue("BrowserFlag", 8)
                regVersion.SetValue("", PublisherName & " Barcode Label Document")

                regVersion.Close()
                ' The executable path is rewritten so each backslash becomes a doubled backslash
                ' before it goes into the icon and command values.
                Dim appPath As String = Application.ExecutablePath

                Dim tmp As String = appPath
                ' First every "\" is turned into "*", and the loop repeats until no backslash is
                ' left. For example, "C:\App\x.exe" becomes "C:*App*x.exe".
                While tmp <> Replace(tmp, "\", "*")
                    tmp = Replace(tmp, "\", "*")
                End While
                ' Then each "*" becomes "\\", giving "C:\\App\\x.exe". No "*" is left after one
                ' pass, so the loop ends.
                While tmp <> Replace(tmp, "*", "\\")
                    tmp = Replace(tmp, "*", "\\")
                End While
                appPath = tmp


                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\DefaultIcon", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\DefaultIcon")
                End If
                ' ",0" selects the first icon resource in the executable.
                regVersion.SetValue("", appPath & ",0")
                regVersion.Close()

                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\shell", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\shell")
                End If
                ' Makes Open the default verb for label documents.
                regVersion.SetValue("", "Open")
                regVersion.Close()

                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\shell\\Open\\command", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\shell\\Open\\command")
                End If
                ' The quotes keep spaces in the program path and in the file path together, so
                ' the file arrives as one argument.
                regVersion.SetValue("", Chr(34) & appPath & Chr(34) & " " & Chr(34) & "%1" & Chr(34))
                regVersion.Close()

                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\shell\\View\\command", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".LabelDocument\\shell\\View\\command")
                End If
                ' The View verb hands the file to Internet Explorer at a fixed install path.
                regVersion.SetValue("", Chr(34) & "c:\\Program Files\\Internet Explorer\\IEXPLORE.EXE" & Chr(34) & " %1")
                regVersion.Close()


                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\." & StockDefinitionsLabel, True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\." & StockDefinitionsLabel)
                End If
                regVersion.SetValue("", "MidaDex.StockDefinitions")
                regVersion.Close()

                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".StockDefinitions", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".StockDefinitions")
                End If
                regVersion.SetValue("EditFlags", 0)
                regVersion.SetValue("BrowserFlag", 8)
                regVersion.SetValue("", PublisherName & " Barcode Label (Paper) Stock Definitions")

                regVersion.Close()
                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".StockDefinitions\\shell", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".StockDefinitions\\shell")
                End If
                ' Stock definition files get View as their default verb and have no Open command.
                regVersion.SetValue("", "View")
                regVersion.Close()

                regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & PublisherName & ".StockDefinitions\\shell\\View\\command", True)
                If regVersion Is Nothing Then
                    regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & PublisherName & ".StockDefinitions\\shell\\View\\command")
                End If
                regVersion.SetValue("", Chr(34) & "c:\\Program Files\\Internet Explorer\\IEXPLORE.EXE" & Chr(34) & " %1")
                regVersion.Close()

            End If
        Catch regte As Security.SecurityException

        Catch ex As Exception
            ' Other failures are reported through errorOut, while a SecurityException from a
            ' denied registry key is dropped silently in the handler above.
            errorOut("mdlMain:verifyFileTypeRegistration " & countMsgBoxChecks, False, True, 0, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The getter returns GDI without reading the registry. The setter stores the chosen value as
    ''' an integer under the user's settings key.
    ''' </summary>
    Public Shared Property RenderingMethod_RegistryEvaluation() As RenderingTypes
        Get
            Return RenderingTypes.GDI
        End Get
        Set(ByVal value As RenderingTypes)

            Dim PublisherName As String = "MidaDex"

            Dim regVersion As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\", True)
            If regVersion Is Nothing Then
                regVersion = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\")
            End If
            regVersion.SetValue("RenderingMethod", CInt(value))
            regVersion.Close()
        End Set
    End Property

    ''' <summary>
    ''' The ribbon theme flag defaults to True. The first read creates the settings key and stores
    ''' True in it.
    ''' </summary>
    Public Shared Property registryUseRibbonsTheme() As Boolean
        Get
            Dim PublisherName As String = "MidaDex"

            Dim regVersion As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\", True)
            If regVersion Is Nothing Then
                regVersion = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\")
                regVersion.SetValue("useRibbonsTheme", True)
                regVersion.Close()
                Return True
            End If
            ' If the key exists but the value does not, GetValue's default of True is returned.
            Dim useTheme As Boolean = CType(regVersion.GetValue("useRibbonsTheme", True), Boolean)
            regVersion.Close()
            Return useTheme
        End Get
        Set(ByVal value As Boolean)

            Dim PublisherName As String = "MidaDex"

            Dim regVersion As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\", True)
            If regVersion Is Nothing Then
                regVersion = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\")
            End If
            regVersion.SetValue("useRibbonsTheme", value)
            regVersion.Close()
        End Set
    End Property
    ''' <summary>
    ''' Per-item visibility flags for the quick access bar, kept under the QuickAccessItems subkey
    ''' and looked up by the item's name.
    ''' </summary>
    Public Shared Property showQuickAccessItem(ByVal quickLinkName As String) As Boolean
        Get
            Dim PublisherName As String = "MidaDex"

            Dim regVersion As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\", True)
            ' The parent settings key is created first, so that the QuickAccessItems subkey can be
            ' opened or created below it.
            If regVersion Is Nothing Then
                regVersion = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\")
            End If
            regVersion.Close()
            regVersion = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\QuickAccessItems", True)
            If regVersion Is Nothing Then
                ' On first use, New, Open and Save are stored as shown, and only those three names
                ' return True.
                regVersion = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\QuickAccessItems")
                regVersion.SetValue("New", True)
                regVersion.SetValue("Open", True)
                regVersion.SetValue("Save", True)
                regVersion.Close()
                If quickLinkName = "New" Or quickLinkName = "Open" Or quickLinkName = "Save" Then
                    Return True
                Else
                    Return False
                End If
            End If
            ' Names with no stored value read as hidden.
            Dim showItem As Boolean = CType(regVersion.GetValue(quickLinkName, False), Boolean)
            regVersion.Close()
            Return showItem
        End Get
        Set(ByVal Value As Boolean)

            Dim PublisherName As String = "MidaDex"

            Dim regVersion As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\", True)
            If regVersion Is Nothing Then
                regVersion = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\")
            End If
            regVersion.Close()
            regVersion = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\QuickAccessItems", True)
            If regVersion Is Nothing Then
                regVersion = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\QuickAccessItems")
            End If
            ' Writes or overwrites the flag for this name. Names that were never stored can be
            ' added this way.
            regVersion.SetValue(quickLinkName, Value)
            regVersion.Close()
        End Set
    End Property

    ''' <summary>
    ''' Set after the first call to isWin8, whatever its result, so the file version is read only
    ''' once.
    ''' </summary>
    Shared isWin8Cached As Boolean = False
    Shared bIsWin8 As Boolean = False

    ''' <summary>
    ''' Reads the file version of explorer.exe in the system root. A major part of 6 with a minor
    ''' part of 2 or more returns True, so 6.3 gives True while 10.0 and 6.1 give False.
    ''' </summary>
    Public Shared Function isWin8() As Boolean
        If (isWin8Cached) Then Return bIsWin8

        Try
            Dim sysDir As String = Environment.GetEnvironmentVariable("systemroot")
            Dim fVer As FileVersionInfo = FileVersionInfo.GetVersionInfo(sysDir + "\explorer.exe")

            If (fVer.FileMajorPart = 6 And fVer.FileMinorPart >= 2) Then
                bIsWin8 = True
                isWin8Cached = True
                Return True
            Else
                isWin8Cached = True
                Return False
            End If
        Catch
            isWin8Cached = True
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Set only when the WindowMetrics key was found, so a missing key is looked up again on the
    ''' next call.
    ''' </summary>
    Shared isBORDERWIDTHCached As Boolean = False
    Public Shared BORDERWIDTH As Integer = 0

    ''' <summary>
    ''' Returns the negated BorderWidth value from the user's window metrics. A stored "-15" becomes
    ''' 15. If the key is absent, the result is 0 and is not cached.
    ''' </summary>
    Public Shared Function getWindowsBorderWidth() As Integer
        If (isBORDERWIDTHCached) Then Return BORDERWIDTH

        Dim regVersion As RegistryKey = _
            Registry.CurrentUser.OpenSubKey("Control Panel\\Desktop\\WindowMetrics", False)

        If Not regVersion Is Nothing Then
            ' Integer.Parse raises an error if the value is missing or not a whole number, since
            ' this method does not catch it.
            BORDERWIDTH = -(Integer.Parse(regVersion.GetValue("BorderWidth").ToString()))
            isBORDERWIDTHCached = True
            regVersion.Close()
        End If

        Return BORDERWIDTH
    End Function
End Class

''' <summary>
''' Keeps the recent-document list as registry values named "1", "2" and so on, under the user's
''' Recent Files key, with "1" the newest.
''' </summary>
Public Class RecentFiles
    ''' <summary>
    ''' Caps both how many entries are read and how many are written back.
    ''' </summary>
    Public Shared maxSavedRecentDocuments As Integer = 10

    ''' <summary>
    ''' Returns Nothing when the key does not exist yet. Otherwise it returns up to
    ''' maxSavedRecentDocuments paths, in numbered order.
    ''' </summary>
    Public Shared Function getRecentFiles() As Collection

        Dim PublisherName As String = "MidaDex"

        Dim MyReg As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\Recent Files", True)

        If MyReg Is Nothing Then
            Return Nothing
        End If
        Dim doReturn As New Collection
        Dim i As Integer
        ' Values are read by number from 1 to ValueCount. A number with no value gives an empty
        ' string.
        For i = 1 To MyReg.ValueCount
            If i <= maxSavedRecentDocuments Then
                doReturn.Add(CStr(MyReg.GetValue(i.ToString, "")))
            End If
        Next i
        MyReg.Close()
        Return doReturn
    End Function
    ''' <summary>
    ''' Moves a file to the top of the recent list. It rewrites the list so the numbers run from 1
    ''' with no gaps and drops entries whose files no longer exist.
    ''' </summary>
    Public Shared Sub makeRecentDocument(ByVal filename As String)
        Try

            Dim PublisherName As String = "MidaDex"

            Dim MyReg As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\Recent Files", True)
            If MyReg Is Nothing Then
                MyReg = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & PublisherName & "\\Barcode Label Software\\Recent Files")
                ' The very first entry is stored without checking that the file exists.
                MyReg.SetValue("1", filename)
            Else
                'Build the array of files to add a File
                Dim i As Integer
                Dim tmpGetValue As String
                Dim toBeAdded As New Collection
                ' Each numbered value is read and then deleted, so the list can be rewritten from
                ' scratch. Any earlier copy of this filename is left out, so it appears only once.
                For i = 1 To MyReg.ValueCount
                    tmpGetValue = CStr(MyReg.GetValue(i.ToString, ""))
                    Try
                        MyReg.DeleteValue(i.ToString)
                    Catch

                    End Try

                    If tmpGetValue <> filename Then
                        toBeAdded.Add(tmpGetValue)
                    End If
                Next i
                Dim Count As Integer = 0
                ' The new file takes slot "1" only if it exists. Otherwise the remaining entries
                ' start at "1".
                If IO.File.Exists(filename) Then
                    Count = 1
                    MyReg.SetValue("1", filename)
                End If

                Dim maxNoToAdd As Integer
                If toBeAdded.Count > (maxSavedRecentDocuments - 1) Then
                    maxNoToAdd = (maxSavedRecentDocuments - 1)
                Else
                    maxNoToAdd = toBeAdded.Count
                End If
                ' At most maxSavedRecentDocuments - 1 of the older entries are kept. For example,
                ' {1:a, 2:b, 3:c} with b opened becomes {1:b, 2:a, 3:c}.
                For i = 1 To toBeAdded.Count
                    If i > maxSavedRecentDocuments - 1 Then
                        Exit For
                    End If
                    ' Count only grows for files that still exist, so the surviving entries are
                    ' numbered one after another.
                    If IO.File.Exists(CStr(toBeAdded.Item(i))) Then
                        Count += 1
                        MyReg.SetValue(Count.ToString, CStr(toBeAdded.Item(i)))

                    End If
                Next i
            End If
            MyReg.Close()


        Catch secur As Security.SecurityException
            ' do nothing - Most probably access not allowed for Key export.
        Catch ex As Exception
            errorOut("MidaDexApp:makeRecentDocument ", False, True, 0, Nothing)
        End Try

    End Sub

End Class
