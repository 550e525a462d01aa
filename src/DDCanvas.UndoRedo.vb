' Keeps two stacks of undoRedoItem records, undoList and redoList, and replays them against the
' canvas components; it also holds the factory methods that create components and log their
' creation. Adds, property changes and layer-order changes are logged through stateChange,
' saveComponentState, saveComponentsState and saveOrdering. undo pops the top of undoList, applies
' it, and pushes a record of the state it replaced onto redoList; redo does the mirror image.
' Records carry a component's fullBluePrint XML, and a rebuilt component gets its recorded
' componentID back so later records still find it. skipUndoAdditions stops all logging while a
' whole design space is reloaded, and saveComponentIDs is switched on only around design-space
' snapshots.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Xml

Partial Public Class DDCanvas
    Inherits DDSubComponent


    ''' <summary>
    ''' Reverses the newest undo entry and returns a caption describing it, or an empty string when
    ''' nothing is left to undo. The component's current blueprint is captured before the stored one
    ''' is applied, and that capture becomes the redo entry, so redo can later swap the two back.
    ''' </summary>
    Public Function undo() As String
        On Error GoTo ErrorHandler

        If undoList.Count = 0 Then Return ""
        Dim retStr As String
        ' temp stays -1 unless the external-data branch saved mComponentCount, which tells the
        ' error handler whether there is a count to put back.
        Dim temp As Integer = -1
        ' undoList is a VB Collection, indexed from 1, so the item at Count is the newest entry.
        Dim undoAction As undoRedoItem = undoList(undoList.Count)

        Dim redoAction As New undoRedoItem
        ' Clears the selection first so that only components touched by this undo end up selected.
        unSelectAll()

        Select Case undoAction.actionType
            ' Entries of this type come from stateChange turning an add into a remove, so undoing
            ' means deleting the component. Its blueprint is captured before deleteMe so redo can
            ' rebuild it.
            Case actionTypes.canvasRemoveDDComponent
                redoAction.actionType = undoAction.actionType
                redoAction.componentID = undoAction.componentID
                redoAction.changeDefinition = Item(redoAction.componentID).DdSubComponent1.fullBluePrint(False)
                Item(undoAction.componentID).deleteMe()
                retStr = "Undo '" & "Add " & undoAction.changeDefinition.Name & "'"
            Case actionTypes.canvasChangeDDComponentState
                redoAction.actionType = undoAction.actionType
                redoAction.componentID = undoAction.componentID
                redoAction.changeDefinition = Item(redoAction.componentID).DdSubComponent1.fullBluePrint(False)

                'restore the appearance
                Item(undoAction.componentID).DdSubComponent1.stopResize = True
                ' stopResize is held True only while the old blueprint is assigned; the cached
                ' metafile is then marked stale and validateSettings is run on the restored
                ' values.
                Item(undoAction.componentID).DdSubComponent1.bluePrint = undoAction.changeDefinition
                Item(undoAction.componentID).DdSubComponent1.stopResize = False
                Item(undoAction.componentID).DdSubComponent1.metaFileValid = False
                Item(undoAction.componentID).Selected = True
                Item(undoAction.componentID).DdSubComponent1.validateSettings()
                retStr = "Undo '" & "Setting property values for " & undoAction.changeDefinition.Name & "'"
            ' Re-creates a deleted component. addItem goes through an add method that logs its own
            ' add entry via stateChange, and the returned object's componentID is overwritten with
            ' the recorded ID so older entries that name that ID find it again.
            Case actionTypes.canvasAddDDComponent
                addItem(undoAction.changeDefinition, True).componentID = undoAction.componentID
                redoAction.actionType = undoAction.actionType
                redoAction.componentID = undoAction.componentID
                Dim tmpObj As DDComponent = Item(redoAction.componentID)
                redoAction.changeDefinition = tmpObj.DdSubComponent1.fullBluePrint(False)
                ' Pops the entry addItem just logged, which leaves the entry being undone back on
                ' top for the Remove after the Select Case.
                undoList.Remove(undoList.Count)
                retStr = "Undo '" & "Removal of " & undoAction.changeDefinition.Name & "'"
            ' A group entry from saveComponentsState. Each child is replayed by the same rules as
            ' the single-item cases, and a matching child is collected into one group redo entry,
            ' so the whole group undoes and redoes as a unit.
            Case actionTypes.canvasChangeDDComponentsState
                redoAction.actionType = undoAction.actionType
                redoAction.undoRedoItems = New Collection
                Dim holderundoredoitem1 As undoRedoItem, holderundoredoitem2 As undoRedoItem
                For Each holderundoredoitem2 In undoAction.undoRedoItems
                    holderundoredoitem1 = New undoRedoItem
                    holderundoredoitem1.componentID = holderundoredoitem2.componentID

                    Select Case holderundoredoitem2.actionType
                        Case actionTypes.canvasAddDDComponent
                            addItem(holderundoredoitem2.changeDefinition, True).componentID = holderundoredoitem2.componentID
                            ' Drops the add entry that addItem logged during this restore, so the
                            ' group leaves no extra entry behind.
                            undoList.Remove(undoList.Count)
                            holderundoredoitem1.actionType = actionTypes.canvasAddDDComponent
                            holderundoredoitem1.changeDefinition = Item(holderundoredoitem1.componentID).DdSubComponent1.fullBluePrint(False)
                        Case actionTypes.canvasRemoveDDComponent
                            holderundoredoitem1.actionType = actionTypes.canvasRemoveDDComponent
                            holderundoredoitem1.actionType = holderundoredoitem2.actionType
                            holderundoredoitem1.componentID = holderundoredoitem2.componentID
                            ' The blueprint is read before deleteMe so that redo has the
                            ' component's last state to rebuild from.
                            holderundoredoitem1.changeDefinition = Item(holderundoredoitem1.componentID).DdSubComponent1.fullBluePrint(False)
                            Item(holderundoredoitem2.componentID).deleteMe()
                        ' Any other child type is treated as a property change: the current
                        ' blueprint becomes the redo child and the stored one is applied.
                        Case Else '(actionTypes.canvasChangeDDComponentState
                            holderundoredoitem1.actionType = holderundoredoitem2.actionType
                            holderundoredoitem1.changeDefinition = Item(holderundoredoitem2.componentID).DdSubComponent1.fullBluePrint(False)
                            Item(holderundoredoitem2.componentID).DdSubComponent1.stopResize = True
                            Item(holderundoredoitem2.componentID).DdSubComponent1.bluePrint = holderundoredoitem2.changeDefinition
                            Item(holderundoredoitem2.componentID).DdSubComponent1.stopResize = False
                            Item(holderundoredoitem2.componentID).DdSubComponent1.metaFileValid = False
                            Item(holderundoredoitem2.componentID).Selected = True
                            Item(holderundoredoitem2.componentID).DdSubComponent1.validateSettings()
                    End Select
                    redoAction.undoRedoItems.Add(holderundoredoitem1)
                Next
                retStr = "Undo Group Action"
            Case actionTypes.canvasOrderChanged
                'Restoring from undo array
                redoAction.actionType = undoAction.actionType
                ' The redo entry keeps whatever layeredDDComponents holds now. bottomDDComponent
                ' is then cleared, and each saved component is handed to addToLayeredList in its
                ' stored order.
                redoAction.undoRedoItems = layeredDDComponents
                bottomDDComponent = Nothing
                For Each holderobject As DDComponent In undoAction.undoRedoItems
                    addToLayeredList(holderobject)
                Next
                retStr = "Ordering Changed"

            ' External-data entries hold a snapshot of the whole design space rather than one
            ' component, so the user is asked to confirm before the canvas is reset.
            Case actionTypes.canvasAddExternalData, actionTypes.canvasRemoveExternalData
                Dim undoString As String = ""
                If undoAction.actionType = actionTypes.canvasRemoveExternalData Then
                    undoString = "removing"
                    retStr = "Undo '" & "Remove External Data Link'"
                Else
                    undoString = "adding"
                    retStr = "Undo '" & "Add External Data Link'"
                End If


                ' Answering No returns before either list is touched, so the entry stays on top of
                ' undoList and can be tried again.
                If vbNo = MsgBox("Would you like to undo the action of " & undoString & " an external data source?", MsgBoxStyle.YesNo) Then Return "Undo Aborted"

                redoAction.actionType = undoAction.actionType
                redoAction.componentID = undoAction.componentID
                ' skipUndoAdditions makes the logging methods return at once while every component
                ' is rebuilt from the snapshot, so the reload adds no entries of its own.
                skipUndoAdditions = True
                temp = mComponentCount
                ' mComponentCount is set to 1 for the capture and reload and is put back from temp
                ' afterward. saveComponentIDs is True only around the bluePrint capture, the same
                ' pairing cacheCurrentBlueprint uses.
                mComponentCount = 1
                saveComponentIDs = True
                redoAction.changeDefinition = DesignSpaceParent.bluePrint(New Xml.XmlDocument().CreateNode(XmlNodeType.Element, "Document", ""), True, "")
                saveComponentIDs = False
                ' The design space is emptied by resetDesignSpaceToNothing before the stored
                ' snapshot is assigned.
                DesignSpaceParent.resetDesignSpaceToNothing()
                DesignSpaceParent.bluePrint = undoAction.changeDefinition
                mComponentCount = temp
                skipUndoAdditions = False

            ' Unknown types only report themselves. The entry is still popped below, and a redo
            ' entry with no action type is pushed.
            Case Else
                MsgBox("?? - can't undo")
                retStr = "UNKNOWN UNDO ACTION"
        End Select

        ' Every branch that gets this far ends here. The redo record is pushed before the undo
        ' entry is popped. The canvas metafile is then marked stale, settings revalidated and the
        ' background redrawn before CanvasStateChange is raised.
        redoList.Add(redoAction)
        undoList.Remove(undoList.Count)

        metaFileValid = False
        validateSettings(True)
        updateBackground(True, False)
        Me.Refresh()

        RaiseEvent CanvasStateChange()
        Return retStr

' Reached only on a runtime error. The error is logged, both flags are reset so later logging and
' snapshots behave normally, and mComponentCount is restored if it was changed; the function then
' returns Nothing.
ErrorHandler:
        Debugger.errorOut("DDCanvas:undo", False, True, 0, Nothing)
        skipUndoAdditions = False
        saveComponentIDs = False
        If temp >= 0 Then mComponentCount = temp
    End Function
    ''' <summary>
    ''' Mirror of undo: applies the newest redo entry, records the state it replaces as a new undo
    ''' entry, and returns a caption, or Nothing when redoList is empty. Add and remove are swapped
    ''' relative to undo: a canvasAddDDComponent entry deletes its component and a
    ''' canvasRemoveDDComponent entry rebuilds it.
    ''' </summary>
    Public Function redo() As String
        On Error GoTo ErrorHandler

        If redoList.Count = 0 Then Return Nothing
        Dim retStr As String
        Dim temp As Integer = -1
        Dim redoAction As undoRedoItem = redoList(redoList.Count)
        Dim undoAction As New undoRedoItem
        unSelectAll()

        Select Case redoAction.actionType
            ' Created by undoing a removal, so redoing deletes the component again after saving
            ' its blueprint for the next undo.
            Case actionTypes.canvasAddDDComponent
                undoAction.actionType = redoAction.actionType
                undoAction.componentID = redoAction.componentID
                undoAction.changeDefinition = Item(undoAction.componentID).DdSubComponent1.fullBluePrint(False)
                Item(redoAction.componentID).deleteMe()
                retStr = "Redo '" & "Removal of " & redoAction.changeDefinition.Name & "'"
            Case actionTypes.canvasChangeDDComponentState
                undoAction.actionType = redoAction.actionType
                undoAction.componentID = redoAction.componentID
                ' Unlike undo, stopResize is raised before the current blueprint is read and stays
                ' on until the stored blueprint has been applied.
                Item(redoAction.componentID).DdSubComponent1.stopResize = True
                undoAction.changeDefinition = Item(undoAction.componentID).DdSubComponent1.fullBluePrint(False)
                Item(redoAction.componentID).DdSubComponent1.bluePrint = redoAction.changeDefinition
                Item(redoAction.componentID).DdSubComponent1.stopResize = False
                Item(redoAction.componentID).DdSubComponent1.metaFileValid = False
                Item(redoAction.componentID).Selected = True
                Item(redoAction.componentID).DdSubComponent1.validateSettings()
                retStr = "Undo '" & "Setting property values for " & redoAction.changeDefinition.Name & "'"
            Case actionTypes.canvasRemoveDDComponent
                ' Rebuilds the component with its recorded ID. The add entry logged by addItem is
                ' popped at the next step, so only the undo entry pushed after the Select Case
                ' remains.
                addItem(redoAction.changeDefinition, True).componentID = redoAction.componentID
                undoAction.actionType = redoAction.actionType
                undoAction.componentID = redoAction.componentID
                undoAction.changeDefinition = Item(undoAction.componentID).DdSubComponent1.fullBluePrint(False)
                undoList.Remove(undoList.Count)
                retStr = "Redo '" & "Add " & redoAction.changeDefinition.Name & "'"
            ' Group replay with add and remove swapped relative to undo, matching the single-item
            ' cases above.
            Case actionTypes.canvasChangeDDComponentsState
                undoAction.actionType = redoAction.actionType
                undoAction.undoRedoItems = New Collection
                Dim holderundoredoitem1 As undoRedoItem, holderundoredoitem2 As undoRedoItem
                For Each holderundoredoitem2 In redoAction.undoRedoItems
                    holderundoredoitem1 = New undoRedoItem
                    holderundoredoitem1.componentID = holderundoredoitem2.componentID

                    Select Case holderundoredoitem2.actionType
                        Case actionTypes.canvasRemoveDDComponent
                            addItem(holderundoredoitem2.changeDefinition, True).componentID = holderundoredoitem2.componentID
                            undoList.Remove(undoList.Count)
                            holderundoredoitem1.actionType = actionTypes.canvasRemoveDDComponent
                            holderundoredoitem1.changeDefinition = Item(holderundoredoitem1.componentID).DdSubComponent1.fullBluePrint(False)
                        Case actionTypes.canvasAddDDComponent
                            holderundoredoitem1.actionType = actionTypes.canvasAddDDComponent
                            holderundoredoitem1.actionType = holderundoredoitem2.actionType
                            holderundoredoitem1.componentID = holderundoredoitem2.componentID
                            holderundoredoitem1.changeDefinition = Item(holderundoredoitem1.componentID).DdSubComponent1.fullBluePrint(False)
                            Item(holderundoredoitem2.componentID).deleteMe()
                        Case Else '(actionTypes.canvasChangeDDComponentState
                            holderundoredoitem1.actionType = holderundoredoitem2.actionType
                            holderundoredoitem1.changeDefinition = Item(holderundoredoitem2.componentID).DdSubComponent1.fullBluePrint(False)

                            Item(holderundoredoitem2.componentID).DdSubComponent1.stopResize = True
                            Item(holderundoredoitem2.componentID).DdSubComponent1.bluePrint = holderundoredoitem2.changeDefinition
                            Item(holderundoredoitem2.componentID).DdSubComponent1.stopResize = False
                            Item(holderundoredoitem2.componentID).DdSubComponent1.metaFileValid = False
                            Item(holderundoredoitem2.componentID).Selected = True
                            Item(holderundoredoitem2.componentID).DdSubComponent1.validateSettings()
                    End Select
                    undoAction.undoRedoItems.Add(holderundoredoitem1)
                Next
                retStr = "Redo Group Action"
            Case actionTypes.canvasOrderChanged
                'Restoring from undo array
                undoAction.actionType = redoAction.actionType
                ' Same layer restore as undo, with the current layering saved into the new undo
                ' entry.
                undoAction.undoRedoItems = layeredDDComponents
                bottomDDComponent = Nothing
                For Each holderobject As DDComponent In redoAction.undoRedoItems
                    addToLayeredList(holderobject)
                Next
                retStr = "Ordering Changed"

            Case actionTypes.canvasAddExternalData, actionTypes.canvasRemoveExternalData
                Dim redoString As String = ""
                If redoAction.actionType = actionTypes.canvasRemoveExternalData Then
                    redoString = "removing"
                    retStr = "Redo '" & "Remove External Data Link'"
                Else
                    redoString = "adding"
                    retStr = "Redo '" & "Add External Data Link'"
                End If


                ' Answering No leaves both lists unchanged.
                If vbNo = MsgBox("Would you like to redo the action of " & redoString & " an external data source?", MsgBoxStyle.YesNo) Then Return "Undo Aborted"

                undoAction.actionType = redoAction.actionType
                undoAction.componentID = redoAction.componentID
                skipUndoAdditions = True
                temp = mComponentCount
                mComponentCount = 1
                saveComponentIDs = True
                undoAction.changeDefinition = DesignSpaceParent.bluePrint(New Xml.XmlDocument().CreateNode(XmlNodeType.Element, "Document", ""), True, "")
                saveComponentIDs = False
                DesignSpaceParent.resetDesignSpaceToNothing()
                DesignSpaceParent.bluePrint = redoAction.changeDefinition
                mComponentCount = temp
                skipUndoAdditions = False

            Case Else
                MsgBox("?? - can't undo")
                retStr = "UNKNOWN REDO ACTION"
        End Select

        ' The new undo entry goes on top of undoList before the used redo entry is popped.
        undoList.Add(undoAction)
        redoList.Remove(redoList.Count)

        metaFileValid = False
        validateSettings(True)
        updateBackground(True, False)
        Me.Refresh()
        RaiseEvent CanvasStateChange()

        Return retStr
' Same recovery as undo's handler.
ErrorHandler:
        Debugger.errorOut("DDCanvas:redo", False, True, 0, Nothing)
        skipUndoAdditions = False
        saveComponentIDs = False
        If temp >= 0 Then mComponentCount = temp
    End Function
    

    ''' <summary>
    ''' Logs the current layer order as a canvasOrderChanged entry and then empties redoList, since
    ''' entries undone before a new action are dropped.
    ''' </summary>
    Public Sub saveOrdering()
        On Error GoTo ErrorHandler
        If skipUndoAdditions Then Return
       
        Dim holderundoredoitem As New undoRedoItem
        holderundoredoitem.actionType = actionTypes.canvasOrderChanged
        holderundoredoitem.undoRedoItems = layeredDDComponents
        undoList.Add(holderundoredoitem)

        Dim holderint As Integer
        ' The loop's upper bound is fixed when the loop starts, so removing item 1 Count times
        ' empties the list. With three entries the loop runs for 0, 1 and 2 and leaves none.
        For holderint = 0 To redoList.Count - 1
            redoList.Remove(1)
        Next

        updateBackground(False, False)
        RaiseEvent CanvasStateChange()
        validateSettings(False, True)
        Return

ErrorHandler:
        Debugger.errorOut("DDCanvas:saveComponentsState", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Logs several components as one group entry holding each one's full blueprint, so a single
    ''' undo restores all of them. individualAction is stored on every child as given, without the
    ''' add/remove swap stateChange performs. An empty collection still yields a group entry with no
    ''' children.
    ''' </summary>
    Public Sub saveComponentsState(ByVal DDSubComponents As System.Collections.ICollection, Optional ByVal individualAction As actionTypes = actionTypes.canvasChangeDDComponentState)
        On Error GoTo ErrorHandler
        ' Returns without logging while a design-space reload is under way.
        If skipUndoAdditions Then Return

        Dim holderundoredoitem As New undoRedoItem
        holderundoredoitem.actionType = actionTypes.canvasChangeDDComponentsState
        holderundoredoitem.undoRedoItems = New Collection

        Dim tmpitem1 As undoRedoItem, tmpitem2 As DDSubComponent
        For Each tmpitem2 In DDSubComponents
            tmpitem1 = New undoRedoItem
            tmpitem1.actionType = individualAction
            tmpitem1.changeDefinition = tmpitem2.fullBluePrint(False)
            tmpitem1.componentID = tmpitem2.componentID
            holderundoredoitem.undoRedoItems.Add(tmpitem1)
        Next
        undoList.Add(holderundoredoitem)

        Dim holderint As Integer
        For holderint = 0 To redoList.Count - 1
            redoList.Remove(1)
        Next
        updateBackground(False, False)
        RaiseEvent CanvasStateChange()
        validateSettings(False, True)
        Return

ErrorHandler:
        Debugger.errorOut("DDCanvas:saveComponentsState", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Logs one component's current blueprint as a property-change entry through stateChange, then
    ''' empties redoList. stateChange itself never clears redoList, so the add methods that call it
    ''' directly leave redo entries in place.
    ''' </summary>
    Public Sub saveComponentState(ByVal srcSC As DDSubComponent)
        On Error GoTo ErrorHandler
        If skipUndoAdditions Then Return

        stateChange(srcSC.componentID(), actionTypes.canvasChangeDDComponentState, srcSC.fullBluePrint(False))
        Dim holderint As Integer
        For holderint = 0 To redoList.Count - 1
            redoList.Remove(1)
        Next
        Return

ErrorHandler:
        Debugger.errorOut("DDCanvas:saveComponentState", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Snapshots the whole design space into cachedBlueprint, with saveComponentIDs on during the
    ''' capture; saveExternalDataSourceState later logs this snapshot as its undo state.
    ''' </summary>
    Public Sub cacheCurrentBlueprint()
        saveComponentIDs = True
        cachedBlueprint = DesignSpaceParent.bluePrint(New Xml.XmlDocument().CreateNode(XmlNodeType.Element, "Document", ""), True, "")
        saveComponentIDs = False
    End Sub
    ''' <summary>
    ''' Turns the snapshot from cacheCurrentBlueprint into a canvasAddExternalData entry tagged with
    ''' this canvas's componentID. Nothing is logged if no snapshot was cached, and redoList is not
    ''' cleared here.
    ''' </summary>
    Public Sub saveExternalDataSourceState()
        On Error GoTo ErrorHandler
        If skipUndoAdditions Then Return
        If cachedBlueprint Is Nothing Then Return

        Dim holderundoredoitem As New undoRedoItem
        holderundoredoitem.actionType = actionTypes.canvasAddExternalData
        saveComponentIDs = True
        holderundoredoitem.changeDefinition = cachedBlueprint
        saveComponentIDs = False
        holderundoredoitem.componentID = Me.componentID

        ''Do we actually have an event here?  External data have to be different to record as an event...
        If undoList.Count > 0 Then
            ' Concatenates the OuterXml of every /DesignSpace/LinkedData node in the newest entry
            ' and in the snapshot; equal strings mean the links did not change and nothing is
            ' logged. An entry whose definition is a single component has no such nodes, so it
            ' matches only a snapshot that has none either.
            If Not CType(undoList(undoList.Count), undoRedoItem).changeDefinition Is Nothing Then
                Dim previousLinkedXml As String = ""
                For Each previousNode As Xml.XmlNode In CType(undoList(undoList.Count), undoRedoItem).changeDefinition.SelectNodes("/DesignSpace/LinkedData")
                    previousLinkedXml += previousNode.OuterXml
                Next
                Dim newLinkedXml As String = ""
                For Each newNode As Xml.XmlNode In holderundoredoitem.changeDefinition.SelectNodes("/DesignSpace/LinkedData")
                    newLinkedXml += newNode.OuterXml
                Next
                If previousLinkedXml = newLinkedXml Then Return
            End If
        End If

        undoList.Add(holderundoredoitem)

        updateBackground(False, False)
        RaiseEvent CanvasStateChange()
        Return

ErrorHandler:
        ' saveComponentIDs is reset after the error is logged.
        Debugger.errorOut("DDCanvas:saveComponentState", False, True, 0, Nothing)

        saveComponentIDs = False
    End Sub

    ''' <summary>
    ''' Pushes one undo entry and refreshes. Add and remove are swapped because an entry names the
    ''' step undo must perform: a component that was just added is logged as
    ''' canvasRemoveDDComponent, so undo deletes it. A removed one is logged as
    ''' canvasAddDDComponent, so undo re-creates it from definition. Other types pass through
    ''' unchanged.
    ''' </summary>
    Public Sub stateChange(ByVal componentID As Integer, ByVal action As actionTypes, ByVal definition As XmlNode)
        On Error GoTo ErrorHandler
        If skipUndoAdditions Then Return

        Dim holderundoredoitem As New undoRedoItem
        If action = actionTypes.canvasAddDDComponent Then
            holderundoredoitem.actionType = actionTypes.canvasRemoveDDComponent
        ElseIf action = actionTypes.canvasRemoveDDComponent Then
            holderundoredoitem.actionType = actionTypes.canvasAddDDComponent
        Else
            holderundoredoitem.actionType = action
        End If
        holderundoredoitem.changeDefinition = definition
        holderundoredoitem.componentID = componentID

        undoList.Add(holderundoredoitem)
        updateBackground(False, False)

        RaiseEvent CanvasStateChange()
        validateSettings(False)
        Return

ErrorHandler:
        Debugger.errorOut("DDCanvas:stateChange", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Re-creates a component from a blueprint, picking the add method from the element name in
    ''' lower case, so 'Text' and 'text' both reach addText. Every add method logs the addition
    ''' through stateChange, which is why undo and redo pop an entry after calling this. An unknown
    ''' name shows a message and returns Nothing.
    ''' </summary>
    Public Function addItem(ByVal blueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDSubComponent
        On Error GoTo ErrorHandler

        Select Case LCase(blueprint.Name)
            Case "line"
                Return addLine(blueprint, False, RotationAngles.angle_0, UnSelectAllFirst)
            Case "micr"
                Return addMICR(blueprint, UnSelectAllFirst)
            Case "text"
                Return addText(blueprint, UnSelectAllFirst)
            Case "image"
                Return addImage(blueprint, UnSelectAllFirst)
            Case "shape"
                Return addShape(blueprint, DDShapes.Rectangle, UnSelectAllFirst)
            ' Two element names map to one builder here, as barcode_rss and barcode_databar do
            ' below.
            Case "barcode", "barcode_linear"
                Return addBarcode_Linear(blueprint, UnSelectAllFirst)
            Case "barcode_datamatrix"
                Return addBarcode_DataMatrix(blueprint, UnSelectAllFirst)
            Case "barcode_aztec"
                Return addBarcode_Aztec(blueprint, UnSelectAllFirst)
            Case "barcode_qrcode"
                Return addBarcode_QRCode(blueprint, UnSelectAllFirst)
            Case "barcode_maxicode"
                Return addBarcode_Maxicode(blueprint, UnSelectAllFirst)
            Case "barcode_pdf417"
                Return addBarcode_PDF417(blueprint, UnSelectAllFirst)
            Case "barcode_rss", "barcode_databar"
                Return aDDBarCode_Databar(blueprint, UnSelectAllFirst)
            Case Else
                MsgBox("DDCanvas:addItem-can't add item " & blueprint.Name)
                Return Nothing
        End Select

ErrorHandler:
        Debugger.errorOut("DDCanvas:addItem", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Parameterless form: raises an 'Adding Line' message, then builds a default line with no
    ''' blueprint and no forced angle.
    ''' </summary>
    Public Function addLine() As DDLine
        On Error GoTo ErrorHandler
        RaiseEvent ActionOccured("Adding Line")
        Return addLine(Nothing, False, RotationAngles.angle_0, True)
ErrorHandler:
        Debugger.errorOut("DDCanvas:addLine", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Builds a new line forced horizontal or vertical by angle; the message raised depends on
    ''' which.
    ''' </summary>
    Public Function addLine(ByVal angle As RotationAngles) As DDLine
        On Error GoTo ErrorHandler
        Return addLine(Nothing, True, angle, True)
ErrorHandler:
        Debugger.errorOut("DDCanvas:addLine", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Creates a DDLine, wraps it in a DDComponent on this canvas, applies an optional blueprint
    ''' and angle, logs the addition and selects the line. Messages are raised only for brand-new
    ''' lines, not for ones rebuilt from a blueprint.
    ''' </summary>
    Public Function addLine(ByVal mblueprint As XmlNode, _
                            Optional ByVal setAngle As Boolean = False, _
                            Optional ByVal angle As RotationAngles = RotationAngles.angle_0, _
                            Optional ByVal UnSelectAllFirst As Boolean = True) As DDLine
        On Error GoTo ErrorHandler
        If mblueprint Is Nothing Then
            If setAngle And (angle = RotationAngles.angle_0 Or angle = RotationAngles.angle_180) Then
                RaiseEvent ActionOccured("Adding Horizontal Line")
            ElseIf setAngle And (angle = RotationAngles.angle_90 Or angle = RotationAngles.angle_270) Then
                RaiseEvent ActionOccured("Adding Vertical Line")
            Else
                RaiseEvent ActionOccured("Adding Line")
            End If
        End If


        Dim newline As New DDLine
        If UnSelectAllFirst Then unSelectAll()
        ' The DDComponent is built with this canvas as its container. The local is not used again;
        ' the line is reached through ParentDDComponent afterward.
        Dim tmpComp As New DDComponent(newline, Me)
        AddHandler newline.MouseMove, AddressOf containedComponent_MouseMove

        ' Lines stretch in both directions and are marked isLine, while the barcode builders below
        ' make their components fixed in both directions.
        newline.ParentDDComponent.isHorizontallyStretchable = True
        newline.ParentDDComponent.isVerticallyStretchable = True
        newline.ParentDDComponent.isLine = True

        ' NewComponentAdded fires before the blueprint is applied, so handlers see the line's
        ' default settings.
        RaiseEvent NewComponentAdded(newline)

        If Not mblueprint Is Nothing Then newline.bluePrint = mblueprint
        ' Angle 0 or 180 gives a horizontal line whose height equals its thickness, and 90 or 270
        ' a vertical one whose width does. Any other angle leaves size and lineAngle unchanged.
        ' For example, a thickness of 2 at angle_90 yields componentWidth 2 and lineAngle 90.
        If setAngle Then
            If angle = RotationAngles.angle_0 Or angle = RotationAngles.angle_180 Then
                newline.componentHeight = newline.lineThickness
                newline.lineAngle = 0
            ElseIf angle = RotationAngles.angle_270 Or angle = RotationAngles.angle_90 Then
                newline.componentWidth = newline.lineThickness
                newline.lineAngle = 90
            End If
        End If
        ' Logged after the blueprint and angle are final, so undo deletes the line and redo
        ' rebuilds exactly this state.
        stateChange(newline.componentID(), actionTypes.canvasAddDDComponent, newline.fullBluePrint(False))
        newline.ParentDDComponent.Selected = True
        metaFileValid = False
        ' validateSettings and updateBackground run here; the barcode builders below do not call
        ' them.
        validateSettings(True)
        updateBackground(True, False)
        Return newline
ErrorHandler:
        Debugger.errorOut("DDCanvas:addLine", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Raises the message and builds a default linear barcode, clearing the selection first.
    ''' </summary>
    Public Function addBarcode_Linear() As DDBarcode_Linear
        On Error GoTo ErrorHandler
        RaiseEvent ActionOccured("Adding Linear Barcode")
        Return addBarcode_Linear(Nothing, True)

ErrorHandler:
        Debugger.errorOut("DDCanvas:addBarcode_Linear", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Same pattern as addLine for a linear barcode: new control, wrapper on this canvas, fixed
    ''' size in both directions, NewComponentAdded before the optional blueprint, then an add entry
    ''' and selection.
    ''' </summary>
    Public Function addBarcode_Linear(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_Linear
        On Error GoTo ErrorHandler

        Dim newbarcode As New DDBarcode_Linear
        If UnSelectAllFirst Then unSelectAll()
        Dim tmpComp As New DDComponent(newbarcode, Me)
        AddHandler newbarcode.MouseMove, AddressOf containedComponent_MouseMove
        newbarcode.ParentDDComponent.isHorizontallyStretchable = False
        newbarcode.ParentDDComponent.isVerticallyStretchable = False
        RaiseEvent NewComponentAdded(newbarcode)
        If Not mblueprint Is Nothing Then newbarcode.bluePrint = mblueprint
        stateChange(newbarcode.componentID(), actionTypes.canvasAddDDComponent, newbarcode.fullBluePrint(False))
        newbarcode.ParentDDComponent.Selected = True
        metaFileValid = False
        Return newbarcode
ErrorHandler:
        Debugger.errorOut("DDCanvas:addBarcode_Linear", False, True, 0, Nothing)
    End Function

    Public Function addBarcode_QRCode() As DDBarCode_QRCode
        On Error GoTo ErrorHandler
        RaiseEvent ActionOccured("Adding QRCode Barcode")
        Return addBarcode_QRCode(Nothing, True)

ErrorHandler:
        Debugger.errorOut("DDCanvas:addBarcode_QRCode", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Same steps as addBarcode_Linear, for a QR code.
    ''' </summary>
    Public Function addBarcode_QRCode(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarCode_QRCode
        On Error GoTo ErrorHandler

        Dim newbarcode As New DDBarCode_QRCode
        If UnSelectAllFirst Then unSelectAll()
        Dim tmpComp As New DDComponent(newbarcode, Me)
        AddHandler newbarcode.MouseMove, AddressOf containedComponent_MouseMove
        newbarcode.ParentDDComponent.isHorizontallyStretchable = False
        newbarcode.ParentDDComponent.isVerticallyStretchable = False
        RaiseEvent NewComponentAdded(newbarcode)
        If Not mblueprint Is Nothing Then newbarcode.bluePrint = mblueprint
        stateChange(newbarcode.componentID(), actionTypes.canvasAddDDComponent, newbarcode.fullBluePrint(False))
        newbarcode.ParentDDComponent.Selected = True
        metaFileValid = False
        Return newbarcode
ErrorHandler:
        Debugger.errorOut("DDCanvas:addBarcode_QRCode", False, True, 0, Nothing)
    End Function

    Public Function addBarcode_Aztec() As DDBarCode_Aztec
        On Error GoTo ErrorHandler
        RaiseEvent ActionOccured("Adding Aztec Barcode")
        Return addBarcode_Aztec(Nothing, True)

ErrorHandler:
        Debugger.errorOut("DDCanvas:addBarcode_Aztec", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Same steps as addBarcode_Linear, for an Aztec code.
    ''' </summary>
    Public Function addBarcode_Aztec(ByVal mblueprint As XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarCode_Aztec
        On Error GoTo ErrorHandler

        Dim newbarcode As New DDBarCode_Aztec
        If UnSelectAllFirst Then unSelectAll()
        Dim tmpComp As New DDComponent(newbarcode, Me)
        AddHandler newbarcode.MouseMove, AddressOf containedComponent_MouseMove
        newbarcode.ParentDDComponent.isHorizontallyStretchable = False
        newbarcode.ParentDDComponent.isVerticallyStretchable = False
        RaiseEvent NewComponentAdded(newbarcode)
        If Not mblueprint Is Nothing Then newbarcode.bluePrint = mblueprint
        stateChange(newbarcode.componentID(), actionTypes.canvasAddDDComponent, newbarcode.fullBluePrint(False))
        newbarcode.ParentDDComponent.Selected = True
        metaFileValid = False
        Return newbarcode
ErrorHandler:
        Debugger.errorOut("DDCanvas:addBarcode_Aztec", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Raises the message, then delegates with no blueprint, clearing the selection first.
    ''' </summary>
    Public Function addBarcode_PDF417() As DDBarcode_PDF417
        On Error GoTo ErrorHandler
        RaiseEvent ActionOccured("Adding PDF417 Barcode")
        Return addBarcode_PDF417(Nothing, True)

ErrorHandler:
        Debugger.errorOut("DDCanvas:addBarcode_PDF417", False, True, 0, Nothing)
    End Function
   


End Class
