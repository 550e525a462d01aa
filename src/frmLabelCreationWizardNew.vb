''' <summary>
''' Offers the choice between creating a new label and opening an existing one, and lists up to five
''' recent files as links. The constructor builds the controls and then fills the links from
''' RecentFiles. Each link shows a shortened path, while its tooltip holds the full path. Clicking a
''' link copies that full path into nameOfRecentDocumentToOpen, sets the dialog result to OK and
''' closes the form, so the caller reads the field after the dialog returns.
''' </summary>
Public Class frmLabelCreationWizardNew
    Inherits frmLabelCreationWizardTemplate

    Public Sub New()
        MyBase.New()

        On Error GoTo errorhandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent, because it uses the LinkLabel and ToolTip controls
        ' created there.
        PopulateRecentDocuments()
        fixFonts(Me.pnlForm)
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardNew:New", False, True, 0, Nothing)
    End Sub




#Region " Windows Form Designer generated code "


#End Region

    Dim mfilesToOpen As New ArrayList
    ''' <summary>
    ''' Pairs a full path with a display form that setName derives from it.
    ''' </summary>
    Private Class filesToOpen
        Public mlongname As String
        Public mshortname As String
        ReadOnly Property shortname() As String
            Get
                Return mshortname
            End Get
        End Property

        ReadOnly Property longname() As String
            Get
                Return mlongname
            End Get
        End Property

        Public Sub setName(ByVal Value As String)

            mlongname = Value
            ' Values of three characters or fewer are shown unchanged.
            If Value.Length > 3 Then
                Dim lookfor As String = "MidaDex"
                If InStr(Value, Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\" + lookfor + " Labels\", CompareMethod.Text) > 0 Then
                    ' Matching ignores case. Keeps the first three characters and replaces the
                    ' labels-folder prefix with "..". For a Personal folder of "C:\Docs", the
                    ' value "C:\Docs\MidaDex Labels\a.lbl" becomes "C:\" + "..a.lbl".
                    mshortname = Microsoft.VisualBasic.Left(Value, 3) + Replace(Value, Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\" + lookfor + " Labels\", "..", 1, -1, CompareMethod.Text)
                Else
                    Dim temparray() As String
                    ' The last element of the split is the file name.
                    temparray = Split(Value, IO.Path.DirectorySeparatorChar)
                    ' Keeps the root and the file name only, e.g. "D:\work\x.lbl" becomes
                    ' "D:\..\x.lbl" and "/home/me/x.lbl" becomes "/../x.lbl".
                    mshortname = IO.Path.GetPathRoot(Value) + ".." + IO.Path.DirectorySeparatorChar + temparray(temparray.Length - 1)

                End If
            Else
                mshortname = Value
            End If
        End Sub


    End Class

    Private Sub PopulateRecentDocuments()
        Dim recent As Microsoft.VisualBasic.Collection = RecentFiles.getRecentFiles()
        LinkLabel1.Visible() = False
        LinkLabel2.Visible() = False
        LinkLabel3.Visible() = False
        LinkLabel4.Visible() = False
        LinkLabel5.Visible() = False

        ' A missing or empty collection leaves all five links hidden.
        If Not recent Is Nothing Then
            If recent.Count > 0 Then
                ' The Collection is 1-based, and link i shows entry i. The loop exits before a
                ' sixth entry, so later entries are ignored.
                For i As Integer = 1 To recent.Count
                    If (i > 5) Then
                        Exit For
                    End If
                    Dim file As New filesToOpen
                    file.setName(CStr(recent(i)))
                    Dim lnk As LinkLabel
                    Select Case i
                        Case 1
                            lnk = LinkLabel1
                        Case 2
                            lnk = LinkLabel2

                        Case 3
                            lnk = LinkLabel3

                        Case 4
                            lnk = LinkLabel4
                        Case 5
                            lnk = LinkLabel5
                        ' Not reached, because the loop exits before i exceeds 5.
                        Case Else
                            lnk = Nothing
                    End Select
                    lnk.Visible = True
                    lnk.Text = file.shortname
                    ' The tooltip is the only tie between a link and its full path, and
                    ' LinkLabel_LinkClicked reads it back.
                    ToolTip1.SetToolTip(lnk, file.longname)
                    mfilesToOpen.Add(file)

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always returns True, so this page never blocks the wizard.
    ''' </summary>
    Public Overrides Function validateData() As Boolean
        On Error GoTo errorhandler
        Return True
errorhandler:
        errorOut("frmLabelCreationWizardNew:validateData", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Set only when a recent-file link is clicked; it stays Nothing otherwise.
    ''' </summary>
    Public nameOfRecentDocumentToOpen As String

    Private Sub frmLabelCreationWizardNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs after the constructor, so this alignment uses the controls as fixFonts left
        ' them.
        MidaDexApp.alignLabelRightOfControl(lblCreateNewLabel, rbCreateNewLabel)
        MidaDexApp.alignLabelRightOfControl(lblOpenAnExistingLabel, rbOpenExistingLabel)
        MidaDexApp.alignControlLeftWithLabel(LinkLabel1, lblOpenAnExistingLabel)
        MidaDexApp.alignControlLeftWithLabel(LinkLabel2, lblOpenAnExistingLabel)
        MidaDexApp.alignControlLeftWithLabel(LinkLabel3, lblOpenAnExistingLabel)
        MidaDexApp.alignControlLeftWithLabel(LinkLabel4, lblOpenAnExistingLabel)
        MidaDexApp.alignControlLeftWithLabel(LinkLabel5, lblOpenAnExistingLabel)

        Me.Visible() = True
    End Sub

    ''' <summary>
    ''' Clicking the caption text checks its radio button, as clicking the button itself would.
    ''' </summary>
    Private Sub lblCreateNewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCreateNewLabel.Click

        rbCreateNewLabel.Checked = True

    End Sub

    Private Sub lblOpenAnExistingLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOpenAnExistingLabel.Click
        rbOpenExistingLabel.Checked = True
    End Sub

    Private Sub lblOpenARecentDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel5.LinkClicked, LinkLabel2.LinkClicked, LinkLabel3.LinkClicked, LinkLabel4.LinkClicked
        ' The sender is one of the five links, and its tooltip holds the full path set in
        ' PopulateRecentDocuments.
        nameOfRecentDocumentToOpen = ToolTip1.GetToolTip(CType(sender, Control))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
