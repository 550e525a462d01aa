''' <summary>
''' Writes the shared LabelXml to a temp .ida file and opens it by passing that path to the
''' frmMidaDexMain constructor, with no dialog. The tests then check saving, opening the file again
''' and the orb Exit command. LinkedDataFormulaTests also writes LabelXml out to open the main
''' window, so a change to this label affects that test too. Each test closes and disposes the
''' window and deletes the file in Finally.
''' </summary>
Public Class MainWindowTests
    ' A label as the program saves it: 21 per A4 sheet, one text item reading "Hello".
    Friend Const LabelXml As String = "<?xml version=""1.0""?><DesignSpace Units=""0""><LinkedData ExternalDataType="""" ExternalDataFileSpec="""" ExternalDataFileSpecRelative="""" ExternalServerName="""" ExternalDataTableName="""" ExternalDataHasHeader=""True"" LinkedDataID=""1"" />" &
        "<PrintOptions PrinterName=""PDF""><StockDefn LabelName=""21 per sheet"" ProductName=""Generic A4"" LabelID=""1"" RowsPerPage=""7"" ColsPerPage=""3"" HorizontalSpacing=""0"" VerticalSpacing=""0"" MarginLeft=""0"" MarginRight=""0"" MarginTop=""0"" MarginBottom=""0"" LabelWidth=""198.43"" LabelHeight=""119.91"" Paper=""827::1169::A4"" /></PrintOptions>" &
        "<Canvas LabelColor=""-1"" ShowGridLines=""True""><SubComponent left=""18"" top=""18"" width=""198.43"" height=""119.91"" angle=""0"" anchor_h=""4"" anchor_v=""1"" />" &
        "<Text FontColor=""-16777216"" FontName=""Nimbus Roman"" FontStyle=""0"" FontSize=""12"" Justification=""0"" AutoWordWrap=""False"" AutoSizeHorizontally=""False""><LinkedSubComponent ValueType=""0"" AppendPrefix="""" AppendSuffix="""" StandardValue=""Hello"" FormulaValue=""L#"" FormulaValueStart=""1"" FormulaValueStep=""1"" LinkedValueColumn=""0"" LinkedValueStart=""1"" LinkedValueLength=""1"" LinkedValueFullCell=""True"" TableKey=""1""><SubComponent left=""7"" top=""7"" width=""30"" height=""13"" angle=""0"" anchor_h=""4"" anchor_v=""1"" /></LinkedSubComponent></Text></Canvas></DesignSpace>"

    <Fact>
    Public Sub LabelFileOpensInTheMainWindowAndSavesBack()
        ' The file name matters: the document title is compared with it below.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainWindowTest.ida")
        IO.File.WriteAllText(path, LabelXml)
        ' As Main starts it with a file name on the command line: no wizard, the file opens.
        Dim main As New frmMidaDexMain(path)
        Try
            ' Single throws unless exactly one visible document child exists.
            Dim doc As frmMidaDexDocument = main.MdiChildren.OfType(Of frmMidaDexDocument)().Single(Function(d) d.Visible)
            Assert.Equal("MainWindowTest.ida", doc.Text)

            ' File > Save on a document that has a file name writes it without a dialog.
            doc.DesignSpace1.units = supportedUnits.cm
            ' The document already has a file name, so save writes to it directly and returns
            ' True.
            Assert.True(doc.save())
            Dim saved As String = IO.File.ReadAllText(path)
            ' The label was saved with Units="0", so Units="1" shows that the change to cm was
            ' written. StandardValue shows that the text item was kept.
            Assert.Contains("Units=""1""", saved)
            Assert.Contains("StandardValue=""Hello""", saved)

            ' What File > Open runs once its dialog has given the file name.
            Dim reopened As New frmMidaDexDocument()
            reopened.MdiParent = main
            ' A fresh document reads the file, so the cm units seen below come from disk and not
            ' from the first document.
            Assert.True(reopened.openFromFile(path))
            Assert.Equal(supportedUnits.cm, reopened.DesignSpace1.units)
        Finally
            main.Close()
            main.Dispose()
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub OrbExitClosesTheMainWindowWithNoLabelOpen()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "OrbExitTest.ida")
        IO.File.WriteAllText(path, LabelXml)
        Dim main As New frmMidaDexMain(path)
        Try
            ' Closing the only document leaves no active child, which is the case this test is
            ' about.
            main.ActiveMdiChild.Close()
            Assert.Null(main.ActiveMdiChild)
            ' The handler is private, so it is called through reflection with a Nothing sender.
            GetType(frmMidaDexMain).GetMethod("ribOrbButExit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {Nothing, EventArgs.Empty})
            ' Exit must dispose the main window. The Dispose in Finally then runs on a form that
            ' is already disposed.
            Assert.True(main.IsDisposed)
        Finally
            main.Dispose()
            IO.File.Delete(path)
        End Try
    End Sub
End Class
