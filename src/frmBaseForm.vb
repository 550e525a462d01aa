''' <summary>
''' Base form that enlarges the fonts of its controls when it loads. The loaded flag keeps the
''' change to the first Load, and fixFonts recurses only into panels, group boxes, tab controls and
''' tab pages.
''' </summary>
Public Class frmBaseForm

    Public scaleRatio As Single

    Public ReadOnly Property isDesignMode() As Boolean
        Get
            Return (Process.GetCurrentProcess().ProcessName = "devenv")
        End Get
    End Property

    Public Sub fixFonts(ByVal cA As Control)
        For Each cT As Control In cA.Controls
            If TypeOf (cT) Is Panel Or TypeOf (cT) Is GroupBox Or TypeOf (cT) Is TabControl Or TypeOf (cT) Is TabPage Then
                fixFonts(cT)
            End If
            ' Keeps the point number but reads it as pixels times 96/72, so an 8 pt font becomes
            ' about 10.67 px.
            cT.Font = New Font(cT.Font.FontFamily, cT.Font.Size * 96 / 72, cT.Font.Style, GraphicsUnit.Pixel)
        Next
    End Sub

    Public loaded As Boolean = False

    Private Sub frmBaseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If loaded Then Exit Sub
        loaded = True
        fixFonts(Me)
    End Sub


End Class
