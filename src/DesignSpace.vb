' Ties a label design canvas, its print options and a linked external data set together, and keeps
' a list of named label fields that can be saved to and loaded from XML. When the data set reports
' a change, LabelComponent resets cached formula results on every linked sub-component. If the
' table is gone or empty, it returns values linked to that table to standard values. It then
' refreshes the canvas and may save the data source state. LabelFields owns an ordered list of
' LabelField objects and passes its printing flag and reset requests on to each one. Each
' LabelField holds either a constant or a serial number; the serial number shown is offset by the
' canvas's current label number unless the printing flag is set.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Xml

''' <summary>
''' Owns the canvas and print options for one label design and reacts to changes in its linked data
''' set.
''' </summary>
Public Class LabelComponent
    Public Event LabelNumberChanged()
    ''' <summary>
    ''' Disposes the canvas and print options only when disposing is True; any error is passed to
    ''' the errorOut handler with this source tag.
    ''' </summary>
    Friend Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorOut
        If disposing Then
            If Not DDCanvas1 Is Nothing Then
                DDCanvas1.Dispose()
            End If
            If Not PrintingLayout Is Nothing Then
                PrintingLayout.Dispose()
            End If
        End If
        ' References are cleared even when disposing is False, so any later use of DDCanvas1 or
        ' PrintingLayout finds Nothing.
        DDCanvas1 = Nothing
        PrintingLayout = Nothing
        Exit Sub
errorOut:
        errorOut("DesignSpace:Dispose", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Declared with New, so the data set already exists when a constructor body runs; the first
    ''' constructor relies on this when it hands it to the new canvas.
    ''' </summary>
    Friend WithEvents ExternalDataSet As New LinkedDataSet
    Friend PrintingLayout As PrintOptions
    Friend DDCanvas1 As DDCanvas
    ''' <summary>
    ''' Builds its own canvas around this component's data set, and print options with no further
    ''' settings.
    ''' </summary>
    Public Sub New(ByVal mDesignSpace As DesignSpace)
        DDCanvas1 = New DDCanvas(Me, Me.ExternalDataSet, mDesignSpace)
        PrintingLayout = New PrintOptions(Me, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Uses a canvas supplied by the caller instead of creating one; ByRef is only read here.
    ''' </summary>
    Public Sub New(ByRef canvas As DDCanvas)
        Me.DDCanvas1 = canvas
        PrintingLayout = New PrintOptions(Me, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Both the canvas and the print options come from the caller, so nothing is created here.
    ''' </summary>
    Public Sub New(ByRef canvas As DDCanvas, ByRef PrintingOptions As PrintOptions)
        Me.DDCanvas1 = canvas
        Me.PrintingLayout = PrintingOptions
    End Sub

    ''' <summary>
    ''' tableIndex is the key of the table that changed; it is used to look up the table and is
    ''' compared with each linked value's tableKey.
    ''' </summary>
    Private Shadows Sub ExternalDataSet_dataChanged(ByVal tableIndex As String) Handles ExternalDataSet.dataChanged
        Dim valuesResetCount As Int32
        Dim tempDDComponent As DDComponent
        On Error GoTo errorOut
        If DDCanvas1 Is Nothing Then Exit Sub
        ' Any data change marks the document unsaved. The parent form must be a
        ' frmMidaDexDocument, or the cast fails and the handler drops to errorOut.
        CType(DDCanvas1.DesignSpaceParent.ParentForm, frmMidaDexDocument).bAllDesignChangesSaved = False
        ' First pass: every formula value on every linked sub-component gets its cached label
        ' number set to -1, so no formula result cached before the data change is reused.
        For Each tempDDComponent In Me.DDCanvas1.containedDDComponents
            If TypeOf tempDDComponent.DdSubComponent1 Is DDLinkedSubComponent Then
                ' Linked values are indexed from 1 to LinkedDataValuesCount.
                For i As Integer = 1 To CType(tempDDComponent.DdSubComponent1, DDLinkedSubComponent).LinkedDataValuesCount
                    If CType(tempDDComponent.DdSubComponent1, DDLinkedSubComponent).LinkedDataValues(i).mValueType = linkedValueTypes.formula Then
                        CType(tempDDComponent.DdSubComponent1, DDLinkedSubComponent).LinkedDataValues(i).cachedFormulaValueForLabelNumber = -1
                    End If
                Next i
            End If
        Next tempDDComponent
        ' Three outcomes follow: the user cancelled a linking error, so the form closes; the table
        ' exists with data, so LabelNumberChanged is raised; or the table or its data is missing,
        ' so partTwo unlinks values. The first two skip straight to partFour.
        Dim tempTable As LinkedData = Me.ExternalDataSet(tableIndex)
        If tempTable Is Nothing Then GoTo partTwo
        ' The canvas is still refreshed at partFour after the form is asked to close; the save at
        ' the end is skipped because this same flag is checked again there.
        If tempTable.ErrorLinkingExternalData_UserCanceledRequest_FormClose Then
            Me.DDCanvas1.DesignSpaceParent.ParentForm.Close()
            GoTo partFour
        End If
        If tempTable.linkedDataTable Is Nothing Then GoTo partTwo
        RaiseEvent LabelNumberChanged()
        GoTo partFour
partTwo:
        'unlink items from non existant tables
        For Each tempDDComponent In Me.DDCanvas1.containedDDComponents
            If TypeOf tempDDComponent.DdSubComponent1 Is DDLinkedSubComponent Then
                For i As Integer = 1 To CType(tempDDComponent.DdSubComponent1, DDLinkedSubComponent).LinkedDataValuesCount
                    ' Only values of type linked whose tableKey equals tableIndex are reset; And
                    ' does not short-circuit, so both tests are always evaluated.
                    If CType(tempDDComponent.DdSubComponent1, DDLinkedSubComponent).LinkedDataValues(i).mValueType = linkedValueTypes.linked And tableIndex = CType(tempDDComponent.DdSubComponent1, DDLinkedSubComponent).LinkedDataValues(i).tableKey Then
                        CType(tempDDComponent.DdSubComponent1, DDLinkedSubComponent).LinkedDataValues(i).mValueType = linkedValueTypes.standard
                        ' Marks the sub-component's cached metafile invalid so it is rebuilt with
                        ' the standard value.
                        tempDDComponent.DdSubComponent1.metaFileValid = False
                        valuesResetCount += 1
                    End If
                Next i
            End If
        Next tempDDComponent
        ' The wording follows the count, and zero shows no message. For example, 3 reset values
        ' for table T give "There were 3 items linked to Table T."
        If valuesResetCount > 1 Then
            MsgBox("There were " & valuesResetCount & " items linked to Table " & tableIndex & "." & vbNewLine & "They have been set back to a constant 'standard' value.", MsgBoxStyle.Information, "Linked Item Value Reset")
        ElseIf valuesResetCount = 1 Then
            MsgBox("There was 1 item linked to Table " & tableIndex & "." & vbNewLine & "It has been set back to a constant 'standard' value.", MsgBoxStyle.Information, "Linked Item Value Reset")
        End If
        ' Raised after unlinking even when no value was reset.
        RaiseEvent LabelNumberChanged()
partFour:
        ' Runs on every path except errors: invalidate the canvas metafile, validate settings,
        ' rebuild the background, then repaint, in that order.
        Me.DDCanvas1.metaFileValid = False
        Me.DDCanvas1.validateSettings()
        Me.DDCanvas1.updateBackground(False, False)
        Me.DDCanvas1.Refresh()
        ' The data source state is saved only when the table exists, the user did not cancel, and
        ' either the table has data or some values were reset. For example, a table with no data
        ' and 2 reset values is saved, but with 0 reset values it is not.
        If Not tempTable Is Nothing Then
            If tempTable.ErrorLinkingExternalData_UserCanceledRequest_FormClose = False And (Not tempTable.linkedDataTable Is Nothing Or valuesResetCount > 0) Then
                'can't save good data if the user clicked no to an error
                Me.DDCanvas1.saveExternalDataSourceState()
            End If
        End If
        ' Exit Sub keeps the normal path from falling into the errorOut label.
        Exit Sub
errorOut:
        errorOut("DesignSpace:ExternalDataSet_dataChanged", False, True, 0, Nothing)
    End Sub
End Class

''' <summary>
''' An ordered collection of label fields, reached by zero-based index or by case-insensitive name,
''' and stored as one XML element with a child per field.
''' </summary>
Public Class LabelFields
    Implements Iblueprint
    ''' <summary>
    ''' Holds LabelField objects only; Dispose sets it to Nothing, so any member used after Dispose
    ''' fails.
    ''' </summary>
    Private fields As New ArrayList
    Private bPrinting As Boolean = False
    Private myDDCanvas As DDCanvas

    Friend Sub Dispose()
        On Error GoTo errorOut
        If Not fields Is Nothing Then
            fields.Clear()
            fields = Nothing
        End If
        Exit Sub
errorOut:
        errorOut("DesignSpace:Dispose", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' The setter passes the value on to every field, so all fields switch between printing and
    ''' per-label serial values together.
    ''' </summary>
    Public Property PrintingIgnoreCurrentLabelNumber() As Boolean
        Get
            Return bPrinting
        End Get
        Set(ByVal Value As Boolean)
            Dim tempLabelField As LabelField
            bPrinting = Value
            For Each tempLabelField In fields
                tempLabelField.PrintingIgnoreCurrentLabelNumber() = Value
            Next
        End Set
    End Property

    ''' <summary>
    ''' Zero-based position in the list; an index out of range raises the ArrayList's exception.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal i As Integer) As LabelField
        Get
            Return fields.Item(i)
        End Get
    End Property

    ''' <summary>
    ''' Name matching ignores case, and the first match wins; returns Nothing when no field matches.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal fieldName As String) As LabelField
        Get
            Dim i As Integer
            For i = 0 To FieldCount - 1
                If StrComp(fieldName, Me.item(i).fieldName, CompareMethod.Text) = 0 Then
                    Return fields.Item(i)
                End If
            Next i
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Uses the same case-insensitive first-match rule as the name indexer, returning -1 when
    ''' nothing matches.
    ''' </summary>
    Public Function getIndexFromName(ByVal fieldName As String) As Integer
        Dim i As Integer
        For i = 0 To FieldCount - 1
            If StrComp(fieldName, Me.item(i).fieldName, CompareMethod.Text) = 0 Then
                Return i
            End If
        Next i
        Return -1
    End Function

    Public ReadOnly Property FieldCount() As Integer
        Get
            FieldCount = fields.Count
        End Get
    End Property
    Public Sub resetChangedFlag()
        Dim tempLabelField As LabelField
        For Each tempLabelField In fields
            tempLabelField.resetChangedFlag()
        Next
    End Sub
    ''' <summary>
    ''' The field at tryIndex is skipped, so renaming a field to its own name still counts as
    ''' unique; passing -1 checks against every field. For example, with "SerialNumber" and
    ''' "LabelField2", tryName "labelfield2" gives True for tryIndex 1 and False for tryIndex 0.
    ''' </summary>
    Public ReadOnly Property isUniqueName(ByVal tryName As String, ByVal tryIndex As Int32) As Boolean
        Get
            Dim i As Integer
            For i = 0 To FieldCount - 1
                If i <> tryIndex And StrComp(tryName, Me.item(i).fieldName, CompareMethod.Text) = 0 Then
                    Return False
                End If
            Next i
            Return True
        End Get
    End Property
    ''' <summary>
    ''' True as soon as any field has an edit that has not been saved; an empty list gives False.
    ''' </summary>
    Public ReadOnly Property AnyUnsavedUpdates() As Boolean
        Get

            Dim tempLabelField As LabelField
            For Each tempLabelField In fields
                If tempLabelField.haveValuesChangedUnsaved Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tracked apart from value edits, because incrementNextNumberBy sets only the serial-advance
    ''' flag.
    ''' </summary>
    Public ReadOnly Property AnyUnsavedSerialNumberAdvances() As Boolean
        Get

            Dim tempLabelField As LabelField
            For Each tempLabelField In fields
                If tempLabelField.haveSerialNumbersAdvancedUnsaved Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Starts with ten fields: "SerialNumber", a serial field starting at 1, then empty constant
    ''' fields "LabelField2" to "LabelField10".
    ''' </summary>
    Public Sub New(ByRef OwningCanvas As DDCanvas)
        myDDCanvas = OwningCanvas

        Dim label As String = "Label"

        fields.Add(New LabelField(New precisionNumber("1"), OwningCanvas, "SerialNumber"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field2"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field3"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field4"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field5"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field6"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field7"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field8"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field9"))
        fields.Add(New LabelField("", OwningCanvas, label & "Field10"))
    End Sub

    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Loads only when the node name matches "LabelFields", ignoring case. The current list is
    ''' cleared first, and then one field is added per matching child. Other children are reported
    ''' in a message box and skipped. A node with the wrong name leaves the list unchanged.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorOut
            Dim checkVar As String = ""
            Dim i As Integer
            Dim tempLabelField As LabelField
            With Value
                If UCase(.Name) = UCase(CType(Me, Iblueprint).nodeName) Then
                    fields.Clear()
                    For i = 0 To .ChildNodes.Count - 1
                        If UCase(.ChildNodes(i).Name) = UCase("LabelField") Then
                            ' Each new field starts blank and gets its name, type and values from
                            ' its XML child.
                            tempLabelField = New LabelField("", myDDCanvas, "")
                            tempLabelField.blueprint = .ChildNodes(i)
                            fields.Add(tempLabelField)
                        Else
                            MsgBox(CType(Me, Iblueprint).nodeName & " was unable to parse " & .ChildNodes(i).OuterXml & " FOR " & .ChildNodes(i).Name & " NODE")
                        End If
                    Next
                Else
                    MsgBox(CType(Me, Iblueprint).nodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If
            End With
            Exit Property
errorOut:
            errorOut("LabelFields:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Creates a "LabelFields" element, and each field appends its own child to it; the element is
    ''' then appended to parentNode and returned. parentNode must belong to a document.
    ''' includingSubComponents and saveLocation are not used here. After an error, the getter
    ''' returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get
            On Error GoTo errorOut
            Dim tempnode As XmlNode
            Dim parentXMLdoc As XmlDocument = parentNode.OwnerDocument
            Dim Node As XmlNode = parentXMLdoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")
            Dim tempLabelField As LabelField
            For Each tempLabelField In fields
                tempnode = tempLabelField.bluePrint(Node, True, "")
            Next
            parentXMLdoc = Nothing
            parentNode.AppendChild(Node)
            Return Node
errorOut:
            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    Private Const mNodeName As String = "LabelFields"

End Class

''' <summary>
''' One label field whose value is either a fixed constant or a serial number. Change flags record
''' edits and serial advances that have not been saved.
''' </summary>
Public Class LabelField
    Implements Iblueprint
    Protected myCanvas As DDCanvas
    Public fieldName As String = ""
    ''' <summary>
    ''' The two flags below are set only by real changes and cleared only by resetChangedFlag.
    ''' </summary>
    Private bisSerialNumber As Boolean = False
    Private mConstantValue As String
    Private mNextSerialNumber As precisionNumber
    Private bHaveValuesChangedUnsaved As Boolean = False
    Private bHaveSerialNumbersAdvancedUnsaved As Boolean = False
    Private bPrinting As Boolean = False

    Public Property isSerialNumber() As Boolean
        Get
            Return bisSerialNumber
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the same value again does not mark the field as changed.
            If bisSerialNumber <> Value Then
                bHaveValuesChangedUnsaved = True
                bisSerialNumber = Value
            End If
        End Set
    End Property
    Public Property Constant_Value() As String
        Get
            Return mConstantValue
        End Get
        Set(ByVal Value As String)
            If mConstantValue <> Value Then
                mConstantValue = Value
                bHaveValuesChangedUnsaved = True
            End If
        End Set
    End Property
    Public Property Next_SerialNumber() As precisionNumber
        Get
            Return mNextSerialNumber
        End Get
        Set(ByVal Value As precisionNumber)
            ' Compares the two numbers' Value strings, so both the current and the new
            ' precisionNumber must be non-Nothing; an equal number is ignored.
            If mNextSerialNumber.Value <> Value.Value Then
                mNextSerialNumber = Value
                bHaveValuesChangedUnsaved = True
            End If
        End Set
    End Property
    Public Sub resetChangedFlag()
        bHaveValuesChangedUnsaved = False
        bHaveSerialNumbersAdvancedUnsaved = False
    End Sub
    Public ReadOnly Property haveValuesChangedUnsaved() As Boolean
        Get
            Return bHaveValuesChangedUnsaved
        End Get
    End Property
    Public ReadOnly Property haveSerialNumbersAdvancedUnsaved() As Boolean
        Get
            Return bHaveSerialNumbersAdvancedUnsaved
        End Get
    End Property

    ''' <summary>
    ''' Even a constant field gets a next serial number of 1, so switching it to a serial field
    ''' later starts counting at 1.
    ''' </summary>
    Public Sub New(ByVal ConstantValue As String, ByRef OwningCanvas As DDCanvas, ByVal fieldName As String)
        bisSerialNumber = False
        mConstantValue = ConstantValue
        mNextSerialNumber = New precisionNumber("1")
        myCanvas = OwningCanvas
        Me.fieldName = fieldName
    End Sub
    ''' <summary>
    ''' Creates a serial field with an empty constant.
    ''' </summary>
    Public Sub New(ByVal nextSerialValue As precisionNumber, ByRef OwningCanvas As DDCanvas, ByVal fieldName As String)
        bisSerialNumber = True
        mConstantValue = ""
        mNextSerialNumber = nextSerialValue
        myCanvas = OwningCanvas
        Me.fieldName = fieldName
    End Sub

    Public Property PrintingIgnoreCurrentLabelNumber() As Boolean
        Get
            Return bPrinting
        End Get
        Set(ByVal Value As Boolean)
            bPrinting = Value
        End Set
    End Property
    ''' <summary>
    ''' Serial fields add the current label number minus one to the next serial number. For example,
    ''' next serial 100 on label 5 gives 100 + 4 = 104. While printing with the flag set, it gives
    ''' 100 unchanged. Constant fields return the constant.
    ''' </summary>
    Public ReadOnly Property Value() As String
        Get

            If isSerialNumber Then
                If PrintingIgnoreCurrentLabelNumber Then
                    Return mNextSerialNumber.Value
                Else
                    Dim offset As New precisionNumber((myCanvas.currentLabelNumber - 1).ToString)
                    Return (mNextSerialNumber + offset).Value
                End If
            Else
                Return mConstantValue
            End If
        End Get
    End Property
    ''' <summary>
    ''' Advances the stored serial number in place, for example 100 advanced by 25 becomes 125. Only
    ''' the serial-advance flag is set, not the value-change flag.
    ''' </summary>
    Public Sub incrementNextNumberBy(ByVal offset As Integer)
        mNextSerialNumber.Value = (mNextSerialNumber + New precisionNumber(CStr(offset))).Value
        bHaveSerialNumbersAdvancedUnsaved = True
    End Sub
    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Attribute names are matched ignoring case, and fields are set directly, so loading never
    ''' sets a change flag. Attributes that are missing keep their constructor values. An
    ''' isSerialNumber value that cannot convert to Boolean sends control to errorOut.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorOut

            Dim checkVar As String = ""
            Dim i As Integer
            With Value
                If UCase(.Name) = UCase(CType(Me, Iblueprint).nodeName) Then
                    For i = 0 To .Attributes.Count - 1
                        Select Case UCase(.Attributes(i).Name)
                            Case UCase("isSerialNumber") : bisSerialNumber = .Attributes(i).Value
                            Case UCase("nextSerialNumber") : mNextSerialNumber = New precisionNumber(.Attributes(i).Value)
                            Case UCase("ConstantValue") : mConstantValue = .Attributes(i).Value
                            Case UCase("fieldName") : fieldName = .Attributes(i).Value
                            Case Else
                                MsgBox("Error: " & CType(Me, Iblueprint).nodeName & "-" & "unknown attribute:" & .Attributes(i).Name)
                        End Select
                    Next
                Else
                    MsgBox(CType(Me, Iblueprint).nodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If
            End With

            Exit Property
errorOut:
            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Writes all four attributes that the setter reads back. isSerialNumber is written as "True"
    ''' or "False", and a missing serial number is written as "1".
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get
            On Error GoTo errorOut
            Dim attribute As XmlAttribute
            Dim parentXMLdoc As XmlDocument = parentNode.OwnerDocument

            Dim Node As XmlNode = parentXMLdoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")

            attribute = parentXMLdoc.CreateAttribute("isSerialNumber")
            attribute.Value = isSerialNumber.ToString
            Node.Attributes.Append(attribute)

            attribute = parentXMLdoc.CreateAttribute("nextSerialNumber")
            If mNextSerialNumber Is Nothing Then
                attribute.Value = "1"
            Else
                attribute.Value = mNextSerialNumber.Value.ToString
            End If
            Node.Attributes.Append(attribute)
            attribute = parentXMLdoc.CreateAttribute("ConstantValue")
            attribute.Value = mConstantValue
            Node.Attributes.Append(attribute)
            attribute = parentXMLdoc.CreateAttribute("fieldName")
            attribute.Value = fieldName
            Node.Attributes.Append(attribute)

            parentXMLdoc = Nothing
            parentNode.AppendChild(Node)
            Return Node
errorOut:
            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    Private Const mNodeName As String = "LabelField"

End Class
