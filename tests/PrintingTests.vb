Imports System.Drawing.Printing

''' <summary>
''' Printing a label document through its PrintOptions: where the labels of a print range land on a
''' sheet, how many pages a job takes and which paper it is printed on. Mono prints only with a
''' printer installed (CI sets up the PDF queue and the Label queue), even to a preview.
''' </summary>
Public Class PrintingTests
    ' Letter sheet, 3 columns x 10 rows of 189 x 72 pt labels; 13.5 pt left and 36 pt top margins,
    ' 9 pt between columns.
    Private Const LetterSheet As String = "<StockDefn LabelName=""30 per sheet"" ProductName=""Generic Letter"" RowsPerPage=""10"" ColsPerPage=""3"" HorizontalSpacing=""9"" VerticalSpacing=""0"" MarginLeft=""13.5"" MarginRight=""13.5"" MarginTop=""36"" MarginBottom=""36"" LabelWidth=""189"" LabelHeight=""72"" Paper=""850::1100::Letter"" />"
    Private Const RollLabel As String = "<StockDefn LabelName=""4 x 6 in"" ProductName=""Thermal Roll"" RowsPerPage=""1"" ColsPerPage=""1"" HorizontalSpacing=""0"" VerticalSpacing=""0"" MarginLeft=""0"" MarginRight=""0"" MarginTop=""0"" MarginBottom=""0"" LabelWidth=""288"" LabelHeight=""432"" Paper=""400::600::Thermal (4 x 6 in.)"" />"
    Private Const A4Sheet As String = "<StockDefn LabelName=""24 per sheet"" ProductName=""Generic A4"" RowsPerPage=""8"" ColsPerPage=""3"" HorizontalSpacing=""0"" VerticalSpacing=""0"" MarginLeft=""0"" MarginRight=""0"" MarginTop=""1"" MarginBottom=""1"" LabelWidth=""198.43"" LabelHeight=""104.88"" Paper=""827::1169::A4"" />"

    <Fact>
    Public Sub RangeFillsTheSheetAcrossOrDownFromTheFirstPosition()
        ' Labels 1 to 4 from sheet position 2: across the rows, or down the first column.
        Assert.Equal(New String() {"1,2", "1,3", "2,1", "2,2"}, filledCells(printOrderingTypes.horizontal))
        Assert.Equal(New String() {"2,1", "3,1", "4,1", "5,1"}, filledCells(printOrderingTypes.vertical))
    End Sub

    <Fact>
    Public Sub RangeLongerThanASheetPrintsOnTwoPages()
        Dim po As PrintOptions = newDocument(LetterSheet)
        po.PrintRangeDefinition.setPrintRange(1, 35)
        Dim preview As New PreviewPrintController
        po.PrintDocument1.PrintController = preview
        po.Print(True)
        Assert.Equal(2, preview.GetPreviewPageInfo().Length)
    End Sub

    <Fact>
    Public Sub JobIsPrintedOnTheStocksPaper()
        ' The PDF queue's own paper is Letter (11 in high); the stock's A4 is 11.69 in.
        Dim po As PrintOptions = newDocument(A4Sheet)
        Dim preview As New PreviewPrintController
        po.PrintDocument1.PrintController = preview
        po.Print(True)
        Assert.InRange(preview.GetPreviewPageInfo()(0).Image.Height, 1168, 1170)
    End Sub

    <Fact>
    Public Sub RollStockIsPrintedOnItsPaperOnTheLabelQueue()
        ' CI's Label queue lists the 4.00x6.00" roll; the default PDF queue has no such paper.
        Dim po As PrintOptions = newDocument(RollLabel)
        po.PrinterName = "Label"
        Dim preview As New PreviewPrintController
        po.PrintDocument1.PrintController = preview
        po.Print(True)
        Assert.InRange(preview.GetPreviewPageInfo()(0).Image.Height, 599, 601)
    End Sub

    <Fact>
    Public Sub TextIsPrintedAtItsPointSizeOnAPrinterResolution()
        ' 36 pt capitals on a 300 dpi page stand about 0.7 x 36 / 72 x 300 = 105 pixels high.
        Dim t As DDText = New DesignSpace().LabelComponent1.DDCanvas1.addText()
        t.Value(1) = "HH"
        t.mFont = New Font("DejaVu Sans", 36)
        Dim page As New Bitmap(800, 400)
        page.SetResolution(300, 300)
        Using g As Graphics = Graphics.FromImage(page)
            g.Clear(Color.White)
            g.PageUnit = GraphicsUnit.Point
            t.drawSelf(g, 10, 10, True)
        End Using
        Dim top As Integer = -1, bottom As Integer = -1
        For y As Integer = 0 To page.Height - 1
            For x As Integer = 0 To page.Width - 1
                If page.GetPixel(x, y).R < 128 Then
                    If top < 0 Then top = y
                    bottom = y
                    Exit For
                End If
            Next
        Next
        Assert.InRange(bottom - top, 90, 120)
    End Sub

    <Fact>
    Public Sub CurrentLabelBeyondTheLinkedRowsIsNotPrinted()
        ' Label 3 of a two-row table: the range is refused, so the dialog must not end with OK.
        Dim po As PrintOptions = newDocument(LetterSheet)
        Dim canvas As DDCanvas = po.LabelComponent1.DDCanvas1
        Dim data As LinkedData = CType(canvas.ExternalDataSet.AllLinkedData(1), LinkedData)
        data.makeInternalDataTable()
        data.linkedDataTable.Rows.Add("a", "b", "c")
        data.linkedDataTable.Rows.Add("d", "e", "f")
        canvas.currentLabelNumber = 3
        Dim clicked As Boolean
        Using closer As New Timer With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If TypeOf f Is frmPrintOptions AndAlso Not clicked Then
                                                clicked = True
                                                CType(f.Controls.Find("rbCurrent", True)(0), RadioButton).Checked = True
                                                f.BeginInvoke(New MethodInvoker(AddressOf CType(f.Controls.Find("butPrint", True)(0), Button).PerformClick))
                                            ElseIf Not TypeOf f Is frmPrintOptions AndAlso f.Modal Then
                                                f.Close()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            Assert.Equal(DialogResult.Abort, po.showPrintOptions(False, True))
        End Using
    End Sub

    ' Prints labels 1 to 4 from sheet position 2 and answers "row,column" of each sheet position
    ' that holds a label, row by row.
    Private Shared Function filledCells(ByVal ordering As printOrderingTypes) As String()
        Dim po As PrintOptions = newDocument(LetterSheet)
        po.PrintRangeDefinition.setPrintRange(1, 4)
        po.PrintRangeDefinition.printOrdering = ordering
        po.FirstLabelStockPosition = 2
        Dim pictures As New PagePictures
        po.PrintDocument1.PrintController = pictures
        po.Print(True)
        Dim cells As New List(Of String)
        For row As Integer = 1 To 10
            For col As Integer = 1 To 3
                ' The middle of the black box, in the label at that position.
                If pictures.Pages(0).GetPixel(CInt(13.5 + (col - 1) * 198 + 90), 36 + (row - 1) * 72 + 36).R < 128 Then cells.Add(row & "," & col)
            Next
        Next
        Return cells.ToArray()
    End Function

    ' A document on the given stock whose label holds a black box 100 x 40 pt at (40, 16).
    Private Shared Function newDocument(ByVal stock As String) As PrintOptions
        Dim ds As New DesignSpace
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(stock)
        ds.LabelComponent1.PrintingLayout.LabelStockDefinition.blueprint = doc.DocumentElement
        Dim box As DDShape = ds.LabelComponent1.DDCanvas1.addShape(Nothing, DDShapes.Rectangle)
        box.shapeColor = Color.Black
        box.componentLocationAndSize(False) = New DDSubComponent.LocationAndSize(New exactPoint(40, 16), New exactSize(100, 40))
        Return ds.LabelComponent1.PrintingLayout
    End Function

    ' Gives each page a Letter bitmap at 72 dpi, so that a pixel is a point.
    Private Class PagePictures
        Inherits PrintController
        Public ReadOnly Pages As New List(Of Bitmap)

        Public Overrides Function OnStartPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs) As Graphics
            Dim page As New Bitmap(612, 792)
            page.SetResolution(72, 72)
            Pages.Add(page)
            Dim g As Graphics = Graphics.FromImage(page)
            g.Clear(Color.White)
            Return g
        End Function

        Public Overrides Sub OnEndPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs)
            e.Graphics.Dispose()
        End Sub
    End Class
End Class
