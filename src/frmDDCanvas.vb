' Property dialog for one DDCanvas that edits its width and height, its label colour, and ten
' label fields. Each field holds a name plus either a constant text value or a next serial number.
' ReInitializePropertyPageValues copies the canvas state into the controls; it runs from the
' DDCanvas constructor and again each time the form becomes visible. Edits wait in the controls,
' in tmpColor and in namesArray until butApply_Click writes them back to the canvas and triggers
' validation and a redraw. OK applies and closes, and Cancel closes without writing. The
' radio-button handlers swap each field between its text box and number box, and
' skipRadioButtonCheckedEvent silences them while values are loaded in code.
Imports MidaDex.MidaDexApp
Public Class frmDDCanvas
    Inherits frmRoundedDialog
    ''' <summary>
    ''' The canvas being edited, set by the constructor overload that takes a DDCanvas.
    ''' ReInitializePropertyPageValues, butApply_Click and butChangeLabelSize_Click all read it, so
    ''' it must be set before any of them runs.
    ''' </summary>
    Protected myDDCanvas As DDCanvas
    ''' <summary>
    ''' Pending label colour. It is seeded from the canvas BackColor on each reload and changed only
    ''' by the colour dialog. It reaches the canvas's labelColor only when Apply runs.
    ''' </summary>
    Dim tmpColor As System.Drawing.Color

    ''' <summary>
    ''' Builds the controls and leaves myDDCanvas unset. The DDCanvas overload calls this first and
    ''' then loads the values.
    ''' </summary>
    Public Sub New()
        On Error GoTo errHandler
        InitializeComponent()
        Exit Sub
errHandler:
        Call errorOut("frmDDCanvas:New", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Reloads every control from the canvas and discards any pending edit in the controls,
    ''' tmpColor or namesArray. The canvas keeps its size in points, and the boxes show it converted
    ''' to the canvas's own units by PointsToUnits, with UnitsName as the unit caption.
    ''' </summary>
    Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        txHeight.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentHeight)
        txWidth.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentWidth)

        lblHeightUnits.Text = myDDCanvas.UnitsName
        lblWidthUnits.Text = myDDCanvas.UnitsName

        tmpColor = myDDCanvas.BackColor

        ' Group box captions are built from the canvas field names. namesArray is then rebuilt
        ' from the same names, which drops any rename not yet applied and keeps namesArray index i
        ' paired with LabelFields index i.
        initializeAllGroupBoxNames()
        namesArray.Clear()
        Dim i As Integer
        ' FieldCount bounds this loop, but the blocks below address items 0 through 9 directly.
        ' The canvas is therefore expected to hold at least ten fields.
        For i = 0 To myDDCanvas.LabelFields.FieldCount - 1
            namesArray.Add(myDDCanvas.LabelFields.Item(i).fieldName)
        Next

        'Disable the code that checks for changes

        skipRadioButtonCheckedEvent = True

        'LabelField1
        If myDDCanvas.LabelFields.Item(0).isSerialNumber Then
            ' Each of the ten blocks follows one pattern. A serial field shows the number box
            ' holding Next_SerialNumber and hides and blanks the text box. A constant field shows
            ' the text box with Constant_Value and hides the number box. Setting Checked here
            ' raises CheckedChanged, which the flag set just above turns into an immediate return.
            rbSerial1.Checked = True
            rbConstant1.Checked = False
            txLabelField1.Visible = False
            txLabelField1.Text = ""
            nbLabelField1.Text = myDDCanvas.LabelFields.Item(0).Next_SerialNumber.Value
            nbLabelField1.Visible = True
            labelFieldLabel1.Text = "Next Label"
        Else
            rbSerial1.Checked = False
            rbConstant1.Checked = True
            txLabelField1.Visible = True
            txLabelField1.Text = myDDCanvas.LabelFields.Item(0).Constant_Value
            ' The hidden number box is reset to 1. If the user then switches this field to serial,
            ' the box shows 1 unless they type another number.
            nbLabelField1.Text = "1"
            nbLabelField1.Visible = False
            labelFieldLabel1.Text = "Value"
        End If
        'LabelField2
        If myDDCanvas.LabelFields.Item(1).isSerialNumber Then
            ' Same pattern as LabelField1, for item index 1.
            rbSerial2.Checked = True
            rbConstant2.Checked = False
            txLabelField2.Visible = False
            txLabelField2.Text = ""
            nbLabelField2.Text = myDDCanvas.LabelFields.Item(1).Next_SerialNumber.Value
            nbLabelField2.Visible = True
            labelFieldLabel2.Text = "Next Label"
        Else
            rbSerial2.Checked = False
            rbConstant2.Checked = True
            txLabelField2.Visible = True
            txLabelField2.Text = myDDCanvas.LabelFields.Item(1).Constant_Value
            nbLabelField2.Text = "1"
            nbLabelField2.Visible = False
            labelFieldLabel2.Text = "Value"
        End If
        'LabelField3
        If myDDCanvas.LabelFields.Item(2).isSerialNumber Then
            rbSerial3.Checked = True
            rbConstant3.Checked = False
            txLabelField3.Visible = False
            txLabelField3.Text = ""
            nbLabelField3.Text = myDDCanvas.LabelFields.Item(2).Next_SerialNumber.Value
            nbLabelField3.Visible = True
            labelFieldLabel3.Text = "Next Label"
        Else
            rbSerial3.Checked = False
            rbConstant3.Checked = True
            txLabelField3.Visible = True
            txLabelField3.Text = myDDCanvas.LabelFields.Item(2).Constant_Value
            nbLabelField3.Text = "1"
            nbLabelField3.Visible = False
            labelFieldLabel3.Text = "Value"
        End If
        'LabelField4
        If myDDCanvas.LabelFields.Item(3).isSerialNumber Then
            rbSerial4.Checked = True
            rbConstant4.Checked = False
            txLabelField4.Visible = False
            txLabelField4.Text = ""
            nbLabelField4.Text = myDDCanvas.LabelFields.Item(3).Next_SerialNumber.Value
            nbLabelField4.Visible = True
            labelFieldLabel4.Text = "Next Label"
        Else
            rbSerial4.Checked = False
            rbConstant4.Checked = True
            txLabelField4.Visible = True
            txLabelField4.Text = myDDCanvas.LabelFields.Item(3).Constant_Value
            nbLabelField4.Text = "1"
            nbLabelField4.Visible = False
            labelFieldLabel4.Text = "Value"
        End If
        'LabelField5
        If myDDCanvas.LabelFields.Item(4).isSerialNumber Then
            rbSerial5.Checked = True
            rbConstant5.Checked = False
            txLabelField5.Visible = False
            txLabelField5.Text = ""
            nbLabelField5.Text = myDDCanvas.LabelFields.Item(4).Next_SerialNumber.Value
            nbLabelField5.Visible = True
            labelFieldLabel5.Text = "Next Label"
        Else
            rbSerial5.Checked = False
            rbConstant5.Checked = True
            txLabelField5.Visible = True
            txLabelField5.Text = myDDCanvas.LabelFields.Item(4).Constant_Value
            nbLabelField5.Text = "1"
            nbLabelField5.Visible = False
            labelFieldLabel5.Text = "Value"
        End If

        'LabelField6
        If myDDCanvas.LabelFields.Item(5).isSerialNumber Then
            rbSerial6.Checked = True
            rbConstant6.Checked = False
            txLabelField6.Visible = False
            txLabelField6.Text = ""
            nbLabelField6.Text = myDDCanvas.LabelFields.Item(5).Next_SerialNumber.Value
            nbLabelField6.Visible = True
            labelFieldLabel6.Text = "Next Label"
        Else
            rbSerial6.Checked = False
            rbConstant6.Checked = True
            txLabelField6.Visible = True
            txLabelField6.Text = myDDCanvas.LabelFields.Item(5).Constant_Value
            nbLabelField6.Text = "1"
            nbLabelField6.Visible = False
            labelFieldLabel6.Text = "Value"
        End If
        'LabelField7
        If myDDCanvas.LabelFields.Item(6).isSerialNumber Then
            rbSerial7.Checked = True
            rbConstant7.Checked = False
            txLabelField7.Visible = False
            txLabelField7.Text = ""
            nbLabelField7.Text = myDDCanvas.LabelFields.Item(6).Next_SerialNumber.Value
            nbLabelField7.Visible = True
            labelFieldLabel7.Text = "Next Label"
        Else
            rbSerial7.Checked = False
            rbConstant7.Checked = True
            txLabelField7.Visible = True
            txLabelField7.Text = myDDCanvas.LabelFields.Item(6).Constant_Value
            nbLabelField7.Text = "1"
            nbLabelField7.Visible = False
            labelFieldLabel7.Text = "Value"
        End If
        'LabelField8
        If myDDCanvas.LabelFields.Item(7).isSerialNumber Then
            rbSerial8.Checked = True
            rbConstant8.Checked = False
            txLabelField8.Visible = False
            txLabelField8.Text = ""
            nbLabelField8.Text = myDDCanvas.LabelFields.Item(7).Next_SerialNumber.Value
            nbLabelField8.Visible = True
            labelFieldLabel8.Text = "Next Label"
        Else
            rbSerial8.Checked = False
            rbConstant8.Checked = True
            txLabelField8.Visible = True
            txLabelField8.Text = myDDCanvas.LabelFields.Item(7).Constant_Value
            nbLabelField8.Text = "1"
            nbLabelField8.Visible = False
            labelFieldLabel8.Text = "Value"
        End If
        'LabelField9
        If myDDCanvas.LabelFields.Item(8).isSerialNumber Then
            rbSerial9.Checked = True
            rbConstant9.Checked = False
            txLabelField9.Visible = False
            txLabelField9.Text = ""
            nbLabelField9.Text = myDDCanvas.LabelFields.Item(8).Next_SerialNumber.Value
            nbLabelField9.Visible = True
            labelFieldLabel9.Text = "Next Label"
        Else
            rbSerial9.Checked = False
            rbConstant9.Checked = True
            txLabelField9.Visible = True
            txLabelField9.Text = myDDCanvas.LabelFields.Item(8).Constant_Value
            nbLabelField9.Text = "1"
            nbLabelField9.Visible = False
            labelFieldLabel9.Text = "Value"
        End If
        'LabelField10
        If myDDCanvas.LabelFields.Item(9).isSerialNumber Then
            ' Last block, for item index 9; no field beyond the tenth has controls on this form.
            rbSerial10.Checked = True
            rbConstant10.Checked = False
            txLabelField10.Visible = False
            txLabelField10.Text = ""
            nbLabelField10.Text = myDDCanvas.LabelFields.Item(9).Next_SerialNumber.Value
            nbLabelField10.Visible = True
            labelFieldLabel10.Text = "Next Label"
        Else
            rbSerial10.Checked = False
            rbConstant10.Checked = True
            txLabelField10.Visible = True
            txLabelField10.Text = myDDCanvas.LabelFields.Item(9).Constant_Value
            nbLabelField10.Text = "1"
            nbLabelField10.Visible = False
            labelFieldLabel10.Text = "Value"
        End If


        ' Alignment runs after every caption text has been set, so each label is positioned with
        ' its final text. The field captions are aligned against the number boxes, which
        ' frmDDCanvas_Load sizes to the text box width.
        alignLabelLeftOfControl(labelFieldLabel1, nbLabelField1)
        alignLabelLeftOfControl(labelFieldLabel2, nbLabelField2)
        alignLabelLeftOfControl(labelFieldLabel3, nbLabelField3)
        alignLabelLeftOfControl(labelFieldLabel4, nbLabelField4)
        alignLabelLeftOfControl(labelFieldLabel5, nbLabelField5)
        alignLabelLeftOfControl(labelFieldLabel6, nbLabelField6)
        alignLabelLeftOfControl(labelFieldLabel7, nbLabelField7)
        alignLabelLeftOfControl(labelFieldLabel8, nbLabelField8)
        alignLabelLeftOfControl(labelFieldLabel9, nbLabelField9)
        alignLabelLeftOfControl(labelFieldLabel10, nbLabelField10)
        alignLabelLeftOfControl(lblWidth, txWidth)
        alignLabelLeftOfControl(lblHeight, txHeight)
        ' Unit labels go to the right of the size boxes, while the Width and Height captions sit
        ' to their left.
        alignLabelRightOfControl(lblWidthUnits, txWidth)
        alignLabelRightOfControl(lblHeightUnits, txHeight)

        ' Handlers are re-enabled only after every radio button is in its final state. From here
        ' on, user clicks swap the controls again.
        skipRadioButtonCheckedEvent = False
    End Sub


    ''' <summary>
    ''' MyClass.New runs InitializeComponent first, so every control exists before the values are
    ''' loaded. The passed canvas is kept as the live object, and Apply changes it directly.
    ''' </summary>
    Public Sub New(ByRef srcControl As DDCanvas)
        MyClass.New()
        On Error GoTo errHandler
        myDDCanvas = srcControl
        ReInitializePropertyPageValues(False)
        Exit Sub
errHandler:
        Call errorOut("frmDDCanvas:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' True only while code is setting radio buttons, so the CheckedChanged handlers ignore those
    ''' programmatic changes.
    ''' </summary>
    Dim skipRadioButtonCheckedEvent As Boolean = False

    ''' <summary>
    ''' Pending field names, one per canvas label field in index order. The rename links edit this
    ''' list, and Apply copies it to the canvas.
    ''' </summary>
    Public namesArray As New ArrayList

    Private Sub frmResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error GoTo errHandler
        Exit Sub
errHandler:
        Call errorOut("frmDDCanvas:frmResize", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Apply catches and reports its own errors through its handler, then returns here. The form
    ''' therefore closes even when applying hit an error.
    ''' </summary>
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        On Error GoTo errHandler
        butApply_Click(sender, e)
        Me.Close()
        Exit Sub
errHandler:
        Call errorOut("frmDDCanvas:butOK_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Writes every pending edit to the canvas. Only the size is validated; colour, names and field
    ''' values are written whatever the size check found.
    ''' </summary>
    Protected Overridable Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
        On Error GoTo errHandler
        Me.Cursor = Cursors.WaitCursor
        ' Both texts must be numeric and above zero. Example: width 2.5 and height 0 passes
        ' IsNumeric but fails the > 0 test, so the message shows and the size stays as it was. The
        ' rest of Apply still runs.
        If IsNumeric(txWidth.Text) And IsNumeric(txHeight.Text) Then
            If CSng(txWidth.Text) > 0.0! And CSng(txHeight.Text) > 0.0! Then
                ' Typed values are in display units and are converted back to points before the
                ' new exactSize is built. This is the inverse of the PointsToUnits call used when
                ' loading.
                myDDCanvas.componentSize = New exactSize(myDDCanvas.UnitsToPoints(CSng(txWidth.Text)), myDDCanvas.UnitsToPoints(CSng(txHeight.Text)))
            Else
                MsgBox("Error: Bad input for either Width or Height value: Size not changed")
            End If
        Else
            MsgBox("Error: Bad input for either Width or Height value: Size not changed")
        End If
        myDDCanvas.labelColor = tmpColor


        Dim i As Integer
        ' Copies pending names back by index. namesArray was filled from the canvas's FieldCount
        ' items at load, so its index i pairs with field i.
        For i = 0 To namesArray.Count - 1
            myDDCanvas.LabelFields.Item(i).fieldName = namesArray.Item(i)
        Next

        'Set selected values based on user input of DD component
        'LabelField1
        myDDCanvas.LabelFields.Item(0).isSerialNumber = rbSerial1.Checked
        ' For each field, isSerialNumber follows the serial radio button, and only the matching
        ' value is written. That value is either the number box text parsed into a precisionNumber
        ' or the text box contents as typed. The value for the other mode keeps whatever the
        ' canvas already had.
        If rbSerial1.Checked Then
            myDDCanvas.LabelFields.Item(0).Next_SerialNumber = New precisionNumber(nbLabelField1.Text)
        Else
            myDDCanvas.LabelFields.Item(0).Constant_Value = txLabelField1.Text
        End If
        'LabelField2
        myDDCanvas.LabelFields.Item(1).isSerialNumber = rbSerial2.Checked
        If rbSerial2.Checked Then
            myDDCanvas.LabelFields.Item(1).Next_SerialNumber = New precisionNumber(nbLabelField2.Text)
        Else
            myDDCanvas.LabelFields.Item(1).Constant_Value = txLabelField2.Text
        End If
        'LabelField3
        myDDCanvas.LabelFields.Item(2).isSerialNumber = rbSerial3.Checked
        If rbSerial3.Checked Then
            myDDCanvas.LabelFields.Item(2).Next_SerialNumber = New precisionNumber(nbLabelField3.Text)
        Else
            myDDCanvas.LabelFields.Item(2).Constant_Value = txLabelField3.Text
        End If
        'LabelField4
        myDDCanvas.LabelFields.Item(3).isSerialNumber = rbSerial4.Checked
        If rbSerial4.Checked Then
            myDDCanvas.LabelFields.Item(3).Next_SerialNumber = New precisionNumber(nbLabelField4.Text)
        Else
            myDDCanvas.LabelFields.Item(3).Constant_Value = txLabelField4.Text
        End If
        'LabelField5
        myDDCanvas.LabelFields.Item(4).isSerialNumber = rbSerial5.Checked
        If rbSerial5.Checked Then
            myDDCanvas.LabelFields.Item(4).Next_SerialNumber = New precisionNumber(nbLabelField5.Text)
        Else
            myDDCanvas.LabelFields.Item(4).Constant_Value = txLabelField5.Text
        End If
        'LabelField6
        myDDCanvas.LabelFields.Item(5).isSerialNumber = rbSerial6.Checked
        If rbSerial6.Checked Then
            myDDCanvas.LabelFields.Item(5).Next_SerialNumber = New precisionNumber(nbLabelField6.Text)
        Else
            myDDCanvas.LabelFields.Item(5).Constant_Value = txLabelField6.Text
        End If
        'LabelField7
        myDDCanvas.LabelFields.Item(6).isSerialNumber = rbSerial7.Checked
        If rbSerial7.Checked Then
            myDDCanvas.LabelFields.Item(6).Next_SerialNumber = New precisionNumber(nbLabelField7.Text)
        Else
            myDDCanvas.LabelFields.Item(6).Constant_Value = txLabelField7.Text
        End If
        'LabelField8
        myDDCanvas.LabelFields.Item(7).isSerialNumber = rbSerial8.Checked
        If rbSerial8.Checked Then
            myDDCanvas.LabelFields.Item(7).Next_SerialNumber = New precisionNumber(nbLabelField8.Text)
        Else
            myDDCanvas.LabelFields.Item(7).Constant_Value = txLabelField8.Text
        End If
        'LabelField9
        myDDCanvas.LabelFields.Item(8).isSerialNumber = rbSerial9.Checked
        If rbSerial9.Checked Then
            myDDCanvas.LabelFields.Item(8).Next_SerialNumber = New precisionNumber(nbLabelField9.Text)
        Else
            myDDCanvas.LabelFields.Item(8).Constant_Value = txLabelField9.Text
        End If
        'LabelField10
        myDDCanvas.LabelFields.Item(9).isSerialNumber = rbSerial10.Checked
        If rbSerial10.Checked Then
            myDDCanvas.LabelFields.Item(9).Next_SerialNumber = New precisionNumber(nbLabelField10.Text)
        Else
            myDDCanvas.LabelFields.Item(9).Constant_Value = txLabelField10.Text
        End If
        ' These calls run after every field is written, so validation and the redraw see the whole
        ' new state. The order is: validateSettings, then clear metaFileValid, rebuild the
        ' background, and refresh the control.
        myDDCanvas.validateSettings(False)
        myDDCanvas.metaFileValid = False
        myDDCanvas.updateBackground(True, False)
        myDDCanvas.Refresh()

        ' The wait cursor is reset on both the normal path and the error path.
        Me.Cursor = Cursors.Default
        Exit Sub
errHandler:
        Me.Cursor = Cursors.Default
        Call errorOut("frmDDCanvas:butApply_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Closing without Apply leaves the canvas untouched. Values left in the controls, tmpColor and
    ''' namesArray are reloaded from the canvas the next time the form becomes visible.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo errHandler
        Me.Close()
        Exit Sub
errHandler:
        Call errorOut("frmDDCanvas:butCancel_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butLabelColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLabelColor.Click
        On Error GoTo errHandler
        ' The dialog opens on the pending colour, and any result except Cancel replaces it. The
        ' canvas sees the new colour only after Apply.
        ColorDialog1.Color = tmpColor
        If Not ColorDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            tmpColor = ColorDialog1.Color
        End If
        Exit Sub
errHandler:
        Call errorOut("frmDDCanvas:butLabelColor_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butChangeLabelSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butChangeLabelSize.Click
        ' The label stock definition dialog opens in inch units. Afterwards the size boxes are
        ' refilled from the canvas height and width, so they show whatever size the dialog left.
        ' Any unapplied typing in those two boxes is replaced.
        myDDCanvas.OwnerLabelComponent.PrintingLayout.LabelStockDefinition.ShowDialog(False, supportedUnits.inch, "")
        txHeight.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentHeight)
        txWidth.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentWidth)
    End Sub

    Private Sub frmDDCanvas_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Every time the form is shown, the controls are reloaded from the canvas and edits never
        ' applied are lost. Hiding the form does not trigger a reload.
        If Me.Visible Then
            ReInitializePropertyPageValues(True)
        End If
    End Sub

    Private Sub frmDDCanvas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every number box takes the width of the first text box. A field therefore occupies the
        ' same width whichever of its two controls is showing.
        nbLabelField1.Width = txLabelField1.Width
        nbLabelField2.Width = txLabelField1.Width
        nbLabelField3.Width = txLabelField1.Width
        nbLabelField4.Width = txLabelField1.Width
        nbLabelField5.Width = txLabelField1.Width
        nbLabelField6.Width = txLabelField1.Width
        nbLabelField7.Width = txLabelField1.Width
        nbLabelField8.Width = txLabelField1.Width
        nbLabelField9.Width = txLabelField1.Width
        nbLabelField10.Width = txLabelField1.Width
    End Sub

    ''' <summary>
    ''' One handler per field serves both of its radio buttons. The branch depends on which button
    ''' raised the event, not on its Checked value. It returns at once while
    ''' ReInitializePropertyPageValues is setting the buttons.
    ''' </summary>
    Private Sub rb1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial1.CheckedChanged, rbConstant1.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        ' The constant button shows the free-text box. Any other sender, which here can only be
        ' the serial button, shows the number box.
        If sender Is rbConstant1 Then
            nbLabelField1.Visible = False
            txLabelField1.Visible = True
            labelFieldLabel1.Text = "Value"
        Else
            nbLabelField1.Visible = True
            txLabelField1.Visible = False
            labelFieldLabel1.Text = "Next Number"
        End If
        ' The caption is realigned after its text changes, since "Next Number" and "Value" differ
        ' in length.
        alignLabelLeftOfControl(labelFieldLabel1, txLabelField1)
    End Sub
    ''' <summary>
    ''' Same logic as rb1_CheckedChanged, for field 2.
    ''' </summary>
    Private Sub rb2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial2.CheckedChanged, rbConstant2.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant2 Then
            nbLabelField2.Visible = False
            txLabelField2.Visible = True
            labelFieldLabel2.Text = "Value"
        Else
            nbLabelField2.Visible = True
            txLabelField2.Visible = False
            labelFieldLabel2.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel2, txLabelField2)
    End Sub
    Private Sub rb3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial3.CheckedChanged, rbConstant3.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant3 Then
            nbLabelField3.Visible = False
            txLabelField3.Visible = True
            labelFieldLabel3.Text = "Value"
        Else
            nbLabelField3.Visible = True
            txLabelField3.Visible = False
            labelFieldLabel3.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel3, txLabelField3)
    End Sub
    Private Sub rb4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial4.CheckedChanged, rbConstant4.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant4 Then
            nbLabelField4.Visible = False
            txLabelField4.Visible = True
            labelFieldLabel4.Text = "Value"
        Else
            nbLabelField4.Visible = True
            txLabelField4.Visible = False
            labelFieldLabel4.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel4, txLabelField4)
    End Sub
    ''' <summary>
    ''' Same logic as rb1_CheckedChanged, for field 5.
    ''' </summary>
    Private Sub rb5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial5.CheckedChanged, rbConstant5.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant5 Then
            nbLabelField5.Visible = False
            txLabelField5.Visible = True
            labelFieldLabel5.Text = "Value"
        Else
            nbLabelField5.Visible = True
            txLabelField5.Visible = False
            labelFieldLabel5.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel5, txLabelField5)
    End Sub
    Private Sub rb6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial6.CheckedChanged, rbConstant6.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant6 Then
            nbLabelField6.Visible = False
            txLabelField6.Visible = True
            labelFieldLabel6.Text = "Value"
        Else
            nbLabelField6.Visible = True
            txLabelField6.Visible = False
            labelFieldLabel6.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel6, txLabelField6)
    End Sub
    Private Sub rb7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial7.CheckedChanged, rbConstant7.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant7 Then
            nbLabelField7.Visible = False
            txLabelField7.Visible = True
            labelFieldLabel7.Text = "Value"
        Else
            nbLabelField7.Visible = True
            txLabelField7.Visible = False
            labelFieldLabel7.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel7, txLabelField7)
    End Sub
    Private Sub rb8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial8.CheckedChanged, rbConstant8.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant8 Then
            nbLabelField8.Visible = False
            txLabelField8.Visible = True
            labelFieldLabel8.Text = "Value"
        Else
            nbLabelField8.Visible = True
            txLabelField8.Visible = False
            labelFieldLabel8.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel8, txLabelField8)
    End Sub
    Private Sub rb9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial9.CheckedChanged, rbConstant9.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant9 Then
            nbLabelField9.Visible = False
            txLabelField9.Visible = True
            labelFieldLabel9.Text = "Value"
        Else
            nbLabelField9.Visible = True
            txLabelField9.Visible = False
            labelFieldLabel9.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel9, txLabelField9)
    End Sub
    ''' <summary>
    ''' Same logic as rb1_CheckedChanged, for the tenth field.
    ''' </summary>
    Private Sub rb10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSerial10.CheckedChanged, rbConstant10.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub
        If sender Is rbConstant10 Then
            nbLabelField10.Visible = False
            txLabelField10.Visible = True
            labelFieldLabel10.Text = "Value"
        Else
            nbLabelField10.Visible = True
            txLabelField10.Visible = False
            labelFieldLabel10.Text = "Next Number"
        End If
        alignLabelLeftOfControl(labelFieldLabel10, txLabelField10)
    End Sub
    ''' <summary>
    ''' Sets the group box caption and link text for zero-based index i; captions show i + 1. A name
    ''' that is empty or equals the default LabelField&lt;n&gt; gets the plain caption and the link
    ''' text "Name Field". Any other name gets " = LabelField(name)" appended and "Rename Field".
    ''' Example: i = 2 with "LabelField3" gives "LabelField(3)", and with "Lot" gives "LabelField(3)
    ''' = LabelField(Lot)".
    ''' </summary>
    Private Sub updateAGroupBoxName(ByVal i As Integer, ByVal fieldName As String)
        Dim makeName As String = ""
        Dim actionName As String = "Name Field"
        If fieldName <> "" And fieldName <> "LabelField" & (i + 1) Then
            makeName = " = LabelField(" & fieldName & ")"
            actionName = "Rename Field"
        End If
        ' An index outside 0 to 9 matches no case and changes nothing.
        Select Case i
            Case 0
                GroupBox1.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField1.Text = actionName
            Case 1
                GroupBox2.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField2.Text = actionName
            Case 2
                GroupBox3.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField3.Text = actionName
            Case 3
                GroupBox4.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField4.Text = actionName
            Case 4
                GroupBox5.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField5.Text = actionName
            Case 5
                GroupBox6.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField6.Text = actionName
            Case 6
                GroupBox7.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField7.Text = actionName
            Case 7
                GroupBox8.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField8.Text = actionName
            Case 8
                GroupBox9.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField9.Text = actionName
            Case 9
                GroupBox10.Text = "LabelField(" & i + 1 & ")" & makeName
                llRenameField10.Text = actionName
        End Select
    End Sub
    ''' <summary>
    ''' Reads names from the canvas, not from namesArray, so after a reload the captions show the
    ''' applied names.
    ''' </summary>
    Private Sub initializeAllGroupBoxNames()
        Dim i As Integer
        For i = 0 To myDDCanvas.LabelFields.FieldCount - 1
            updateAGroupBoxName(i, myDDCanvas.LabelFields.Item(i).fieldName)
        Next
    End Sub

    ''' <summary>
    ''' One handler serves all ten rename links, and the sender identifies the field index.
    ''' </summary>
    Private Sub llRenameField1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRenameField1.LinkClicked, llRenameField2.LinkClicked, llRenameField3.LinkClicked, llRenameField4.LinkClicked, llRenameField5.LinkClicked, llRenameField6.LinkClicked, llRenameField7.LinkClicked, llRenameField8.LinkClicked, llRenameField9.LinkClicked, llRenameField10.LinkClicked
        Dim i As Integer = 0
        If sender Is llRenameField1 Then
            i = 0
        ElseIf sender Is llRenameField2 Then
            i = 1
        ElseIf sender Is llRenameField3 Then
            i = 2
        ElseIf sender Is llRenameField4 Then
            i = 3
        ElseIf sender Is llRenameField5 Then
            i = 4
        ElseIf sender Is llRenameField6 Then
            i = 5
        ElseIf sender Is llRenameField7 Then
            i = 6
        ElseIf sender Is llRenameField8 Then
            i = 7
        ElseIf sender Is llRenameField9 Then
            i = 8
        ElseIf sender Is llRenameField10 Then
            i = 9
        Else
            ' On this branch i stays 0, so the prompt that follows is for the first field.
            MsgBox("Unhandeled Sender Type -- Should be impossible")
        End If
        ' The prompt offers the pending name from namesArray as its default.
        Dim result As String = InputBox("Please provide a name for FieldName(" & i + 1 & ").", "FieldName Renaming", CStr(namesArray.Item(i)))
        ' InputBox returns an empty string when cancelled, and trimming turns an all-blank entry
        ' into an empty string too. Both cases leave the name unchanged.
        result = Trim(result)
        If result = "" Then Exit Sub

        ' Searches every pending name without regard to case (CompareMethod.Text); j ends as the
        ' last matching index, or -1 if none matched. Example: "Lot" at 0 and "Batch" at 1.
        ' Renaming field 1 to "lot" finds j = 0, which differs from i = 1, so the conflict message
        ' shows and nothing changes. Renaming field 0 to "LOT" finds j = 0 = i and is accepted.
        Dim j As Integer = -1
        Dim nameIndex As Integer
        For nameIndex = 0 To namesArray.Count - 1
            If StrComp(namesArray.Item(nameIndex), result, CompareMethod.Text) = 0 Then j = nameIndex
        Next
        If j <> -1 And j <> i Then
            'Nameconflict
            MsgBox("The name '" & result & "' is already in use by LabelField(" & j + 1 & ").")
            Exit Sub
        End If
        ' An accepted name updates namesArray and the caption straight away. The canvas keeps the
        ' old name until Apply copies namesArray across.
        If j = -1 Or j = i Then
            'Name is OK
            namesArray.Item(i) = result
            updateAGroupBoxName(i, result)
        End If

    End Sub

End Class
