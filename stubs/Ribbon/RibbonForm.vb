' Stand-in for the third-party WinForms ribbon library (no registry serves it): the ribbon form, its
' helper and WinApi. Nothing here calls Win32: there is no glass frame, and messages pass through.
Namespace System.Windows.Forms

    ''' <summary>A Form with a Helper; the window keeps its ordinary frame.</summary>
    Public Class RibbonForm
        Inherits Form

        Private ReadOnly m_helper As RibbonHelpers.RibbonFormHelper

        Public Sub New()
            m_helper = New RibbonHelpers.RibbonFormHelper()
        End Sub

        Public ReadOnly Property Helper As RibbonHelpers.RibbonFormHelper
            Get
                Return m_helper
            End Get
        End Property
    End Class

End Namespace

Namespace System.Windows.Forms.RibbonHelpers

    Public Class RibbonFormHelper
        Private m_margins As Padding

        Public Property Ribbon As Ribbon
        Public Property MarginsChecked As Boolean

        ''' <summary>Kept only: the frame is not extended, so the form's Padding stays as it is.</summary>
        Public Sub SetMargins(ByVal margins As Padding)
            m_margins = margins
        End Sub

        ''' <summary>Handles no message: the form's own WndProc gets them all.</summary>
        Public Function WndProc(ByRef m As Message) As Boolean
            Return False
        End Function
    End Class

    Public NotInheritable Class WinApi

        Public Structure MARGINS
            Public cxLeftWidth As Integer
            Public cxRightWidth As Integer
            Public cyTopHeight As Integer
            Public cyBottomHeight As Integer

            Public Sub New(ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer)
                cxLeftWidth = left
                cxRightWidth = right
                cyTopHeight = top
                cyBottomHeight = bottom
            End Sub
        End Structure

        Private Sub New()
        End Sub

        ''' <summary>True only on Windows NT 6 or later (a Linux 6.x kernel version does not count).</summary>
        Public Shared ReadOnly Property IsVista As Boolean
            Get
                Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6
            End Get
        End Property

        ''' <summary>No glass frame in this stand-in: returns S_OK and changes nothing.</summary>
        Public Shared Function DwmExtendFrameIntoClientArea(ByVal hWnd As IntPtr, ByRef margins As MARGINS) As Integer
            Return 0
        End Function

        ''' <summary>No glass to fill, so nothing is drawn.</summary>
        Public Shared Sub FillForGlass(ByVal g As Graphics, ByVal r As Rectangle)
        End Sub
    End Class

End Namespace

Namespace System.Windows.Forms.Ribbon35

    ''' <summary>Names the library's assembly namespace, which some files import.</summary>
    Public NotInheritable Class Ribbon35Assembly
        Private Sub New()
        End Sub
    End Class

End Namespace
