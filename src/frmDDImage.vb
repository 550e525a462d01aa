''' <summary>
''' Property dialog of an image. The image file is the item's first linked value, so the value page
''' chooses it (a fixed file, or a path from a formula or external data); Browse fills in a file.
''' </summary>
Public Class frmDDImage

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Exit Sub
ErrorHandler:
        errorOut("frmDDImage:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal img As DDImage)
        Me.New()
        myDDSubComponent = img
    End Sub

    ''' <summary>
    ''' Asks for an image file, starting in the folder of the image's present file. Returns the
    ''' chosen path, or "" when the user cancels.
    ''' </summary>
    Public Shared Function getImagePath(ByVal img As DDImage) As String
        On Error GoTo ErrorHandler
        Dim ofd As New OpenFileDialog
        ofd.Title = "Choose an Image"
        ofd.Filter = "Image Files|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.tiff;*.ico;*.emf;*.wmf;*.exif|All Files|*.*"
        ofd.CheckFileExists = True
        Dim current As String = img.LinkedDataValues(1).mStandardValue
        If current <> "" AndAlso System.IO.File.Exists(current) Then
            ofd.InitialDirectory = System.IO.Path.GetDirectoryName(current)
            ofd.FileName = System.IO.Path.GetFileName(current)
        End If
        Dim result As String = ""
        If ofd.ShowDialog() = DialogResult.OK Then result = ofd.FileName
        ofd.Dispose()
        Return result
ErrorHandler:
        errorOut("frmDDImage:getImagePath", False, True, 0, Nothing)
        Return ""
    End Function

    Private Sub butBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butBrowse.Click
        ' Cancel keeps the path that is there.
        Dim path As String = getImagePath(CType(myDDSubComponent, DDImage))
        If path <> "" Then tx_SV_StandardValue.Text = path
    End Sub
End Class
