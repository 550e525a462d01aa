''' <summary>
''' The item property dialogs: each page is built on a real item of a new label, its controls are
''' set as a user would, and Apply writes them into the item, read back from the item's saved XML.
''' </summary>
Public Class PropertyDialogTests
    Private added As DDSubComponent

    ''' <summary>
    ''' One row per item kind: a setting on the kind's own page, and the attribute of the saved item
    ''' it must reach. Every row also moves the item to 1 inch from the left on the Position page.
    ''' </summary>
    <Theory>
    <InlineData("Text", "cmboFontSize", "20", "FontSize", "20")>
    <InlineData("Micr", "nbCharacterSpacing", "0.05", "CharacterSpacing", "0.05")>
    <InlineData("Line", "nbLineThickness", "3", "lineThickness", "3")>
    <InlineData("Shape", "rbEllipse", "True", "ShapeType", "1")>
    <InlineData("Linear", "chkCheckCharacter", "False", "BarcodeCheckCharacter", "False")>
    <InlineData("QRCode", "txCaptionAbove", "Top", "CaptionAbove", "Top")>
    <InlineData("PDF417", "ckTruncated", "True", "Truncated", "True")>
    <InlineData("DataMatrix", "chkApplyTilde", "False", "ApplyTilde", "False")>
    <InlineData("Aztec", "ckReaderInitialization", "True", "ReaderInitialization", "True")>
    <InlineData("Maxicode", "Caption above:", "Top", "CaptionAbove", "Top")>
    <InlineData("Databar", "ckShowText", "False", "ShowText", "False")>
    Public Sub EachItemPageAppliesItsSettingsToTheItem(ByVal kind As String, ByVal control As String, ByVal value As String, ByVal attribute As String, ByVal expected As String)
        Dim canvas As DDCanvas = newCanvas()
        Dim item As DDSubComponent = addItem(canvas, kind)
        Using page As Form = openPage(item)
            setControl(page, control, value)
            setControl(page, "nbLeft", "1")
            apply(page)
        End Using

        Assert.Equal(72.0!, item.componentLeft, 2)
        Assert.Equal(expected, item.fullBluePrint(False).SelectSingleNode("//@" & attribute).Value)
    End Sub

    ''' <summary>
    ''' Under Mono a metafile's Graphics reports 0 dpi; the text drawn into it must not size the item.
    ''' </summary>
    <Fact>
    Public Sub TextSizedToItsLineKeepsAMeasuredWidth()
        Dim canvas As DDCanvas = newCanvas()
        Dim text As DDText = CType(addItem(canvas, "Text"), DDText)
        Using page As Form = openPage(text)
            setControl(page, "rbAutoSizeHorizontally", "True")
            apply(page)
        End Using

        Assert.True(text.AutoSizeHorizontally)
        Assert.InRange(text.componentWidth, 1.0!, 200.0!)
    End Sub

    ''' <summary>
    ''' A MICR line read from a label at a size beyond the slider's 11 to 13 pt still opens its page.
    ''' </summary>
    <Fact>
    Public Sub MicrPageOpensOnAFontSizeBeyondItsSlider()
        Dim micr As DDMicr = CType(addItem(newCanvas(), "Micr"), DDMicr)
        micr.mFont = New Font("Arial", 20)
        Using page As Form = openPage(micr)
            Assert.Equal(1300, CType(ctl(page, "TrackBarSize"), TrackBar).Value)
        End Using
    End Sub

    <Fact>
    Public Sub IncrementedValueCountsFromStartByStep()
        Dim canvas As DDCanvas = newCanvas()
        Dim text As DDText = CType(addItem(canvas, "Text"), DDText)
        Using page As Form = openPage(text)
            setControl(page, "cmboValueType", "Incremented")
            setControl(page, "nb_fv_StartValue", "5")
            setControl(page, "nbStepValue", "2")
            setControl(page, "txPrefix", "No.")
            apply(page)
        End Using

        Dim values As New List(Of String)
        For n As Integer = 1 To 3
            canvas.currentLabelNumber = n
            values.Add(text.Value(1))
        Next
        Assert.Equal(New String() {"No.5", "No.7", "No.9"}, values.ToArray())
    End Sub

    <Fact>
    Public Sub FormulaValueIsResolvedForTheLabel()
        Dim canvas As DDCanvas = newCanvas()
        Dim text As DDText = CType(addItem(canvas, "Text"), DDText)
        Using page As Form = openPage(text)
            setControl(page, "cmboValueType", "Formula")
            CType(ctl(page, "FormulaControl1"), FormulaControl).formula = "L# * 10"
            apply(page)
        End Using

        canvas.currentLabelNumber = 3
        Assert.Equal("30", text.Value(1))
    End Sub

    ''' <summary>
    ''' A two-row table; the item takes characters 3 and 4 of column 1 of its label's row, and the
    ''' page shows the same result as its example before it is applied.
    ''' </summary>
    <Fact>
    Public Sub LinkedValueTakesPartOfTheLabelsRow()
        Dim canvas As DDCanvas = newCanvas()
        Dim data As LinkedData = CType(canvas.ExternalDataSet.AllLinkedData(1), LinkedData)
        data.makeInternalDataTable()
        data.linkedDataTable.Rows.Add("a", "ABCDEFG", "x")
        data.linkedDataTable.Rows.Add("b", "HIJKLMN", "y")
        Dim text As DDText = CType(addItem(canvas, "Text"), DDText)
        canvas.currentLabelNumber = 2
        Dim example As String
        Using page As Form = openPage(text)
            setControl(page, "cmboValueType", "External Data")
            setControl(page, "cmboTableName", CStr(CType(ctl(page, "cmboTableName"), ComboBox).Items(0)))
            setControl(page, "nudSourceColumn", "1")
            setControl(page, "chFullLinkedCell", "False")
            setControl(page, "nudStartIndex", "3")
            setControl(page, "nudLength", "2")
            setControl(page, "txSuffix", "!")
            example = ctl(page, "txExample").Text
            apply(page)
        End Using

        Assert.Equal("JK!", example)
        Assert.Equal("JK!", text.Value(1))
        canvas.currentLabelNumber = 1
        Assert.Equal("CD!", text.Value(1))
    End Sub

    ''' <summary>
    ''' Letters for EAN-13 reach the item's own check: its message, once, and no error window.
    ''' </summary>
    <Fact>
    Public Sub LinearItemRefusesLettersForEan13WithItsMessage()
        Dim canvas As DDCanvas = newCanvas()
        Dim barcode As DDSubComponent = addItem(canvas, "Linear")
        Dim shown As New List(Of String)
        Using closer As New Timer With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If f.Modal Then
                                                shown.Add(f.GetType().Name)
                                                f.Close()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            Using page As Form = openPage(barcode)
                setControl(page, "tx_SV_StandardValue", "ABC123")
                setControl(page, "cmbSymbology", "Ean13")
                apply(page)
            End Using
        End Using

        Assert.Equal(New String() {"MessageBoxForm"}, shown.ToArray())
    End Sub

    Private Shared Function newCanvas() As DDCanvas
        For Each c As Control In New DesignSpace().Controls
            If TypeOf c Is DDComponent Then Return CType(c, DDComponent).getCanvas()
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds through the canvas as the menus do; the item is taken from the canvas's own event, as an
    ''' add may report a drawing fault after the item is in place.
    ''' </summary>
    Private Function addItem(ByVal canvas As DDCanvas, ByVal kind As String) As DDSubComponent
        AddHandler canvas.NewComponentAdded, AddressOf itemAdded
        Select Case kind
            Case "Text" : canvas.addText()
            Case "Micr" : canvas.addMICR()
            Case "Line" : canvas.addLine(RotationAngles.angle_0)
            Case "Shape" : canvas.addShape()
            Case "Linear" : canvas.addBarcode_Linear()
            Case "QRCode" : canvas.addBarcode_QRCode()
            Case "PDF417" : canvas.addBarcode_PDF417()
            Case "DataMatrix" : canvas.addBarcode_DataMatrix()
            Case "Aztec" : canvas.addBarcode_Aztec()
            Case "Maxicode" : canvas.addBarcode_Maxicode()
            Case "Databar" : canvas.aDDBarCode_Databar()
        End Select
        RemoveHandler canvas.NewComponentAdded, AddressOf itemAdded
        Return added
    End Function

    Private Sub itemAdded(ByRef c As DDSubComponent)
        added = c
    End Sub

    ''' <summary>
    ''' The page each item's showPropertyWindow builds, shown without waiting, so it fills itself
    ''' from the item as it does when it opens.
    ''' </summary>
    Private Shared Function openPage(ByVal item As DDSubComponent) As Form
        Dim page As Form
        Select Case True
            Case TypeOf item Is DDMicr : page = New frmDDMicr(CType(item, DDMicr))
            Case TypeOf item Is DDText : page = New frmDDText(CType(item, DDText))
            Case TypeOf item Is DDLine : page = New frmDDLine(CType(item, DDLine))
            Case TypeOf item Is DDShape : page = New frmDDShape(CType(item, DDShape))
            Case TypeOf item Is DDBarcode_Linear : page = New frmDDBarcode_Linear(CType(item, DDBarcode_Linear))
            Case TypeOf item Is DDBarCode_QRCode : page = New frmDDBarCode_QRCode(CType(item, DDBarCode_QRCode))
            Case TypeOf item Is DDBarcode_PDF417 : page = New frmDDBarcode_PDF417(CType(item, DDBarcode_PDF417))
            Case TypeOf item Is DDBarcode_DataMatrix : page = New frmDDBarcode_DataMatrix(CType(item, DDBarcode_DataMatrix))
            Case TypeOf item Is DDBarCode_Aztec : page = New frmDDBarCode_Aztec(CType(item, DDBarCode_Aztec))
            Case TypeOf item Is DDBarcode_Maxicode : page = New frmDDBarcode_Maxicode(CType(item, DDBarcode_Maxicode))
            Case Else : page = New frmDDBarCode_Databar(CType(item, DDBarCode_Databar))
        End Select
        page.Show()
        Return page
    End Function

    Private Shared Sub apply(ByVal page As Form)
        CType(ctl(page, "butApply"), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' A control by name or, for pages built without names, the editor added after the label with
    ''' that caption.
    ''' </summary>
    Private Shared Function ctl(ByVal page As Form, ByVal name As String) As Control
        Dim found As Control() = page.Controls.Find(name, True)
        If found.Length > 0 Then Return found(0)
        For Each l As Label In allOf(Of Label)(page)
            If l.Text = name Then Return l.Parent.Controls(l.Parent.Controls.GetChildIndex(l) + 1)
        Next
        Return Nothing
    End Function

    Private Shared Function allOf(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim result As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then result.Add(CType(c, T))
            result.AddRange(allOf(Of T)(c))
        Next
        Return result
    End Function

    Private Shared Sub setControl(ByVal page As Form, ByVal name As String, ByVal value As String)
        Dim c As Control = ctl(page, name)
        If TypeOf c Is CheckBox Then
            CType(c, CheckBox).Checked = CBool(value)
        ElseIf TypeOf c Is RadioButton Then
            CType(c, RadioButton).Checked = CBool(value)
        ElseIf TypeOf c Is NumericUpDown Then
            ' Typed into the box, which is then left.
            c.Text = value
            GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        ElseIf TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList Then
            CType(c, ComboBox).SelectedItem = value
        Else
            c.Text = value
        End If
    End Sub
End Class
