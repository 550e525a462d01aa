Imports System.Xml
''' <summary>
''' Tests label stock definitions: reading the shipped stock file, saving and reloading a custom
''' stock, carrying a chosen stock into a document, and the wizard pages that pick and edit stocks.
''' </summary>
Public Class StockWizardTests

    ' The build copies the stock file beside MidaDex.exe, here the test output folder (the program is the test host).
    Private Shared Function shippedStocks() As Collection
        Dim beside As String = AppDomain.CurrentDomain.BaseDirectory
        ' StockDefn(Nothing) serves only as the reader here. The Visual Basic Collection it
        ' returns is 1-based, which is why the first stock is read as stocks(1) below.
        Return New StockDefn(Nothing).getAllStockDefinitionssinFile(IO.Path.Combine(beside, "PredefinedLabelDefinitions.ids"))
    End Function

    ''' <summary>
    ''' Serialises a stock into a new element so that two stocks can be compared by their XML text.
    ''' </summary>
    Private Shared Function xmlOf(ByVal s As StockDefn) As String
        Return s.bluePrint(New XmlDocument().CreateElement("Label_Stock_Definition")).OuterXml
    End Function

    <Fact>
    Public Sub ShippedStockFileGivesItsStocksWithTheirSizes()
        ' The file is looked for beside the program, not in the current directory.
        Assert.Equal(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "PredefinedLabelDefinitions.ids"), StockDefn.PredefinedStockDefinitionsPath)
        Dim stocks As Collection = shippedStocks()
        ' The shipped file holds eight stocks, and the first is the Letter sheet of 3 x 10 labels.
        Assert.Equal(8, stocks.Count)
        Dim first As StockDefn = stocks(1)
        Assert.Equal("30 per sheet", first.LabelName)
        Assert.Equal("Generic Letter", first.ProductName)
        Assert.Equal(3, first.ColsPerPage)
        Assert.Equal(10, first.RowsPerPage)
        Assert.Equal(189.0!, first.LabelWidth)
        Assert.Equal(72.0!, first.LabelHeight)
        ' Paper sizes are in points: Letter, 8.5 x 11 in at 72 points an inch, is 612 x 792.
        Assert.Equal(612.0!, first.PaperWidth)
        Assert.Equal(792.0!, first.PaperHeight)
        ' Every shipped stock fits its own page, as the stock definition page checks it.
        For Each s As StockDefn In stocks
            ' Each stock's label width and height must not exceed what calcLabelDimension gives
            ' for its count, spacing, margins and paper size. The stock's name is the failure
            ' message.
            Assert.True(s.calcLabelDimension(s.ColsPerPage, s.horizontalSpacing, s.MarginLeft, s.MarginRight, s.PaperWidth) >= s.LabelWidth, s.LabelName)
            Assert.True(s.calcLabelDimension(s.RowsPerPage, s.verticalSpacing, s.MarginTop, s.MarginBottom, s.PaperHeight) >= s.LabelHeight, s.LabelName)
        Next
    End Sub

    <Fact>
    Public Sub CustomStockSavedAndLoadedBackFromTheStockFolderIsEqual()
        Dim s As New StockDefn(Nothing)
        ' setDimensions must accept the values, or the test stops before anything is saved.
        Assert.True(s.setDimensions(2, 5, 4, 2, 0.25, 0.5, 0.25, 0.5, 0, 0, 8.5, 11, "Letter", supportedUnits.inch, False))
        ' A GUID in the name keeps test runs apart from each other and from a user's stocks, so
        ' the Single lookup below finds exactly one file.
        s.LabelName = "StockWizardTests " & Guid.NewGuid().ToString("N")
        s.save(True)
        Try
            ' Found and read back the way the stock picker lists the custom stock folder.
            Dim saved As IO.FileInfo = New IO.DirectoryInfo(StockDefn.CustomStockDefinitionsFolderName).GetFiles(s.LabelName & ".ids").Single()
            Dim back As StockDefn = New StockDefn(Nothing).loadFromFile(saved.FullName, 0)
            ' Comparing the serialised XML checks every saved attribute at once.
            Assert.Equal(xmlOf(s), xmlOf(back))
        Finally
            ' The file is deleted even when an assertion fails, so test stocks do not build up in
            ' the custom folder.
            IO.File.Delete(s.filename)
        End Try
    End Sub

    <Fact>
    Public Sub LabelSizeFollowsTheChosenStockAndStaysWithTheSavedDocument()
        ' Single fails if the shipped file has no stock named 10 per sheet, or more than one.
        Dim chosen As StockDefn = shippedStocks().Cast(Of StockDefn)().Single(Function(s) s.LabelName = "10 per sheet")
        Dim ds As New DesignSpace
        ' What StockDefn.choose does once the picker returns OK.
        ds.LabelComponent1.PrintingLayout.LabelStockDefinition.blueprint = chosen.bluePrint(New XmlDocument().CreateElement("Label_Stock_Definition"))
        ' The canvas takes the stock's label size: 288 x 144 points, which is 4 x 2 inches.
        Assert.Equal(288.0!, ds.DDCanvas1.componentWidth)
        Assert.Equal(144.0!, ds.DDCanvas1.componentHeight)

        Dim reopened As New DesignSpace
        ' The document goes through its XML, so the reopened DesignSpace must get the canvas size
        ' and stock rows from the blueprint alone.
        reopened.bluePrint = ds.bluePrint(New XmlDocument().CreateElement("Document"), True, "")
        Assert.Equal(288.0!, reopened.DDCanvas1.componentWidth)
        Assert.Equal(144.0!, reopened.DDCanvas1.componentHeight)
        Assert.Equal(5, reopened.LabelComponent1.PrintingLayout.LabelStockDefinition.RowsPerPage)
    End Sub

    <Fact>
    Public Sub RoundedWizardPageKeepsAUsableRegion()
        ' The 1 x 1 bitmap only supplies a Graphics for GetBounds.
        Using f As New frmLabelCreationWizardTemplate, g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
            ' After rounding, the form's region must still be readable and as wide as the form.
            f.MAKE_Rounded()
            ' A region disposed while the window still uses it fails at the first paint under Mono.
            Assert.Equal(CSng(f.Width), f.Region.GetBounds(g).Width)
        End Using
    End Sub

    <Fact>
    Public Sub StockChangedThroughDetailsIsAddedUnderCustomAndSelected()
        ' Listed by the picker from the custom stock folder, 3 x 8 on A4.
        Dim s As New StockDefn(Nothing)
        Assert.True(s.setDimensions(3, 8, 2.5, 1.25, 0.125, 0.25, 0.125, 0.25, 0, 0, 8.27, 11.69, "A4", supportedUnits.inch, False))
        s.ProductName = "StockWizardTests"
        s.LabelName = "StockWizardTests " & Guid.NewGuid().ToString("N")
        s.save(True)
        Try
            ' The picker is shown without waiting so that its lists can be set. The timer checks
            ' every 200 ms for the modal definition page.
            Using picker As New frmLabelCreationWizardLabelStockPicker(False, New DesignSpace().LabelComponent1.PrintingLayout), answer As New Timer With {.Interval = 200}
                picker.Show()
                picker.cmboLabelProducts.SelectedItem = s.ProductName
                picker.lstLabelNames.SelectedItem = s.LabelName
                ' The definition page is modal: the timer answers it as a user does, Rows one down with its spinner, then OK.
                AddHandler answer.Tick, Sub()
                                            Dim page As frmLabelCreationWizardStockDefinition = Application.OpenForms.OfType(Of frmLabelCreationWizardStockDefinition)().FirstOrDefault()
                                            If page Is Nothing Then Exit Sub
                                            ' Stopping the timer first keeps later ticks from
                                            ' answering the page a second time.
                                            answer.Stop()
                                            ' One step down takes Rows from 8 to 7, the value
                                            ' asserted below.
                                            page.nudRowsPerPage.DownButton()
                                            DirectCast(page.Controls.Find("butNext", True)(0), Button).PerformClick()
                                        End Sub
                answer.Start()
                ' The click blocks while the modal definition page is open, and it returns once
                ' the timer's click on butNext closes that page.
                picker.butLabelStockDetails.PerformClick()
                ' The edited stock is listed and selected under the Custom product rather than
                ' under its own product.
                Assert.Equal("Custom", picker.selectedStockDefinition.ProductName)
                Assert.Equal(7, picker.selectedStockDefinition.RowsPerPage)
            End Using
        Finally
            IO.File.Delete(s.filename)
        End Try
    End Sub

    <Fact>
    Public Sub CustomPaperBoxAndPickerModeTakeEffect()
        Using page As New frmLabelCreationWizardStockDefinition(New StockDefn(Nothing), supportedUnits.inch, True, "")
            ' Choosing custom paper enables the typed paper width and disables the paper type
            ' list.
            page.ckCustom.Checked = True
            Assert.True(page.nbPaperWidth.Enabled)
            Assert.False(page.cmboPaperType.Enabled)
        End Using
        Using picker As New frmLabelCreationWizardLabelStockPicker(False, New DesignSpace().LabelComponent1.PrintingLayout)
            ' A picker constructed with False here is not in wizard mode.
            Assert.False(picker.wizardMode)
        End Using
    End Sub
End Class
