Public Class frmMidaDexDocument

    Private Shared docCount As Integer
    Private myID As Integer

    ''' <summary>
    ''' Forms attached here are closed together with this document.
    ''' </summary>
    Dim spawnedFormsCollection As New Collection

    Public bAllDesignChangesSaved As Boolean = True

    Public Sub AttachASpawedForm(ByVal f As System.Windows.Forms.Form)
        spawnedFormsCollection.Add(f)
    End Sub

    Public Sub New()
        On Error GoTo Catch_Exception
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' After an error this returns Nothing, so callers must allow for no copied node.
    ''' </summary>
    Public Function copySelectedComponent() As System.Xml.XmlNode
        On Error GoTo Catch_Exception
        Return Me.DesignSpace1.LabelComponent1.DDCanvas1.copy()
        Exit Function
Catch_Exception:
        Call errorOut("frmMidaDexDocument:copySelectedComponent", False, True, 0, Nothing)
    End Function
    Public Sub pasteSelectedComponent()
        On Error GoTo Catch_Exception
        Me.DesignSpace1.LabelComponent1.DDCanvas1.paste(Nothing)
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:pasteSelectedComponent", False, True, 0, Nothing)
    End Sub
    Public Sub pasteSelectedComponent(ByVal xmlClipBoard As System.Xml.XmlNode)
        On Error GoTo Catch_Exception
        Me.DesignSpace1.LabelComponent1.DDCanvas1.paste(xmlClipBoard)
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:pasteSelectedComponent", False, True, 0, Nothing)
    End Sub


    Public Function saveAs() As Boolean
        Me.DesignSpace1.saveDesignSpace(True)
        ' An empty filename after saving means failure; the unsaved flags are then left unchanged.
        If Me.DesignSpace1.filename <> "" Then
            Me.Text = Me.DesignSpace1.shortFileName

            Me.bAllDesignChangesSaved = True
            Me.DesignSpace1.DDCanvas1.LabelFields.resetChangedFlag()
            RecentFiles.makeRecentDocument(Me.DesignSpace1.Filename)
            Return True
        End If
        Return False
    End Function

    Public Function save() As Boolean
        Me.DesignSpace1.saveDesignSpace(False)
        If Me.DesignSpace1.filename <> "" Then
            Me.Text = Me.DesignSpace1.shortFileName
            Me.bAllDesignChangesSaved = True
            Me.DesignSpace1.DDCanvas1.LabelFields.resetChangedFlag()
            RecentFiles.makeRecentDocument(Me.DesignSpace1.Filename)
            Return True
        End If
        Return False
    End Function


    Public Function open() As Boolean
        Me.Cursor = Cursors.WaitCursor
        Me.DesignSpace1.openDesignSpace()
        If Me.DesignSpace1.Filename <> "" Then
            Me.Text = Me.DesignSpace1.shortFileName
            Me.Cursor = Cursors.Default
            RecentFiles.makeRecentDocument(Me.DesignSpace1.Filename)
            Return True
        Else
            Me.Cursor = Cursors.Default
            Return False
        End If
    End Function

    Public Function openFromFile(ByVal filename As String) As Boolean
        On Error GoTo Catch_Exception
        ' The step number is added to the errorOut message to show how far the load got.
        Dim locationWhenErrorOccurred As String = "1" 'just in case an error occurs we'll know where it was raised

        Me.Cursor = Cursors.WaitCursor

        locationWhenErrorOccurred = "2"
        Me.DesignSpace1.loadFromFile(filename)

        ' The design is marked saved even when loading leaves no filename.
        Me.bAllDesignChangesSaved = True

        locationWhenErrorOccurred = "3"

        Me.DesignSpace1.DDCanvas1.LabelFields.resetChangedFlag()

        If Me.DesignSpace1.filename <> "" Then
            locationWhenErrorOccurred = "4"
            Me.Text = Me.DesignSpace1.shortFileName
            Me.Cursor = Cursors.Default
            locationWhenErrorOccurred = "5"
            RecentFiles.makeRecentDocument(Me.DesignSpace1.Filename)
            Return True
        Else
            Me.Cursor = Cursors.Default
            Return False
        End If

        Exit Function
Catch_Exception:
        Me.Cursor = Cursors.Default
        Call errorOut("frmMidaDexDocument:openFromFile at location: " & locationWhenErrorOccurred, False, True, 0, Nothing)
    End Function

    Private Sub frmMidaDexDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Catch_Exception
        MidaDexApp.alignControlRightOfLabel(nudCurrentLabelNumber, lblLabelNumber)
        ' Needs an MDI parent; without one this line fails, errorOut runs and the window number is
        ' not taken.
        Me.Icon = Me.MdiParent.Icon
        ' The shared counter only grows, so untitled windows keep rising numbers and closed
        ' numbers are not reused.
        docCount += 1
        myID = docCount

        If Me.DesignSpace1.shortFileName = "" Then
            Me.Text = "MidaDexLabel" & myID
        Else
            Me.Text = Me.DesignSpace1.shortFileName
        End If
        ' From debug level 2 (/D=2) each label gets the debug window, closed together with it.
        If debugThreshHold >= 2 Then
            Dim dbg As New frmDebug(Me)
            AttachASpawedForm(dbg)
            dbg.Show()
        End If
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:frmMidaDexDocument_Load", False, True, 0, Nothing)
    End Sub

    Public ReadOnly Property ParentMidaDexMain() As frmMidaDexMain
        Get
            Return CType(Me.MdiParent, frmMidaDexMain)
        End Get
    End Property

    ''' <summary>
    ''' Call resumeMe after this so layout is not left suspended.
    ''' </summary>
    Public Sub suspend()
        Me.SuspendLayout()
    End Sub

    Public Sub resumeMe()
        Me.ResumeLayout()
    End Sub

    Public Sub updateLabelControls()
        'this sub should be called when each document is resized or activate and when the label number textbox and label number label change size -this makes sure they are properly displayed and moved in.
        Me.SuspendLayout()
        If Not Me.MdiParent Is Nothing And Me.WindowState = FormWindowState.Maximized AndAlso Me.MdiParent.ActiveMdiChild Is Me Then
            Me.ParentMidaDexMain.addLabelNumberControls(Me)
        End If
        If Me.MdiParent IsNot Nothing Then
            If Me.ParentMidaDexMain.Ribbon1.Visible And Me.WindowState = FormWindowState.Maximized And Me.MdiParent.ActiveMdiChild Is Me Then
                ' When maximized with the ribbon shown, the label-number controls are added to the
                ' main form, so the canvas can use the top of this window.
                Me.DesignSpace1.Top = 2
            Else
                ' Leaves a gap under the number box equal to its top margin; with top 2 and height
                ' 21 the canvas starts at 25.
                Me.DesignSpace1.Top = Me.nudCurrentLabelNumber.Top + Me.nudCurrentLabelNumber.Top + Me.nudCurrentLabelNumber.Height
            End If
        End If
        ' The canvas fills whatever is left above the status bar; 381 high, top 25 and a 22 bar
        ' give 334.
        Me.DesignSpace1.Size = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height - Me.DesignSpace1.Top - Me.StatusBar1.Height)
        Me.DesignSpace1.DesignSpace_Resize(Me.DesignSpace1, Nothing)

        Me.ResumeLayout()
    End Sub

    Private Sub frmMidaDexDocument_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error GoTo Catch_Exception
        updateLabelControls()
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:frmMidaDexDocument_Resize", False, True, 0, Nothing)
    End Sub

    Private Sub frmMidaDexDocument_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'if the document is closing we should not leave the labelnumber textbox and label around for the next document.
        On Error GoTo Catch_Exception
        If Me.allChangesSaved = False Then
            Me.ParentMidaDexMain.hideLabelNumberControls()
            Select Case MsgBox("Would you like to save changes to " & Me.Text & "?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    ' save returns False when no filename results, and that keeps the window open.
                    If Me.save() = False Then
                        e.Cancel = True
                    End If
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        ElseIf Me.DesignSpace1.DDCanvas1.LabelFields.AnyUnsavedSerialNumberAdvances Then
            'if serial numbers have updated in the object and should be updated in the database and you close the window this will allow you to save the database
            Select Case MsgBox("Some labels were printed and the 'LabelField' serial number was advanced." & Chr(13) & Chr(10) & "Would you like to save this progress to " & Me.Text & "?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.No
                    'do nothing and close
                Case MsgBoxResult.Yes
                    If Me.save() = False Then
                        e.Cancel = True
                    End If
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If

        ' Attached forms are closed only when the close goes ahead.
        If e.Cancel = False Then
            If Not (Me.spawnedFormsCollection Is Nothing) Then
                For Each f As System.Windows.Forms.Form In Me.spawnedFormsCollection
                    If Not (f Is Nothing) Then
                        f.Close()
                    End If
                Next
            End If
        End If

        ' The label-number controls are brought back only when the close was cancelled.
        Me.setMDIStatusPanelMessage("")
        If e.Cancel Then
            Me.ParentMidaDexMain.addLabelNumberControls(Me)
        Else
            Me.ParentMidaDexMain.hideLabelNumberControls()
        End If

        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:frmMidaDexDocument_Closing", False, True, 0, Nothing)
    End Sub

    Private Sub frmMidaDexDocument_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'so...when we activate a document update the menu states of the main form....
        Call Me.DesignSpace1_SelectedObjectChange()
        ' The name check guards the cast in ParentMidaDexMain when the MDI parent is some other
        ' form.
        If Me.MdiParent.Name = "frmMidaDexMain" Then
            Me.ParentMidaDexMain.UpdateMainMenuItemsAndToolBarButtons(True, Me)
        End If
    End Sub

    Private Sub DesignSpace1_ActionOccured(ByVal actionDescription As String) Handles DesignSpace1.ActionOccured
        Call setMDIStatusPanelMessage(actionDescription)
    End Sub

    Private Sub DesignSpace1_MouseMovingInCanvas(ByVal x As Single, ByVal y As Single, ByVal hovingComponentLeft As Single, ByVal hovingComponentTop As Single, ByVal onSubDDComponent As Boolean) Handles DesignSpace1.MouseMovingInCanvas
        'this event is raised from the DDCanvasControl when the mouse is moving within the design space label canvas
        On Error GoTo Catch_Exception
        With Me.DesignSpace1.LabelComponent1.DDCanvas1
            If onSubDDComponent Then
                'they are hovering a subddcomponent - do not use the 0,0 as top left always - compensate for their top,left position of this sub component
                Me.sbPnlCursorLeft.Text = "Left:" & .PointsToUnits(hovingComponentLeft)
                ' Over a sub component x and y are relative to it, so its left and top are added;
                ' a left of 10 and an x of 5 show X as 15 points in display units.
                Me.sbPnlCursorLocationX.Text = "X:" & .PointsToUnits(hovingComponentLeft + x)
                Me.sbPnlCursorTop.Text = "Top:" & .PointsToUnits(hovingComponentTop)
                Me.sbPnlCursorLocationY.Text = "Y:" & .PointsToUnits(hovingComponentTop + y)
            Else
                'they are hovering a sub component with 0,0 therefore we do not need to add in a hovering operation.
                Me.sbPnlCursorLeft.Text = "Left:" & .PointsToUnits(hovingComponentLeft)
                Me.sbPnlCursorLocationX.Text = "X:" & .PointsToUnits(x)
                Me.sbPnlCursorTop.Text = "Top:" & .PointsToUnits(hovingComponentTop)
                Me.sbPnlCursorLocationY.Text = "Y:" & .PointsToUnits(y)
            End If
        End With
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:DesignSpace1_MouseMovingInCanvas", False, True, 0, Nothing)
    End Sub

    Private Sub DesignSpace1_LabelNumberChanged() Handles DesignSpace1.LabelNumberChanged
        On Error GoTo Catch_Exception
        'when the label number is changed we should try to set the maximum value of the nud control... to make it easy for the user to have their linked data set up correctly
        If Me.DesignSpace1.LabelComponent1.ExternalDataSet IsNot Nothing Then
            If Me.DesignSpace1.LabelComponent1.ExternalDataSet.AllLinkedData.Count > 0 Then
                If Me.DesignSpace1.LabelComponent1.ExternalDataSet(1).linkedDataTable IsNot Nothing Then
                    Dim i As Integer
                    Dim maximum As Integer = 1
                    ' The maximum is the largest row count over all linked tables, never below 1;
                    ' tables of 40 and 120 rows give 120. The loop only runs when entry 1 has a
                    ' table, since entries are numbered from 1.
                    For i = 1 To Me.DesignSpace1.LabelComponent1.ExternalDataSet.AllLinkedData.Count
                        If Me.DesignSpace1.LabelComponent1.ExternalDataSet(i).linkedDataTable IsNot Nothing Then
                            If maximum < Me.DesignSpace1.LabelComponent1.ExternalDataSet(i).linkedDataTable.Rows.Count Then
                                maximum = Me.DesignSpace1.LabelComponent1.ExternalDataSet(i).linkedDataTable.Rows.Count
                            End If
                        End If
                    Next
                    Me.nudCurrentLabelNumber.Maximum = maximum
                Else
                    ' This is the same upper limit the designer sets, used when nothing limits the
                    ' label count.
                    Me.nudCurrentLabelNumber.Maximum = 1000000  'if no data then make it a large amount
                End If
            Else
                Me.nudCurrentLabelNumber.Maximum = 1000000  'if no data then make it a large amount
            End If
        Else
            Me.nudCurrentLabelNumber.Maximum = 1000000  'if no data then make it a large amount
        End If


        ' Keeps the main form's copy of the label-number box on the same range as this one.
        If Me.ParentMidaDexMain.activeDocumentLabelNumber_NumericUpDown Is Nothing = False Then
            Me.ParentMidaDexMain.activeDocumentLabelNumber_NumericUpDown.Maximum = Me.nudCurrentLabelNumber.Maximum
        End If
        ' The range is set first so the label number is checked against the new maximum; a number
        ' above it raises an error and ends in errorOut.
        Me.nudCurrentLabelNumber.Value = Me.DesignSpace1.LabelComponent1.DDCanvas1.currentLabelNumber
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:DesignSpace1_LabelNumberChanged", False, True, 0, Nothing)
    End Sub

    Public ReadOnly Property allChangesSaved() As Boolean
        Get
            ' Both the design flag and the label fields' own update tracking must be clean.
            Return (Me.bAllDesignChangesSaved And Me.DesignSpace1.DDCanvas1.LabelFields.AnyUnsavedUpdates = False)
        End Get
    End Property

    Private Sub DesignSpace1_SelectedObjectChange() Handles DesignSpace1.SelectedObjectChange
        If Me.MdiParent.Name = "frmMidaDexMain" Then
            Me.ParentMidaDexMain.UpdateMainMenuItemsAndToolBarButtons(False, Nothing)
        End If
    End Sub

    Private Sub DesignSpace1_StateChanged() Handles DesignSpace1.StateChanged
        'if the state of our design changed...let's update the menu availability
        On Error GoTo Catch_Exception
        DesignSpace1_SelectedObjectChange()
        ' Any state change marks the design unsaved; only save, saveAs and openFromFile set it
        ' back.
        bAllDesignChangesSaved = False
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:DesignSpace1_StateChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Handles TextChanged, not ValueChanged, and is Public so the main form's mirrored
    ''' NumericUpDown can route its changes here; the sender may be either control, and the two
    ''' inequality checks stop the change events from echoing back and forth.
    ''' </summary>
    Public Sub nudCurrentLabelNumber_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudCurrentLabelNumber.TextChanged
        On Error GoTo Catch_Exception
        Dim locationWhenErrorOccurred As String = "1"
        If Me.DesignSpace1.LabelComponent1.DDCanvas1.currentLabelNumber <> CType(sender, NumericUpDown).Value Then
            Me.DesignSpace1.LabelComponent1.DDCanvas1.currentLabelNumber = CInt(CType(sender, NumericUpDown).Value)
        End If
        locationWhenErrorOccurred = "2"
        If Me.nudCurrentLabelNumber.Value <> CType(sender, NumericUpDown).Value Then
            Me.nudCurrentLabelNumber.Value = CType(sender, NumericUpDown).Value
        End If
        Exit Sub
Catch_Exception:
        Call errorOut("frmMidaDexDocument:nudCurrentLabelNumber_ValueChanged(part - " & locationWhenErrorOccurred & ")", False, True, 0, Nothing)
    End Sub

    Public Sub setMDIStatusPanelMessage(ByVal actionDescription As String)
        If Me.ParentForm Is Nothing = False Then
            Me.ParentMidaDexMain.StatusBar1.Panels(0).Text = actionDescription
        End If
    End Sub

End Class
