' A label design surface that puts a zoomable canvas (DDCanvas1, taken from LabelComponent1)
' between a corner units button, two rulers and two scrollbars, and saves and loads the layout as
' XML. On save, saveDesignSpace picks a path, then saveToFile writes what the bluePrint getter
' builds: a DesignSpace element with a Units attribute and child nodes from the linked data,
' printing layout and canvas. On load, loadFromFile passes that element to the bluePrint setter,
' which routes each child back by name. Zoom and units changes are pushed to the rulers and canvas
' and then laid out by DesignSpace_Resize. DesignSpace_Resize calls the scroll handlers, which
' keep the shared scroll offsets that DDCanvas1_NewComponentAdded uses to place new items.
Option Strict On
Public Class DesignSpace
    Implements Iblueprint


    ''' <summary>
    ''' Together with defaultWidth, this is passed to exactSize in New as the starting size of the
    ''' canvas.
    ''' </summary>
    Private Const defaultHeight As Short = 384
    Private Const defaultWidth As Short = 384

    ''' <summary>
    ''' loadFromFile skips a top-level node with this name without a message, because the XML
    ''' declaration that saveToFile writes is parsed as a node named "xml".
    ''' </summary>
    Private Const midaDexDebugFileType As String = "xml"
    Private Const midaDexNormalFileType As String = "ida"
    Private Const midaDexFileType As String = "ida"
    ''' <summary>
    ''' Field initializers run in declaration order, so this must stay above DDCanvas1; moving it
    ''' below would leave DDCanvas1 set to Nothing and its WithEvents handlers attached to nothing.
    ''' </summary>
    Friend WithEvents LabelComponent1 As LabelComponent = New LabelComponent(Me)

    Friend WithEvents DDCanvas1 As DDCanvas = LabelComponent1.DDCanvas1

    ''' <summary>
    ''' Full path of the current layout. It starts as Nothing, which VB compares equal to "", so a
    ''' new control counts as never saved in saveDesignSpace.
    ''' </summary>
    Private mFileName As String

    ''' <summary>
    ''' True only while loadFromFile runs. Both its success path and its error path set it back to
    ''' False.
    ''' </summary>
    Public LabelOpeningState As Boolean = False

    ''' <summary>
    ''' Set to True only for the duration of the bluePrint setter call made from loadFromFile, so
    ''' the setter can tell a file load from other assignments.
    ''' </summary>
    Private repairLabel As Boolean = False

#Region "Properties"
    ''' <summary>
    ''' Written as the root element name on save. On load it is matched case-insensitively, so
    ''' "designspace" is accepted too.
    ''' </summary>
    Private Const mNodeName As String = "DesignSpace"

    Public ReadOnly Property filename() As String
        Get
            Return mFileName
        End Get
    End Property

    Public ReadOnly Property shortFileName() As String
        Get
            ' Returns the text after the last path separator. A name with no separator comes
            ' back whole.
            Dim array() As String = Split(Me.mFileName, IO.Path.DirectorySeparatorChar)
            Return array(UBound(array))
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds a suggested path for Save As or a first save, then writes through saveToFile. The
    ''' starting folder is the first recent file's folder if it exists; otherwise it is "MidaDex
    ''' Labels" under My Documents, which is created when missing. Any exception, including one from
    ''' the dialog, is reported through errorOut.
    ''' </summary>
    Public Sub saveDesignSpace(Optional ByVal saveAs As Boolean = False)
        Try

            Dim CompName As String = "MidaDex"
            ' A dialog is shown only for Save As or a never-saved layout. If that dialog is
            ' cancelled, mFileName stays as it was and nothing is written.
            If Me.mFileName = "" Or saveAs Then
                Me.SaveFileDialog1.Filter = "MidaDexFile(*.ida)|*.ida"
                Dim dirInfo As System.IO.DirectoryInfo
                Dim filesQue As Collection = RecentFiles.getRecentFiles()
                dirInfo = Nothing
                Dim dirInfoExists As Boolean = False

                If Not filesQue Is Nothing Then
                    If filesQue.Count > 0 Then
                        Try
                            ' A malformed first recent entry makes the FileInfo constructor throw,
                            ' and the Catch falls back to the default folder. dirInfoExists stays
                            ' False in that case, so the block below builds the same default
                            ' again.
                            Dim recentFileInfo As System.IO.FileInfo = New System.IO.FileInfo(CStr(filesQue.Item(1)))

                            dirInfo = New System.IO.DirectoryInfo(recentFileInfo.DirectoryName & "\")
                            dirInfoExists = dirInfo.Exists
                        Catch
                            dirInfo = New IO.DirectoryInfo( _
                            Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\" & _
                            CompName & " Labels\")
                            If Not dirInfo.Exists Then dirInfo.Create()
                        End Try
                    End If
                End If
                ' Covers an empty recent list, a recent folder that no longer exists, and the
                ' Catch path above.
                If dirInfoExists = False Then

                    dirInfo = New IO.DirectoryInfo( _
                    Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\" & _
                    CompName & " Labels\")
                    If Not dirInfo.Exists Then dirInfo.Create()

                End If

                ' dirInfo was built with a trailing separator, so plain concatenation gives a
                ' valid path. For example, a form titled "Label1" suggests "...\MidaDex
                ' Labels\Label1.ida", while "shop.ida" is kept as it is.
                If Strings.Right(ParentForm.Text, 4) = ".xml" Or Strings.Right(ParentForm.Text, 4) = ".ida" Then
                    Me.SaveFileDialog1.FileName = dirInfo.FullName & ParentForm.Text
                Else
                    Me.SaveFileDialog1.FileName = dirInfo.FullName & ParentForm.Text & ".ida"
                End If

                ' mFileName changes only on OK. On cancel the method returns before anything is
                ' written.
                If Me.SaveFileDialog1.ShowDialog(ParentForm) = DialogResult.OK Then mFileName = SaveFileDialog1.FileName Else Exit Sub
            End If

            If Me.filename <> "" Then
                Me.Cursor = Cursors.WaitCursor
                Me.saveToFile(Me.filename)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            errorOut("DesignSpace:saveDesignSpace", True, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a .ida file and loads it through loadFromFile. Unlike saveDesignSpace, an
    ''' empty first recent entry is skipped by a test rather than caught, and the dialog is owned by
    ''' the parent form's MDI parent. Errors from any step go to errorOut.
    ''' </summary>
    Public Sub openDesignSpace()
        On Error GoTo L0
        Dim CompName As String = "MidaDex"
        Me.OpenFileDialog1.Filter = "MidaDexFile(*.ida)|*.ida"
        Dim dirInfo As System.IO.DirectoryInfo
        Dim filesQue As Collection = RecentFiles.getRecentFiles()
        dirInfo = Nothing
        Dim dirInfoExists As Boolean = False

        ' The first recent file's folder is the starting folder if that folder still exists;
        ' otherwise "MidaDex Labels" under My Documents is used and created when missing.
        If Not filesQue Is Nothing Then
            If filesQue.Count >= 1 Then
                If CStr(filesQue.Item(1)) <> "" Then
                    Dim recentFileInfo As System.IO.FileInfo = New System.IO.FileInfo(CStr(filesQue.Item(1)))

                    dirInfo = New System.IO.DirectoryInfo(recentFileInfo.DirectoryName & "\")
                    dirInfoExists = dirInfo.Exists
                End If
            End If
        End If
        If dirInfoExists = False Then

            dirInfo = New IO.DirectoryInfo( _
            Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\" & _
            CompName & " Labels\")
            If Not dirInfo.Exists Then dirInfo.Create()

        End If

        ' Open sets only the starting folder, while save pre-fills a full suggested file name.
        Me.OpenFileDialog1.InitialDirectory = dirInfo.FullName

        If Me.OpenFileDialog1.ShowDialog(ParentForm.MdiParent) = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Me.loadFromFile(Me.OpenFileDialog1.FileName)
            Me.Cursor = Cursors.Default
        End If
        Exit Sub
L0:
        errorOut("DesignSpace:openDesignSpace", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Writes the layout to fileName. mFileName is updated first, so filename names the target even
    ''' when the write fails. The XmlDocument serves only as a node factory: the DesignSpace element
    ''' is built under a detached "Document" element, and only that DesignSpace element's OuterXml
    ''' is written, preceded by a hand-written declaration.
    ''' </summary>
    Private Sub saveToFile(ByVal fileName As String)
        On Error GoTo L0
        mFileName = fileName
        RaiseEvent ActionOccured("Saving " & fileName)
        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        Dim AnXmlNode As System.Xml.XmlNode = bluePrint(xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Document", ""), True, fileName)

        ' This overload replaces any existing file, and its UTF-8 output matches the declaration,
        ' which names no encoding.
        Dim strmWriter As New System.IO.StreamWriter(fileName)
        strmWriter.Write("<?xml version=""1.0""?>" & AnXmlNode.OuterXml)

        strmWriter.Flush()
        strmWriter.Close()
        strmWriter = Nothing

        xmlDoc = Nothing
        RaiseEvent ActionOccured(fileName & " Saved")
        Exit Sub

L0:
        ' If the error happens before the writer is created, strmWriter is still Nothing and the
        ' Close is skipped.
        If strmWriter IsNot Nothing Then strmWriter.Close()
        errorOut("DesignSpace:saveToFile", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Parses the file and walks its top-level nodes. A DesignSpace element, matched
    ''' case-insensitively, goes to the bluePrint setter; the declaration is skipped; anything else,
    ''' such as a top-level comment named "#comment", brings up a message box. mFileName is set
    ''' before parsing, so after a failed load filename still holds the path that failed.
    ''' </summary>
    Public Sub loadFromFile(ByVal fileName As String)


        On Error GoTo L0
        LabelOpeningState = True
        RaiseEvent ActionOccured("Loading " & fileName)

        mFileName = fileName
        Dim xmlDoc As System.Xml.XmlDataDocument = New System.Xml.XmlDataDocument()
        xmlDoc.Load(fileName)
        Dim xmlDocList As System.Xml.XmlNodeList = xmlDoc.ChildNodes
        Dim i As Integer
        For i = 0 To xmlDocList.Count - 1

            If UCase(xmlDocList.Item(i).Name) = UCase(Me.NodeName) Then
                ' The repairLabel flag brackets only this setter call, so it is never left True
                ' after a normal load; the error path also clears it.
                repairLabel = True
                Me.bluePrint = xmlDocList.Item(i)
                repairLabel = False
            ElseIf xmlDocList.Item(i).Name = midaDexDebugFileType Then
            Else
                MsgBox("DesignSpaceError: Unknown element" & xmlDocList.Item(i).Name)
            End If
        Next
        xmlDocList = Nothing
        ' Clearing the undo history after a load means undo cannot step back into the layout that
        ' was open before.
        DDCanvas1.undoList.Clear()
        RaiseEvent ActionOccured(fileName & " Loaded")
        LabelOpeningState = False
        Exit Sub
L0:
        repairLabel = False
        If Err.Number = 53 Or Err.Number = 5 Then '53 = file not found.
            MsgBox("Could Not find file:" & Chr(13) & fileName, MsgBoxStyle.Exclamation, "Could Not File File")
        Else
            errorOut("DesignSpace:loadFromFile", False, True, 0, Nothing)
        End If
        LabelOpeningState = False
    End Sub

    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property

#Region "Methods"
    ''' <summary>
    ''' Removes all linked data and then deletes each layered component. The For bound is evaluated
    ''' once, so with three linked entries Remove(1) runs three times, each time taking whatever is
    ''' first at that moment.
    ''' </summary>
    Public Sub resetDesignSpaceToNothing()
        Dim i As Integer  'counter

        For i = 1 To LabelComponent1.ExternalDataSet.AllLinkedData.Count
            LabelComponent1.ExternalDataSet.Remove(1, True)
        Next
        For Each tmpDDComponent As DDComponent In DDCanvas1.layeredDDComponents
            DDCanvas1.Item(tmpDDComponent.DdSubComponent1.componentID).deleteMe()
        Next


    End Sub

    ''' <summary>
    ''' Applies a saved DesignSpace node. Units is the only attribute it understands; any other
    ''' attribute raises a message box but does not stop the load. Children are handled in file
    ''' order by LocalName: each linked-data node is added, and the canvas and printing layout nodes
    ''' are assigned. A node with the wrong name gets only a message.
    ''' </summary>
    Public WriteOnly Property bluePrint() As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Set(ByVal Value As System.Xml.XmlNode)
            Dim recommendToReload As Boolean = False
            Dim tmpNode As System.Xml.XmlNode

            tmpNode = Value
            Dim i As Integer
            Dim tmp As String


            If UCase(tmpNode.Name) = UCase(Me.NodeName) Then
                For i = 0 To tmpNode.Attributes.Count - 1
                    tmp = UCase(tmpNode.Attributes(i).Name)
                    If tmp = UCase("Units") Then
                        ' saveToFile writes the unit with CStr, which gives the enum's number, so
                        ' this CType reads that numeric text back. A unit name such as "inch" in
                        ' the file would fail to convert and would not match that format.
                        Me.units = CType(tmpNode.Attributes(i).Value, supportedUnits)
                    Else
                        MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & tmpNode.Attributes(i).Name)
                    End If
                Next
                For i = 0 To tmpNode.ChildNodes.Count - 1
                    ' Several linked-data children may appear, and each is added in turn. This
                    ' differs from the canvas and layout nodes, which are assigned.
                    If tmpNode.ChildNodes(i).LocalName = LabelComponent1.ExternalDataSet.NodeName Then
                        LabelComponent1.ExternalDataSet.addFromBluePrint(tmpNode.ChildNodes(i))


                    ElseIf tmpNode.ChildNodes(i).LocalName = LabelComponent1.DDCanvas1.NodeName Then
                        LabelComponent1.DDCanvas1.bluePrint = tmpNode.ChildNodes(i)

                    ElseIf tmpNode.ChildNodes(i).LocalName = LabelComponent1.PrintingLayout.NodeName Then
                        LabelComponent1.PrintingLayout.blueprint = tmpNode.ChildNodes(i)

                    Else
                        MsgBox("DesignSpaceError=Can't Read: " & tmpNode.ChildNodes(i).Name)
                    End If
                Next
                If repairLabel And recommendToReload Then

                    Dim tmpString As String
                    Dim tmpLinkedData As LinkedData

                    If LabelComponent1.ExternalDataSet.AllLinkedData.Count > 0 Then
                        Dim file1Exists As Boolean = LabelComponent1.ExternalDataSet.AllLinkedData.Item("1") Is Nothing = False
                        If Not file1Exists Then

                            tmpString = LabelComponent1.ExternalDataSet.GetKey(1)
                            tmpLinkedData = LabelComponent1.ExternalDataSet(tmpString)
                            LabelComponent1.ExternalDataSet.AllLinkedData.Add(tmpLinkedData, "1")
                        End If
                    End If

                End If

            Else
                MsgBox(Me.NodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")

            End If
            tmpNode = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Builds the DesignSpace element in parentNode's document and appends it to parentNode last.
    ''' The order written is linked data items, then printing layout, then canvas, and the setter
    ''' replays children in that order on load. includingSubComponents and saveLocation go to the
    ''' canvas; the printing layout always gets an empty saveLocation.
    ''' </summary>
    Public ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get
            On Error GoTo L0
            Dim layoutNode As System.Xml.XmlNode
            Dim externalDataNode As System.Xml.XmlNode
            Dim CanvasNode As System.Xml.XmlNode
            Dim unitAttrib As System.Xml.XmlAttribute
            Dim i As Integer

            layoutNode = parentNode.OwnerDocument.CreateElement(Me.NodeName)
            unitAttrib = parentNode.OwnerDocument.CreateAttribute("Units")


            unitAttrib.Value = CStr(Me.units)
            layoutNode.Attributes.Append(unitAttrib)


            ' ExternalDataSet is indexed from 1 here, matching the 1-based Remove in
            ' resetDesignSpaceToNothing.
            For i = 1 To LabelComponent1.ExternalDataSet.AllLinkedData.Count
                externalDataNode = LabelComponent1.ExternalDataSet(i).bluePrint(layoutNode, True, saveLocation)
            Next
            externalDataNode = LabelComponent1.PrintingLayout.bluePrint(layoutNode, True, "")
            CanvasNode = Me.DDCanvas1.bluePrint(layoutNode, includingSubComponents, saveLocation)
            parentNode.AppendChild(layoutNode)

            ' If any step raises an error, control reaches L0, and the getter then ends without a
            ' Return, so it yields Nothing. saveToFile then fails on OuterXml and reports through
            ' its own handler.
            Return layoutNode 'this is returned
L0:
            errorOut("DesignSpace:bluePrint", False, True, 0, Nothing)
        End Get
    End Property


    ''' <summary>
    ''' Wraps DDCanvas1 in a DDComponent frame that is selectable but cannot be dragged or
    ''' stretched. The frame is placed so the canvas starts at the corner of the units button. The
    ''' canvas offset is the button size in pixels divided by the screen DPI, giving inches, then
    ''' converted to points; for example, 24 px at 96 DPI is 0.25 inch.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Dim tmpDD As DDComponent
        On Error GoTo L0

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        tmpDD = New DDComponent(CType(Me.DDCanvas1, DDSubComponent), _
                             Me.DDCanvas1)
        With tmpDD
            .isDraggable = False
            .isHorizontallyStretchable = False
            .isVerticallyStretchable = False
            .isSelectable = True
            ' Subtracting the frame's left and top handle sizes lines up the canvas's inner edge,
            ' rather than the frame's outer edge, with the button's corner.
            .Location = New Point(butRulerUnits.Width - tmpDD.ldd.Width, _
                butRulerUnits.Height - tmpDD.tdd.Height)
        End With
        Dim tmpG As Graphics = Me.CreateGraphics
        DDCanvas1.componentLeft = RulerConverter.UnitsToPoints(butRulerUnits.Width / tmpG.DpiX, supportedUnits.inch)
        DDCanvas1.componentTop = RulerConverter.UnitsToPoints(butRulerUnits.Height / tmpG.DpiY, supportedUnits.inch)
        tmpG.Dispose()
        DDCanvas1.componentSize = New exactSize(defaultWidth, defaultHeight)
        Me.Controls.AddRange(New Control() {tmpDD})
        ' The units setter touches the rulers, the button and the canvas, so it runs only after
        ' all of them exist.
        Me.units = supportedUnits.inch
        Exit Sub
L0:
        errorOut("DesignSpace:New", False, True, 0, Nothing)
    End Sub


#End Region


#Region "ZoomFactor"
    ''' <summary>
    ''' These bound ZoomLevels, which must stay in ascending order because the Zoom setter picks the
    ''' first entry at or above the requested value.
    ''' </summary>
    Public Const MaxZoomRatio As Single = 16.0
    Public Const MinZoomRatio As Single = 0.1
    '...stores the increments of zooming
    Public ZoomLevels() As Single = {MinZoomRatio, 0.25, 0.5, 0.75, 1, 2, 4, 8, MaxZoomRatio}

    '...index of the current zoom ratio to choose from the zoom multipliers in ZoomLevels
    Private mZoomIndex As Integer = 4

    ''' <summary>
    ''' Moves one step up ZoomLevels and pushes the new level to both rulers. It then calls
    ''' DesignSpace_Resize with Me as sender, which also sets the canvas zoom. At the top level only
    ''' a status message is raised.
    ''' </summary>
    Public Sub zoomIn()
        If mZoomIndex < ZoomLevels.Length - 1 Then
            mZoomIndex = mZoomIndex + 1
            rulerHorizontal.Zoom = ZoomLevels(mZoomIndex)
            rulerVertical.Zoom = ZoomLevels(mZoomIndex)
            DesignSpace_Resize(Me, New EventArgs)
            ' Assigning the property to itself runs its setter again after the zoom has changed.
            DDCanvas1.componentSize = DDCanvas1.componentSize
        Else
            RaiseEvent ActionOccured("Max Zoom In Reached")
        End If
    End Sub

    Public Sub zoomOut()

        ' This check keeps the index at 0 or above, so ZoomLevels(mZoomIndex) stays in range.
        If mZoomIndex > 0 Then
            mZoomIndex = mZoomIndex - 1
            rulerHorizontal.Zoom = ZoomLevels(mZoomIndex)
            rulerVertical.Zoom = ZoomLevels(mZoomIndex)
            DesignSpace_Resize(Me, New EventArgs)
            DDCanvas1.componentSize = DDCanvas1.componentSize

            RaiseEvent ActionOccured("Zooming Out")
        Else
            RaiseEvent ActionOccured("Max Zoom Out Reached")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The getter reads ZoomLevels at mZoomIndex, which starts at 4, giving 1.0. The setter snaps
    ''' to the first level at or above the value, and to the largest level if none is: 0.6 gives
    ''' 0.75, 3 gives 4, 20 gives 16 and 0.05 gives 0.1. It always relays out and raises "Zoom Level
    ''' Set", even when the level is unchanged.
    ''' </summary>
    Public Property Zoom() As Single

        Get 'returns the current zoom
            Return ZoomLevels(Me.mZoomIndex)

        End Get
        Set(ByVal Value As Single) 'sets the zoom to the value
            mZoomIndex = ZoomLevels.Length - 1
            For i As Integer = 0 To ZoomLevels.Length - 1
                If ZoomLevels(i) >= Value Then
                    mZoomIndex = i
                    Exit For
                End If
            Next

            rulerHorizontal.Zoom = ZoomLevels(mZoomIndex)
            rulerVertical.Zoom = ZoomLevels(mZoomIndex)
            DesignSpace_Resize(Me, New EventArgs)

            DDCanvas1.componentSize = DDCanvas1.componentSize
            RaiseEvent ActionOccured("Zoom Level Set")
        End Set

    End Property

#Region "Undo and Redo"
    ''' <summary>
    ''' The string returned by the canvas undo becomes the status text. Redo below works the same
    ''' way.
    ''' </summary>
    Public Sub undo()
        On Error GoTo L0
        RaiseEvent ActionOccured(Me.DDCanvas1.undo())
        Exit Sub
L0:
        errorOut("DesignSpace:undo", False, True, 0, Nothing)
    End Sub

    Public Sub redo()
        On Error GoTo L0
        RaiseEvent ActionOccured(Me.DDCanvas1.redo())
        Exit Sub
L0:
        errorOut("DesignSpace:redo", False, True, 0, Nothing)
    End Sub

    Public ReadOnly Property undoListCount() As Integer
        Get
            Return Me.DDCanvas1.undoListCount
        End Get
    End Property
    Public ReadOnly Property redoListCount() As Integer
        Get
            Return Me.DDCanvas1.redoListCount
        End Get
    End Property
#End Region

    Private mUnits As supportedUnits
    ''' <summary>
    ''' The button shows "I" only for inch and "CM" for every other unit, and toggleUnits reads that
    ''' text back to choose the next unit.
    ''' </summary>
    Public Property units() As supportedUnits
        Get
            Return mUnits
        End Get
        Set(ByVal Value As supportedUnits)
            mUnits = Value
            rulerHorizontal.RulerMode = Value
            rulerVertical.RulerMode = Value
            If Value = supportedUnits.inch Then
                butRulerUnits.Text = "I"
            Else
                butRulerUnits.Text = "CM"
            End If
            Me.DDCanvas1.setUnits(Value)

        End Set
    End Property


    ''' <summary>
    ''' Chooses the next unit from the button text rather than from mUnits. The units setter then
    ''' writes the same text again, so the two stay in step.
    ''' </summary>
    Public Sub toggleUnits()
        On Error GoTo L0
        If butRulerUnits.Text = "CM" Then

            butRulerUnits.Text = "I"
            Me.units = supportedUnits.inch

        Else

            butRulerUnits.Text = "CM"
            Me.units = supportedUnits.cm
        End If

        Exit Sub
L0:
        errorOut("DesignSpace:toggleUnits", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' An overload of toggleUnits that serves as the button's Click handler. It ignores clicks
    ''' while the control is hidden.
    ''' </summary>
    Private Sub toggleUnits(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRulerUnits.Click
        On Error GoTo L0
        If Not Me.Visible Then Exit Sub
        toggleUnits()
        Exit Sub
L0:
        errorOut("DesignSpace:toggleUnits", False, True, 0, Nothing)
    End Sub
#Region "Import Raw Vdata and export image"

    ''' <summary>
    ''' The canvas blueprint is cached before the linked-data dialog runs, so the cache reflects the
    ''' layout as it stood before linking.
    ''' </summary>
    Public Sub linkMoreExternalData()
        On Error GoTo L0
        RaiseEvent ActionOccured("Linking External Data")
        Me.DDCanvas1.cacheCurrentBlueprint()
        Me.LabelComponent1.ExternalDataSet.linkMoreExternalData()
        Exit Sub
L0:
        errorOut("DesignSpace:linkMoreExternalData", False, True, 0, Nothing)

    End Sub
    ''' <summary>
    ''' Renders the label to a bitmap whose size is the canvas size converted from points to inches
    ''' and then multiplied by the screen DPI. For example, a 2-inch-wide label at 96 DPI is 192 px
    ''' wide. The canvas metafile is stretched over a background of the label colour, then saved in
    ''' the format chosen from the file extension.
    ''' </summary>
    Public Sub exportImage()
        Dim sav As New System.Windows.Forms.SaveFileDialog
        Dim resizedImageTemp As Bitmap
        Dim gr As Graphics

        RaiseEvent ActionOccured("Exporting image of label")

        sav.Filter = "Bitmap Image|*.bmp|EMF Image|*.emf|EXIF Image|*.xif|GIF Image|*.gif|JPEG Image|*.jpg|TIFF Image|*.tif|PNG Image|*.png|WMF Image|*.wmf"
        sav.Title = "Save an Image File"
        ' The dialog starts in the stock definitions folder, which is created if missing. Its
        ' FullName is joined directly to the suggested file name.
        Dim stockDir As IO.DirectoryInfo = New IO.DirectoryInfo(StockDefn.CustomStockDefinitionsFolderName)

        If Not stockDir.Exists Then stockDir.Create()

        sav.FileName = stockDir.FullName & "LabelImage1.emf"

        ' Cancel ends the method without a completion message; an empty name raises an empty
        ' status message.
        If sav.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            If sav.FileName <> "" Then

                gr = Me.CreateGraphics
                resizedImageTemp = New Bitmap(CType(RulerConverter.PointsToUnits(Me.DDCanvas1.componentWidth, supportedUnits.inch) * gr.DpiX, Integer), _
                    CType(RulerConverter.PointsToUnits(Me.DDCanvas1.componentHeight, supportedUnits.inch) * gr.DpiY, Integer), gr)
                gr.Dispose()


                gr = Graphics.FromImage(resizedImageTemp)

                gr.Clear(Me.DDCanvas1.labelColor)

                gr.DrawImage(Me.DDCanvas1.getMetafile(), 0, 0, resizedImageTemp.Width, resizedImageTemp.Height)

                gr.Dispose()

                ' Only the last three characters are matched, so ".jpeg" arrives as "peg" and
                ' ".tiff" as "iff". Any extension not listed, including none, is saved as BMP.
                Select Case LCase(Strings.Right(sav.FileName, 3))
                    Case "jpg", "peg"
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case "gif"
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                    Case "emf"
                        ' GDI+ has no EMF encoder, so the picture is recorded into a metafile file.
                        gr = Me.CreateGraphics
                        ' The screen's device context serves only as the reference for creating
                        ' the metafile and is released before drawing. Disposing emfFile finishes
                        ' the file on disk.
                        Dim emfFile As New System.Drawing.Imaging.Metafile(sav.FileName, gr.GetHdc())
                        gr.ReleaseHdc() : gr.Dispose()
                        gr = Graphics.FromImage(emfFile)
                        gr.DrawImage(resizedImageTemp, 0, 0)
                        gr.Dispose() : emfFile.Dispose()
                    Case "xif"
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Exif)
                    Case "ico", "con"
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Icon)
                    Case "png"
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Png)
                    Case "tif", "iff"
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
                    Case "wmf"
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Wmf)
                    Case Else  'default is bmp
                        resizedImageTemp.Save(sav.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                End Select
                resizedImageTemp.Dispose()
                RaiseEvent ActionOccured("Image of label exported")
            Else
                RaiseEvent ActionOccured("")
            End If
        End If
    End Sub
#End Region

#Region "Resize"
    ''' <summary>
    ''' Handles resizes of both this control and the canvas, and is also called directly after zoom
    ''' changes. Only a DesignSpace sender pushes the zoom to the canvas. It decides which
    ''' scrollbars are needed from the label's size at the current zoom, sets their ranges and the
    ''' ruler sizes, then calls the scroll handlers to refresh the offsets.
    ''' </summary>
    Public Sub DesignSpace_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDCanvas1.Resize, MyBase.Resize
        On Error GoTo L0
        If TypeOf sender Is DesignSpace Then
            DDCanvas1.setZoom(CType(sender, DesignSpace).Zoom, True)
        End If
        ' Resize can fire during InitializeComponent before the scrollbars exist, so layout is
        ' skipped until they do.
        If VScrollBar1 Is Nothing Or HScrollBar1 Is Nothing Then
            Exit Sub
        End If
        butRulerUnits.Location = New Point(0, 0)
        VScrollBar1.Top = rulerHorizontal.Height
        HScrollBar1.Left = rulerVertical.Width
        HScrollBar1.Top = Me.Height - HScrollBar1.Height
        VScrollBar1.Left = Me.Width - VScrollBar1.Width

        Dim vPts As Single
        Dim hPts As Single

        Dim VScrollBarVisible As Boolean = False
        Dim HScrollBarVisible As Boolean = False

        Dim maxVScroll As Integer 'whether the Hscroll bar is visible or the vscroll bar is visible or both are visible 0 if both are visible

        ' The frame made in New must exist, because its bdd and rdd handle sizes are used below to
        ' set the scroll ranges.
        If Me Is Nothing Or DDCanvas1.ParentDDComponent Is Nothing Then Exit Sub
        If Not Me.Visible Then Exit Sub

        Dim tmpG As Graphics = Me.CreateGraphics
        ' Converts the label size from points to inches and then to screen pixels at zoom 1;
        ' Me.Zoom is applied in each comparison below.
        hPts = RulerConverter.PointsToUnits(DDCanvas1.componentWidth, supportedUnits.inch) * tmpG.DpiX
        vPts = RulerConverter.PointsToUnits(DDCanvas1.componentHeight, supportedUnits.inch) * tmpG.DpiY
        tmpG.Dispose()

        Dim availableCanvasWidth As Integer = Me.Width - rulerVertical.Width
        Dim availableCanvasHeight As Integer = Me.Height - rulerHorizontal.Height

        ' One bar's thickness can make the other bar necessary. For example, with 500 px available
        ' and a label 400 px wide at zoom 2 (800 px), the horizontal bar appears. The height then
        ' shrinks by the bar's height, which may now be too small for the label and bring in the
        ' vertical bar as well.
        If availableCanvasHeight < vPts * Me.Zoom And availableCanvasWidth < hPts * Me.Zoom Then  'hscrollbar and vscrollbar are visible
            availableCanvasHeight = availableCanvasHeight - HScrollBar1.Height
            availableCanvasWidth = availableCanvasWidth - VScrollBar1.Width
            VScrollBarVisible = True
            HScrollBarVisible = True
        ElseIf availableCanvasWidth < hPts * Me.Zoom Then ' Horizontal Scroll is visible
            availableCanvasHeight = availableCanvasHeight - HScrollBar1.Height
            HScrollBarVisible = True
            If availableCanvasHeight < vPts * Me.Zoom Then  ' vertical scroll is visible
                availableCanvasWidth = availableCanvasWidth - VScrollBar1.Width
                VScrollBarVisible = True
            End If
        ElseIf availableCanvasHeight < vPts * Me.Zoom Then ' Vertical Scroll is visible
            availableCanvasWidth = availableCanvasWidth - VScrollBar1.Width
            VScrollBarVisible = True
            If availableCanvasWidth < hPts * Me.Zoom Then  ' horizontal scroll is visible
                availableCanvasHeight = availableCanvasHeight - HScrollBar1.Height
                HScrollBarVisible = True
            End If
        End If

        If VScrollBarVisible And HScrollBarVisible Then
            maxVScroll = 0
        Else
            maxVScroll = 5
        End If

        If VScrollBarVisible Then

            DDCanvas1.maxDisplayableCanvasWidth = availableCanvasWidth
            VScrollBar1.Height = availableCanvasHeight
            ' The range is the hidden part of the scaled label plus the frame's bottom handle, so
            ' the bottom edge of the frame can be scrolled into view. For example, 900 px of label
            ' in 600 px of view gives 300 plus the handle height.
            VScrollBar1.Maximum = CType(vPts * Me.Zoom, Integer) - availableCanvasHeight + DDCanvas1.ParentDDComponent.bdd.Height
            ' The vertical ruler is made longer than the label so it still covers the view after
            ' the scroll handler moves its Top up by the scroll value.
            rulerVertical.Height = CType(vPts * Me.Zoom, Integer) + 15 + HScrollBar1.Height

        Else

            DDCanvas1.maxDisplayableCanvasWidth = availableCanvasWidth
            rulerVertical.Top = butRulerUnits.Top + butRulerUnits.Height
            rulerVertical.Height = Me.Height
            ' A hidden bar goes back to 0 so the offsets computed in the scroll handlers return to
            ' the origin.
            VScrollBar1.Value = 0

        End If
        VScrollBar1.Visible = VScrollBarVisible

        If HScrollBarVisible Then

            DDCanvas1.maxDisplayableCanvasHeight = availableCanvasHeight
            HScrollBar1.Width = availableCanvasWidth
            HScrollBar1.Maximum = CType(hPts * Me.Zoom, Integer) - availableCanvasWidth + DDCanvas1.ParentDDComponent.rdd.Width
            rulerHorizontal.Width = CType(hPts * Me.Zoom, Integer) + 15 + VScrollBar1.Width

        Else

            DDCanvas1.maxDisplayableCanvasHeight = availableCanvasHeight
            rulerHorizontal.Left = butRulerUnits.Left + butRulerUnits.Width
            rulerHorizontal.Width = Me.Width
            HScrollBar1.Value = 0

        End If
        HScrollBar1.Visible = HScrollBarVisible

        ' The handlers are passed this method's sender rather than a scrollbar, so they update the
        ' offsets and ruler positions but skip the background redraw, which runs once below.
        VScrollBar1_Scroll(sender, New ScrollEventArgs(ScrollEventType.EndScroll, VScrollBar1.Value))
        HScrollBar1_Scroll(sender, New ScrollEventArgs(ScrollEventType.EndScroll, HScrollBar1.Value))

        DDCanvas1.updateBackground(True, False)
        Exit Sub

L0:
        errorOut("DesignSpace:DesignSpace_Resize", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Only when the control becomes visible are the rulers sized to the units button and placed
    ''' beside it. Layout then runs before the canvas is cleared of selection, validated and
    ''' redrawn, since DesignSpace_Resize exits while the control is hidden.
    ''' </summary>
    Private Sub DesignSpace_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        On Error GoTo L0

        rulerHorizontal.Height = butRulerUnits.Height
        rulerVertical.Width = butRulerUnits.Width

        rulerHorizontal.Location = New Point(butRulerUnits.Width, 0)
        rulerVertical.Location = New Point(0, butRulerUnits.Height)

        DesignSpace_Resize(sender, e)
        DDCanvas1.unSelectAll()
        DDCanvas1.validateSettings(True)
        DDCanvas1.updateBackground(False, False)
        DDCanvas1.RefreshAll()
        Exit Sub
L0:
        errorOut("DesignSpace:DesignSpace_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' HScrollBar1_Scroll sets this while it runs, and both scroll handlers return at once while it
    ''' is set.
    ''' </summary>
    Private blockScrollEvent As Boolean
    ''' <summary>
    ''' The _pts offsets are unzoomed label coordinates in points; the _px offsets are scroll pixels
    ''' divided by zoom. For example, a value of 192 at 96 DPI and zoom 2 gives 1 inch converted to
    ''' points, and 96 px.
    ''' </summary>
    Public ScrollX_Offset_pts As Single
    Public ScrollY_Offset_pts As Single
    Public ScrollX_Offset_px As Single
    Public ScrollY_Offset_px As Single
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        On Error GoTo L0
        If Me.blockScrollEvent Then Exit Sub
        Me.blockScrollEvent = True
        Dim hscrollVal As Integer = 0
        ' A hidden bar counts as 0 even if its Value was not reset.
        If HScrollBar1.Visible Then
            hscrollVal = HScrollBar1.Value
        End If
        Dim tmpG As Graphics = Me.CreateGraphics
        Dim xMovementAccordingToZoom As Single = hscrollVal / tmpG.DpiX / Zoom
        tmpG.Dispose()
        ScrollX_Offset_pts = RulerConverter.UnitsToPoints(xMovementAccordingToZoom, supportedUnits.inch)
        ScrollX_Offset_px = hscrollVal / Me.Zoom
        ' Only a real scroll from the bar redraws here; calls from DesignSpace_Resize leave the
        ' redraw to that method.
        If sender Is HScrollBar1 Then DDCanvas1.updateBackground(True, False)

        ' The ruler slides left by the scroll value so its ticks stay aligned with the scrolled
        ' canvas.
        rulerHorizontal.Left = rulerVertical.Width - hscrollVal
        blockScrollEvent = False
        Exit Sub
L0:
        blockScrollEvent = False
        errorOut("DesignSpace:HScrollBar1_Scroll", False, True, 0, Nothing)
    End Sub


    Public Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        On Error GoTo L0
        If Me.blockScrollEvent Then Exit Sub

        Dim vscrollVal As Integer = 0

        If VScrollBar1.Visible Then
            vscrollVal = VScrollBar1.Value
        End If
        Dim tmpG As Graphics = Me.CreateGraphics
        Dim yMovementAccordingToZoom As Single = vscrollVal / tmpG.DpiY / Zoom
        tmpG.Dispose()
        ScrollY_Offset_pts = RulerConverter.UnitsToPoints(yMovementAccordingToZoom, supportedUnits.inch)
        ScrollY_Offset_px = vscrollVal / Me.Zoom

        If sender Is VScrollBar1 Then DDCanvas1.updateBackground(True, False)

        ' The vertical ruler slides up by the scroll value in the same way as the horizontal one.
        rulerVertical.Top = rulerHorizontal.Height - vscrollVal
        blockScrollEvent = False
        Exit Sub
L0:
        blockScrollEvent = False
        errorOut("DesignSpace:VScrollBar1_Scroll", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' A component still at the default position on both axes is moved so that it appears at the
    ''' same default offset within the visible area. The current scroll values are converted from
    ''' pixels to inches to points, added to the default, and divided by zoom to give label
    ''' coordinates. Hidden bars have Value 0, set in DesignSpace_Resize, so no shift is added for
    ''' them.
    ''' </summary>
    Private Sub DDCanvas1_NewComponentAdded(ByRef c As DDSubComponent) Handles DDCanvas1.NewComponentAdded

        If c.componentLeft = DDSubComponent.defaultLocation And c.componentTop = DDSubComponent.defaultLocation Then ' if this is a new label. 
            Dim tmpG As Graphics = Me.CreateGraphics
            Dim xMovement As Single
            Dim yMovement As Single
            xMovement = RulerConverter.UnitsToPoints(Me.HScrollBar1.Value / tmpG.DpiX, supportedUnits.inch)
            yMovement = RulerConverter.UnitsToPoints(Me.VScrollBar1.Value / tmpG.DpiY, supportedUnits.inch)
            tmpG.Dispose()
            c.componentLocation(False) = New exactPoint( _
                (xMovement + DDSubComponent.defaultLocation) / Me.Zoom, _
                (yMovement + DDSubComponent.defaultLocation) / Me.Zoom)
        End If
    End Sub
#End Region

#Region "DDCanvas Events Overwrite"
    Public Event SelectedObjectChange()
    Public Event StateChanged()
    Public Event LabelNumberChanged()

    ''' <summary>
    ''' Carries status text. It is raised by this control's own actions and also relayed from the
    ''' canvas.
    ''' </summary>
    Public Event ActionOccured(ByVal actionDescription As String)
    Private Sub DDCanvas1_ActionOccured(ByVal actionDescription As String) Handles DDCanvas1.ActionOccured
        RaiseEvent ActionOccured(actionDescription)
    End Sub
    Private Sub DDCanvas1_CanvasStateChange() Handles DDCanvas1.CanvasStateChange
        On Error GoTo L0
        RaiseEvent StateChanged()
        Exit Sub
L0:
        errorOut("DesignSpace:DDCanvas1_CanvaStateChange", False, True, 0, Nothing)
    End Sub

    Private Sub DDCanvas1_SelectedObjectChange() Handles DDCanvas1.SelectedObjectChange
        On Error GoTo L0
        RaiseEvent SelectedObjectChange()
        Exit Sub
L0:
        errorOut("DesignSpace:DDCanvas1_SelectedObjectChange", False, True, 0, Nothing)
    End Sub

    Public Event MouseMovingInCanvas(ByVal x As Single, ByVal y As Single, _
                ByVal hovingComponentLeft As Single, ByVal hovingComponentTop As Single, _
                    ByVal onSubDDComponent As Boolean)

    ''' <summary>
    ''' Passes canvas mouse positions on unchanged, so a host can show coordinates without handling
    ''' DDCanvas1 itself.
    ''' </summary>
    Private Sub DDCanvas1_MouseMovingInCanvas(ByVal x As Single, ByVal y As Single, _
            ByVal hovingComponentLeft As Single, ByVal hovingComponentTop As Single, _
                ByVal onSubDDComponent As Boolean) Handles DDCanvas1.MouseMovingInCanvas
        On Error GoTo L0
        RaiseEvent MouseMovingInCanvas(x, y, hovingComponentLeft, hovingComponentTop, onSubDDComponent)
        Exit Sub
L0:
        errorOut("DesignSpace:DDCanvas1_MouseMovingInCanvas", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Both the canvas and LabelComponent1 report label number changes, and each raises the same
    ''' pair of events here.
    ''' </summary>
    Private Sub DDCanvas1_LabelNumberChanged() Handles DDCanvas1.LabelNumberChanged
        On Error GoTo L0
        RaiseEvent LabelNumberChanged()
        RaiseEvent ActionOccured("LabelNumber Changed")
        Exit Sub
L0:
        errorOut("DesignSpace:DDCanvas1_LabelNumberChanged", False, True, 0, Nothing)
    End Sub

#End Region

#Region "LabelNumberEvents "
    Private Sub LabelComponent1_LabelNumberChanged() Handles LabelComponent1.LabelNumberChanged
        On Error GoTo L0
        RaiseEvent LabelNumberChanged()
        RaiseEvent ActionOccured("LabelNumber Changed")
        Exit Sub
L0:
        errorOut("DesignSpace:DDCanvas1_LabelNumberChanged", False, True, 0, Nothing)
    End Sub
#End Region

End Class
