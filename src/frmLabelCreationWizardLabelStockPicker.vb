' A wizard page that lets the user choose a label stock definition by product name and then by
' label name, and shows that stock's layout, size and paper. On load it builds a collection of
' categories keyed by product name, filling it from the predefined definitions file and from each
' matching file in the custom folder, and then fills the product combo. Choosing a product fills
' the label list, and choosing a label fills the preview panel. The list text (label name, or name
' plus " - " plus description) links a list entry back to its definition. Every new or edited
' definition passes through addANewStockToKnownList, which settles name clashes with an
' overwrite/rename/cancel dialog.
Imports System.Xml
Public Class frmLabelCreationWizardLabelStockPicker
    Inherits frmLabelCreationWizardTemplate

    Dim mWizardmode As Boolean
    ''' <summary>
    ''' Read from the canvas in the constructor; passed to the edit dialogs and used to convert
    ''' point sizes for display.
    ''' </summary>
    Dim Units As supportedUnits
    ''' <summary>
    ''' Supplies the printer name for the edit dialogs, and the page size is set through it in
    ''' validateData.
    ''' </summary>
    Dim mPrintOptions As PrintOptions

    Public Sub New(ByVal wizardmode As Boolean, ByRef PrinterLayout As PrintOptions)
        ' Any error jumps to the empty handler, so construction simply stops with whatever fields
        ' were already assigned.
        On Error GoTo errorHandler
        mWizardmode = wizardmode
        Units = PrinterLayout.LabelComponent1.DDCanvas1.Units
        mPrintOptions = PrinterLayout
        InitializeComponent()
        Me.wizardMode = wizardmode
        Exit Sub
errorHandler:
    End Sub

    Public ReadOnly Property selectedStockDefinition() As StockDefn
        Get
            Return getSelectedStock()
        End Get
    End Property

    ''' <summary>
    ''' Setting the combo index raises cmboLabelProducts_SelectedValueChanged when the index
    ''' actually changes, which refills lstLabelNames before it is searched below.
    ''' </summary>
    Private Sub selectAStock(ByVal s As StockDefn)
        If cmboLabelProducts.Items.Contains(s.ProductName) Then
            cmboLabelProducts.SelectedIndex = cmboLabelProducts.Items.IndexOf(s.ProductName)
        Else
            MsgBox("Can not select Stock Definitions " & s.LabelName & " UnKnown ProductName")
            Exit Sub
        End If
        Dim entry As String = s.LabelName
        ' The entry text is rebuilt exactly as the list was filled, e.g. LabelName "5160" with
        ' Description "Address" gives "5160 - Address".
        If s.Description <> "" Then entry = s.LabelName & " - " & s.Description
        If lstLabelNames.Items.Contains(entry) Then
            lstLabelNames.SelectedIndex = lstLabelNames.Items.IndexOf(entry)
        Else
            MsgBox("Can not select Stock Definitions " & s.LabelName & " UnKnown LabelName")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Matches the product case-insensitively, then rebuilds each stock's list text and compares it
    ''' without a compare method, so that comparison follows the module's Option Compare setting.
    ''' Returns Nothing when either control has no selection, when nothing matches, or after
    ''' errorOut handles an error.
    ''' </summary>
    Private Function getSelectedStock() As StockDefn
        On Error GoTo errorHandler
        If lstLabelNames.SelectedIndex = -1 Or cmboLabelProducts.SelectedIndex = -1 Then Return Nothing

        For Each cat As LabelCategory In allKnownStockDefs
            If StrComp(cmboLabelProducts.Items(cmboLabelProducts.SelectedIndex).ToString(), cat.Name, CompareMethod.Text) = 0 Then
                'found the right manufacturer
                For Each s As StockDefn In cat.stocks
                    'check for combine name
                    If s.Description <> "" Then
                        If StrComp(lstLabelNames.Items(lstLabelNames.SelectedIndex).ToString(), s.LabelName & " - " & s.Description) = 0 Then
                            Return s
                        End If
                    Else
                        If StrComp(lstLabelNames.Items(lstLabelNames.SelectedIndex).ToString(), s.LabelName) = 0 Then
                            Return s
                        End If
                    End If
                Next
            End If
        Next
        'did not find the label defn
        Return Nothing
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:getSelectedStock", False, True, 0, Nothing)
    End Function
    Private Sub loadinPredefinedLabels()
        On Error GoTo errorHandler
        ' Does nothing when the predefined file is absent. Each definition read goes through
        ' addANewStockToKnownList, so a duplicate name raises the conflict dialog.
        Dim Predefinedfi As New System.IO.FileInfo(StockDefn.PredefinedStockDefinitionsPath)
        If Predefinedfi.Exists Then
            Dim labels As Collection
            Dim boot As New StockDefn(Nothing)
            labels = boot.getAllStockDefinitionssinFile(StockDefn.PredefinedStockDefinitionsPath)
            For Each Stockdefn As StockDefn In labels
                addANewStockToKnownList(Stockdefn)
            Next
        End If
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:loadinPredefinedLabels", False, True, 0, Nothing)
    End Sub
    Private Sub loadinCustomLabels()
        On Error GoTo errorHandler
        Dim dirinfo As New System.IO.DirectoryInfo(StockDefn.CustomStockDefinitionsFolderName)
        If dirinfo.Exists Then
            Dim s As StockDefn
            For Each filename As System.IO.FileInfo In dirinfo.GetFiles()
                ' FileInfo.Extension includes the leading dot, hence the "." prefix. The
                ' comparison ignores case.
                If StrComp(filename.Extension, "." & StockDefn.fileExtension, CompareMethod.Text) = 0 Then
                    s = Nothing
                    ' A fresh object for each file, because the category collections store the
                    ' instance that is added.
                    s = New StockDefn(Nothing)
                    s.loadFromFile(filename.FullName, 0)
                    addANewStockToKnownList(s)
                End If
            Next
        End If
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:loadinCustoLabel1s", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Adds the first free numeric suffix within the named category. For example, if base and
    ''' base-2 both exist, it returns base-3. Returns base unchanged when it is free or no category
    ''' has that product name.
    ''' </summary>
    Private Function uniqueName(ByVal prodname As String, ByVal base As String) As String
        For Each cat As LabelCategory In allKnownStockDefs
            If StrComp(cat.Name, prodname, CompareMethod.Text) = 0 Then
                If cat.contains(base) Then
                    'try adding a number to it
                    Dim i As Integer = 2
                    Do While (cat.contains(base & "-" & i))
                        i = i + 1
                    Loop
                    Return base & "-" & i
                Else
                    Return base
                End If
            End If
        Next
        Return base
    End Function
    ''' <summary>
    ''' Finds the category by product name, ignoring case. With no clash, it adds the stock; with no
    ''' such category, it creates one. Returns True when the stock ends up in the collection.
    ''' </summary>
    Private Function addANewStockToKnownList(ByRef s As StockDefn) As Boolean
        On Error GoTo errorHandler
        For Each cat As LabelCategory In allKnownStockDefs
            If StrComp(cat.Name, s.ProductName, CompareMethod.Text) = 0 Then
                'right cat
                'is there one here already named that?
                If cat.contains(s.LabelName) Then
                    'exists in this category and we are going to deal with it
                    Dim i As Integer = 2
                    Do While (cat.contains(s.LabelName & "-" & i))
                        i = i + 1
                    Loop
                    Dim Dlgoverride As New frmBut1But2But3Box("There is already a label definition name " & vbCrLf & vbTab & s.ProductName & " - " & s.LabelName & vbCrLf & "Would you like to OVERWRITE that definition, choose a different name (RENAME), or CANCEL operation?", "Overwrite", "Rename", "Cancel", "Label definition naming conflict")
                    Dim dlgResult As frmBut1But2But3Box.But1But2But3Results = Dlgoverride.But1But2But3Result
                    Dlgoverride.Dispose()
                    Select Case dlgResult
                        Case frmBut1But2But3Box.But1But2But3Results.But3
                            Return False
                        Case frmBut1But2But3Box.But1But2But3Results.But1
                            'Overwrite
                            'remove current entry so that we can replace it.
                            cat.update(s)
                            Return True
                        ' A dialog closed without a choice is treated as Rename. After the editor,
                        ' the call recurses because the user may have typed another clashing name;
                        ' the definition is saved only once it has been added.
                        Case frmBut1But2But3Box.But1But2But3Results.But2, frmBut1But2But3Box.But1But2But3Results.None
                            'rename
                            s.LabelName = s.LabelName & "-" & i
                            If (s.Edit(wizardMode, Units, mPrintOptions.PrinterName) = DialogResult.Cancel) Then Return False
                            If addANewStockToKnownList(s) Then
                                s.save(True)
                                Return True
                            End If
                            Return False
                    End Select
                    ' Reached only for a dialog result not listed above, returning False.
                    Exit Function
                Else
                    cat.add(s)
                    Return True
                End If
            End If
        Next
        ' No category had this product name. The new one is keyed by name, and Collection keys
        ' ignore case, which matches the Text comparisons above.
        Dim newCat As LabelCategory = New LabelCategory(s.ProductName)
        newCat.add(s)
        allKnownStockDefs.Add(newCat, newCat.Name)
        Return True
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:addANewStockToKnownList", False, True, 0, Nothing)
    End Function
    Private Sub populateLabelStockCombo()
        On Error GoTo errorHandler
        ' Filled only once, so repeated calls add no duplicates. "Custom" is appended unless a
        ' category already has that exact text.
        If cmboLabelProducts.Items.Count = 0 Then
            For Each cat As LabelCategory In allKnownStockDefs
                cmboLabelProducts.Items.Add(cat.Name)
            Next
            'add a special category for custom
            If Not cmboLabelProducts.Items.Contains("Custom") Then cmboLabelProducts.Items.Add("Custom")
        End If
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:populateLabelStockCombo", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Rebuilt on every Load. Each category holds its stocks keyed by label name.
    ''' </summary>
    Dim allKnownStockDefs As Collection
    Private Sub frmLabelCreationWizardLabelStockPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        allKnownStockDefs = New Collection
        loadinPredefinedLabels()
        loadinCustomLabels()
        populateLabelStockCombo()
        ' Selects the second product entry, only when nothing is selected and there are at least
        ' two entries. The resulting change event fills the label list, which has no selection
        ' yet, so showPreviewDetails hides the panel.
        If cmboLabelProducts.SelectedIndex = -1 And cmboLabelProducts.Items.Count > 1 Then cmboLabelProducts.SelectedIndex = 1
        showPreviewDetails()
        MidaDexApp.alignLabelLeftWithControl(lblLabelNumber, lstLabelNames)
        lblManufacturer.Left = lblLabelNumber.Left
        MidaDexApp.alignControlRightOfLabel(cmboLabelProducts, lblLabelNumber)
        ' Stretches the combo so its right edge lines up with the right edge of gbLabelInfo.
        cmboLabelProducts.Width = gbLabelInfo.Left + gbLabelInfo.Width - cmboLabelProducts.Left
        Visible = True
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:frmLabelCreationWizardLabelStockPicker_Load", False, True, 0, Nothing)
    End Sub
    Private Sub cmboLabelProducts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboLabelProducts.SelectedValueChanged, cmboLabelProducts.Click
        'insert the list of labels available for them
        On Error GoTo errorHandler
        ' Cleared first, so when no product is selected or no category matches, the list stays
        ' empty. The name comparison here has no compare method and follows Option Compare.
        lstLabelNames.Items.Clear()
        For Each cat As LabelCategory In allKnownStockDefs
            If cmboLabelProducts.SelectedIndex <> -1 AndAlso _
                StrComp(cmboLabelProducts.Items(cmboLabelProducts.SelectedIndex).ToString(), cat.Name) = 0 Then
                'found the right manufacturer
                For Each s As StockDefn In cat.stocks
                    If s.Description <> "" Then
                        lstLabelNames.Items.Add(s.LabelName & " - " & s.Description)
                    Else
                        lstLabelNames.Items.Add(s.LabelName)
                    End If
                Next
                ' Only the first matching category is listed.
                Exit For
            End If
        Next
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:cmboLabelProducts_SelectedValueChanged", False, True, 0, Nothing)
    End Sub
    Private Sub showPreviewDetails()
        On Error GoTo errorHandler
        Dim s As StockDefn
        s = getSelectedStock()
        ' With no selection, the whole preview group is hidden rather than left showing stale
        ' values.
        If s Is Nothing Then
            gbLabelInfo.Visible = False
            Exit Sub
        End If
        gbLabelInfo.Visible = True
        If s.Description = "" Then
            lblLabelDescription.Visible = False
            lblLabelDescriptionValue.Visible = False
        Else
            lblLabelDescription.Visible = True
            lblLabelDescriptionValue.Visible = True
            lblLabelDescriptionValue.Text = s.Description
        End If
        ' Shown as columns by rows, e.g. 3 columns and 10 rows give "3 x 10".
        lblTypeValue.Text = s.ColsPerPage & " x " & s.RowsPerPage

        ' Stock sizes are held in points and converted to the page's Units for display.
        lblHeightValue.Text = PointsToUnits(s.LabelHeight, Units) & " " & UnitsName(Units)
        lblWidthValue.Text = PointsToUnits(s.LabelWidth, Units) & " " & UnitsName(Units)
        lblPageSizeValue.Text = s.PaperSize.PaperName
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:showPreviewDetails", False, True, 0, Nothing)
    End Sub

    Private Sub lstLabelNames_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLabelNames.SelectedIndexChanged
        showPreviewDetails()
    End Sub

    ''' <summary>
    ''' Opens an editor on a copy of the selected definition, not the definition itself. The copy is
    ''' made by loading the current definition's blueprint XML into a new StockDefn.
    ''' </summary>
    Private Sub showLabelDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLabelDescription.Click, lblHeight.Click, lblWidth.Click, lblType.Click, lblPageSize.Click, lblWidthValue.Click, lblTypeValue.Click, lblPageSizeValue.Click, lblLabelDescriptionValue.Click, lblHeightValue.Click, butLabelStockDetails.Click
        On Error GoTo errorHandler
        If getSelectedStock() Is Nothing Then
            MsgBox("Please first select a label name")
            Exit Sub
        Else

            Dim createHelper As New StockDefn(Nothing)
            Dim curDef As StockDefn = getSelectedStock()
            Dim createXmlDoc As XmlDocument = New XmlDocument()
            createXmlDoc.CreateNode(XmlNodeType.Element, "Document", "")
            Dim curNode As XmlNode = createXmlDoc.CreateElement("Label_Stock_Definition")
            createHelper.blueprint = curDef.bluePrint(curNode, True, "")
            curNode = Nothing
            ' Fresh nodes are used for each serialization, so the two blueprints can be compared
            ' by their XML text.
            curNode = createXmlDoc.CreateElement("Label_Stock_Definition")
            Dim checkNode As XmlNode = createXmlDoc.CreateElement("Label_Stock_Definition")
            ' Without print options, the editor gets an empty printer name.
            If Not mPrintOptions Is Nothing Then
                createHelper.ShowDialog(wizardMode, Units, mPrintOptions.PrinterName)
            Else
                createHelper.ShowDialog(wizardMode, Units, "")
            End If
            ' Identical XML means the user changed nothing, so the known list is left untouched.
            If createHelper.bluePrint(curNode, True, "").OuterXml = curDef.bluePrint(checkNode, True, "").OuterXml Then
                'nothing was changed
                'dont do anything.
            Else
                'edited really do smthn wit it
                addANewStockToKnownList(createHelper)
                ' Refills the label list so the new or renamed entry exists before selectAStock
                ' searches for it.
                cmboLabelProducts_SelectedValueChanged(Nothing, Nothing)
                selectAStock(createHelper)
            End If
            curNode = Nothing
            createXmlDoc = Nothing
        End If
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:butLabelStockDetails_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' One product's stocks, held in a Collection keyed by LabelName; Name is the product name.
    ''' </summary>
    Private Class LabelCategory
        Private items As Collection
        ReadOnly Property stocks() As Collection
            Get
                Return items
            End Get
        End Property
        Public Name As String
        ''' <summary>
        ''' Scans the values rather than looking up the key, comparing names without regard to case.
        ''' </summary>
        Public Function contains(ByVal LabelName As String) As Boolean
            For Each s As StockDefn In items
                If StrComp(s.LabelName, LabelName, CompareMethod.Text) = 0 Then
                    contains = True
                    Exit Function
                End If
            Next
            Return False
        End Function
        Public Sub remove(ByVal LabelName As String)
            If contains(LabelName) Then
                items.Remove(LabelName)
            End If
        End Sub
        ''' <summary>
        ''' Removing before adding avoids the duplicate-key error that Collection.Add raises. The
        ''' replacement goes to the end of the collection.
        ''' </summary>
        Public Sub update(ByVal s As StockDefn)
            If contains(s.LabelName) Then items.Remove(s.LabelName)
            items.Add(s, s.LabelName)
        End Sub
        Public Sub add(ByVal s As StockDefn)
            ' Throws if the key already exists, so callers check contains first.
            items.Add(s, s.LabelName)
        End Sub
        Public Sub New(ByVal productName As String)
            Name = productName
            items = New Collection
        End Sub
        Public Sub Dispose()
            ' Removes by index from the end, so the remaining indexes stay valid while it loops.
            For i As Integer = items.Count To 1 Step -1
                items.Remove(i)
            Next
            items = Nothing
        End Sub
    End Class
    ''' <summary>
    ''' Lets the wizard advance only when a stock is selected and the print options accept that
    ''' stock's paper size for the current printer. After errorOut it returns False.
    ''' </summary>
    Public Overrides Function validateData() As Boolean
        On Error GoTo errorHandler
        If getSelectedStock() Is Nothing Then
            MsgBox("Please first select a 'Product Name' and 'Label Number'")
            Return False
        End If
        If Not mPrintOptions.attemptToSetPageSizeForCurrentPrinter(getSelectedStock.PaperSize) Then
            Return False
        Else
            Return True
        End If
errorHandler: errorOut("frmLabelCreationWizardOptions:validateData", False, True, 0, Nothing)
    End Function

    Private Sub butNewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNewLabel.Click
        ' The new definition keeps its default product name, and the label name is made unique
        ' within that product's category.
        Dim s As New StockDefn(Nothing)
        s.LabelName = uniqueName(s.ProductName, "New Custom Label Definition")
        If s.Edit(wizardMode, Units, mPrintOptions.PrinterName) <> DialogResult.Cancel Then
            If addANewStockToKnownList(s) Then
                ' Added as the bare label name before selecting it; the refill at the end then
                ' rebuilds the list from the categories.
                If Not lstLabelNames.Items.Contains(s.LabelName) Then
                    lstLabelNames.Items.Add(s.LabelName)
                End If
                selectAStock(s)
            End If
        End If
        ' Runs whether or not the new definition was kept, so the list always reflects the known
        ' definitions.
        cmboLabelProducts_SelectedValueChanged(Nothing, Nothing)
    End Sub
End Class
