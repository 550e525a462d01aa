' Works out the display text of a sub-component that can hold several values. Each value is a
' LinkedDataValue kept in a 1-based collection; the constructor adds the first entry, and
' setValuesRequired or the blueprint reader add more. The Value getter picks a source for each
' value by its type: a fixed standard string, a cell from a canvas data table picked by the
' current label number, a formula resolved through FormulaControl and cached per label, or a
' decimal counter that steps with the label number. It then wraps the result in that value's
' prefix and suffix. Most failures during a read switch that value back to the standard type and
' show a dialog. The blueprint getter and setter write and read the same attribute names, so the
' two must change together.
Option Explicit On

Imports System.Xml

Public Class DDLinkedSubComponent
    Inherits DDSubComponent

    ''' <summary>
    ''' Holds one LinkedDataValue per value slot. Items are addressed from 1, as with any VB
    ''' Collection. The constructor always adds item 1 and nothing here removes items, so
    ''' LinkedDataValues(1) is always valid.
    ''' </summary>
    Private mLinkedDataValue As New Collection()
    ''' <summary>
    ''' Starts True and is cleared after the first formula resolve that does not throw. The first
    ''' resolve therefore passes False as the second argument to resolveValue, and later ones pass
    ''' True.
    ''' </summary>
    Public AllowOneNonSilentError As Boolean = True
    Private Shared everWarnedAboutUnsupportedFeature As Boolean = False

    ''' <summary>
    ''' The default entry added here is value 1, which the Value property and the blueprint use when
    ''' no index is given.
    ''' </summary>
    Public Sub New()

        'Add a new default object
        mLinkedDataValue.Add(New LinkedDataValue(Me))

    End Sub

    ''' <summary>
    ''' Adds ValuesRequried - 1 new default values on top of what is already there. It does not set
    ''' an absolute count, so calling it with 3 on a fresh instance gives 3 values, and calling it
    ''' again with 3 gives 5.
    ''' </summary>
    Public Sub setValuesRequired(ByVal ValuesRequried As Integer)
        ' Zero or negative input shows a modal error dialog and adds nothing.
        If ValuesRequried < 1 Then
            Dim tempWindow As New frmErrorDisplay("DDLinkedSubComponent:New(ValuesRequried)", "Index is out of bounds", "ValuesRequired must be 1 or greater not " & ValuesRequried, "", "", True, False)
            tempWindow.ShowDialog()
            tempWindow.Dispose()
            Exit Sub
        End If

        ' One value already exists from the constructor, so there is nothing to add.
        If ValuesRequried = 1 Then Exit Sub

        Dim i As Integer
        For i = 2 To ValuesRequried
            'Add a new default object
            mLinkedDataValue.Add(New LinkedDataValue(Me))
        Next
    End Sub

    ''' <summary>
    ''' The number of value slots, which is at least 1. The blueprint getter loops over exactly this
    ''' many values.
    ''' </summary>
    Friend ReadOnly Property LinkedDataValuesCount() As Integer
        Get
            Return mLinkedDataValue.Count()
        End Get
    End Property
    ''' <summary>
    ''' An index below 1 (including 0 or a negative) falls back to value 1. An index above the count
    ''' is passed straight to Collection.Item, which throws.
    ''' </summary>
    Friend Function LinkedDataValues(Optional ByVal LinkedDataValue_Index As Integer = 1) As LinkedDataValue
        If LinkedDataValue_Index < 1 Then Return mLinkedDataValue.Item(1)
        Return mLinkedDataValue.Item(LinkedDataValue_Index)

    End Function

    ''' <summary>
    ''' Marks every value for reload. Only the formula branch of the Value getter reads this flag,
    ''' so the next read re-resolves each formula even when neither its text nor the label number
    ''' has changed.
    ''' </summary>
    Friend Sub invalidateCachedLinkedDataValues()
        For Each thisLinkedValue As LinkedDataValue In mLinkedDataValue
            thisLinkedValue.forceReloadValue = True
        Next
    End Sub

    ''' <summary>
    ''' Index picks the value slot and follows the LinkedDataValues rules, so 0 reads value 1.
    ''' </summary>
    Public Property Value(Optional ByVal Index As Integer = 1) As String
        Get
            Dim thisString As String = ""
            Dim writeDataSetColumnNumber As Integer
            Dim rowVersion As DataRowVersion

            With LinkedDataValues(Index)
                Select Case .valueType
                    Case linkedValueTypes.standard
                        ' The standard value is returned as stored; the prefix and suffix are
                        ' added at the end of the getter.
                        thisString = .mStandardValue

                    Case linkedValueTypes.linked
                        ' The linked case checks three things in turn: an external data set
                        ' exists, the canvas has a table entry for this value's key, and that
                        ' entry has a table unless it is updating. Any failure permanently
                        ' switches the value to the standard type. It then returns the raw
                        ' standard value early, without the prefix and suffix added at the end.
                        If getCanvas.ExternalDataSet Is Nothing Then
                            .valueType = linkedValueTypes.standard
                            thisString = .mStandardValue
                            MsgBox("There was no DataSource linked for " & TypeName(Me) & componentID & " to reference." & vbCr & "Resetting the value to the 'Standard Value'", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                            Return thisString
                        End If

                        If getCanvas(.mtableKey) Is Nothing Then
                            .valueType = linkedValueTypes.standard
                            thisString = .mStandardValue
                            MsgBox("There was no DataSource linked for " & TypeName(Me) & componentID & " to reference." & vbCr & "Resetting the value to the 'Standard Value'", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                            Return thisString
                        End If

                        ' A missing table is accepted while the entry is updating; that case falls
                        ' through to the "updating" text below.
                        If getCanvas(.mtableKey).linkedDataTable Is Nothing And Not getCanvas(.mtableKey).updating Then
                            .valueType = linkedValueTypes.standard
                            thisString = .mStandardValue
                            MsgBox("There was no DataSource linked for " & TypeName(Me) & componentID & " to reference." & vbCr & "Resetting the value to the 'Standard Value'", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                            Return thisString
                        End If

                        If Not getCanvas(.mtableKey).updating Then
                            Try
                                rowVersion = DataRowVersion.Default

                                'Make sure we can even view the label
                                writeDataSetColumnNumber = getCanvas.currentLabelNumber
                                ' Clamps the label number to the table's row count, so labels past
                                ' the last row reuse the last row. For example, label 5 against 3
                                ' rows reads row index 2. With no rows the index becomes -1, the
                                ' row lookup throws, and the catch below resets the value to
                                ' standard.
                                If getCanvas(.mtableKey).linkedDataTable.Rows.Count < writeDataSetColumnNumber Then writeDataSetColumnNumber = getCanvas(.mtableKey).linkedDataTable.Rows.Count


                                ' A database null gives the literal text "NULL", which still gets
                                ' the prefix and suffix.
                                If CBool(getCanvas(.mtableKey).linkedDataTable.Rows(writeDataSetColumnNumber - 1).IsNull(.mLinkedValueColumn)) Then
                                    thisString = "NULL"
                                ElseIf Not .mLinkedValueFullCell Then
                                    'This one assumes that typecasting the whole cell to a string will work best...
                                    If IsArray(getCanvas(.mtableKey).linkedDataTable.Rows(writeDataSetColumnNumber - 1)(.mLinkedValueColumn, rowVersion)) Then
                                        thisString = .mStandardValue
                                        MsgBox("Byte Arrays can not be linked to " & TypeName(Me) & "." & vbCr & "Resetting the value to the 'Standard Value'", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                                    Else
                                        ' Mid is 1-based. A cell "ABCDEFG" with start 3 and length
                                        ' 2 gives "CD". A length running past the end returns the
                                        ' rest of the cell, and a start below 1 throws into the
                                        ' catch below.
                                        thisString = Mid(getCanvas(.mtableKey).linkedDataTable.Rows(writeDataSetColumnNumber - 1)(.mLinkedValueColumn, rowVersion), .mLinkedValueStart, .mLinkedValueLength)
                                    End If
                                Else
                                    'This one assumes that you are loading from a dataView that already has the substrings setup
                                    If IsArray(getCanvas(.mtableKey).linkedDataTable.Rows(writeDataSetColumnNumber - 1)(.mLinkedValueColumn, rowVersion)) Then
                                        thisString = .mStandardValue
                                        MsgBox("Byte Arrays can not be linked to " & TypeName(Me) & "." & vbCr & "Resetting the value to the 'Standard Value'", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                                    Else
                                        ' In full-cell mode the start and length are ignored and
                                        ' the whole cell is converted to a string.
                                        thisString = getCanvas(.mtableKey).linkedDataTable.Rows(writeDataSetColumnNumber - 1)(.mLinkedValueColumn, rowVersion)
                                    End If
                                End If
                            Catch ex As Exception
                                ' Any failure in reading the cell (bad column, bad row index, bad
                                ' substring range) permanently switches this value to the standard
                                ' type.
                                .valueType = linkedValueTypes.standard
                                thisString = .mStandardValue
                                Dim tempWindow As New frmErrorDisplay("DDLinkedSubComponent:Value(Get) Error", "An error occured when trying to set the value of " & TypeName(Me) & componentID & ":" & vbCrLf & ex.Message & vbCrLf & "Resetting the value to the 'Standard Value'", ex.ToString, "", "", False, False)
                                tempWindow.ShowDialog()
                                tempWindow.Dispose()
                            End Try
                        Else
                            ' While the table entry is updating, the placeholder text "updating"
                            ' is returned, wrapped in the prefix and suffix.
                            thisString = "updating"
                        End If

                    Case linkedValueTypes.formula
                        Dim tempFormulaControl As FormulaControl = Nothing
                        Try
                            ' The formula is resolved again only when its text differs from the
                            ' last resolved text, the label number changed, or
                            ' invalidateCachedLinkedDataValues forced it. Otherwise the cached
                            ' result is reused.
                            If .lastFormulaValue <> .mFormulaValue Or .cachedFormulaValueForLabelNumber <> getCanvas.currentLabelNumber Or .forceReloadValue Then
                                .forceReloadValue = False
                                ' A new FormulaControl is built for each resolve and disposed
                                ' afterwards, on the normal path here or in the catch below.
                                tempFormulaControl = New FormulaControl(getCanvas) 'this can throw a ton of errors...
                                FormulaControl.displaySyntaxError = True
                                FormulaControl.displayGeneralError = True
                                ' The cache keys are recorded before resolving, so a later Value
                                ' Set that changes mFormulaValue makes them differ again and
                                ' forces a fresh resolve.
                                .lastFormulaValue = .mFormulaValue
                                .cachedFormulaValueForLabelNumber = getCanvas.currentLabelNumber
                                tempFormulaControl.formula = .mFormulaValue

                                ' Without a design-space parent, or when that parent is not
                                ' opening a label, the second argument depends on
                                ' AllowOneNonSilentError. While the parent is opening a label,
                                ' True is always passed.
                                If getCanvas.DesignSpaceParent Is Nothing Then
                                    .cachedFormulaResolvedValue = tempFormulaControl.resolveValue(getCanvas.currentLabelNumber, Not AllowOneNonSilentError, 0)
                                ElseIf getCanvas.DesignSpaceParent.LabelOpeningState Then
                                    .cachedFormulaResolvedValue = tempFormulaControl.resolveValue(getCanvas.currentLabelNumber, True, 0)
                                Else
                                    .cachedFormulaResolvedValue = tempFormulaControl.resolveValue(getCanvas.currentLabelNumber, Not AllowOneNonSilentError, 0)
                                End If

                                ' Reached only when resolveValue did not throw, so a first resolve
                                ' that fails leaves the flag set for the next attempt.
                                AllowOneNonSilentError = False
                                thisString = .cachedFormulaResolvedValue
                                tempFormulaControl.Dispose()
                            Else
                                thisString = .cachedFormulaResolvedValue
                            End If
                        Catch ex As Exception
                            If tempFormulaControl IsNot Nothing Then tempFormulaControl.Dispose()
                            ' A formula error, whether from building the control or from
                            ' resolving, switches this value to the standard type for good and
                            ' shows the error modally over this component.
                            .valueType = linkedValueTypes.standard
                            thisString = .mStandardValue
                            Dim tempWindow As New frmErrorDisplay("DDLinkedSubComponent:Value(Get) Error", "An error occured when trying to set the value of " & TypeName(Me) & componentID & ":" & vbCrLf & ex.Message & vbCrLf & "Resetting value to the Standard Value", ex.ToString, "", "", False, False)
                            tempWindow.ShowDialog(Me)
                            tempWindow.Dispose()
                        End Try

                    Case linkedValueTypes.incremented
                        Try
                            ' Computes start + step * (label - 1) in Decimal. With start "10" and
                            ' step "5", label 1 gives 10 and label 3 gives 10 + 5 * 2 = 20. Both
                            ' strings must parse as decimals, or the catch below takes over.
                            thisString = CStr(Convert.ToDecimal(.mFormulaValueStart.Value) + (Convert.ToDecimal(.mFormulaValueStep.Value) * (getCanvas.currentLabelNumber - 1)))

                        Catch ex As Exception
                            ' Either failure switches the value to the standard type. An overflow
                            ' gets its own dialog explaining the Decimal range; any other error,
                            ' such as text that is not a number, gets the general dialog.
                            .valueType = linkedValueTypes.standard
                            thisString = .mStandardValue
                            Application.DoEvents()
                            If TypeOf ex Is OverflowException Then
                                Dim tempWindow As New frmErrorDisplay("", "The number you have entered for " & TypeName(Me) & componentID & " is to large (or small) to process." & vbCrLf & "Please try breaking the number down into smaller portions to do this calculation." & vbCrLf & "For example; instead of using 12345678900... as a start increment value, enter 12345678 as the prefix (string) and 900... as the start increment value." & vbCrLf & "The value for this item has been reset to the Standard Value", "The valid incremented values after calculation are" & vbCrLf & "+/-79,228,162,514,264,337,593,543,950,335 with no decimal point;" & vbCrLf & "+/-7.9228162514264337593543950335 with 28 places to the right of the decimal;" & vbCrLf & "and the smallest non-zero number is +/-0.0000000000000000000000000001", "", "", False, False)
                                tempWindow.ShowDialog(Me)
                                tempWindow.Dispose()
                            Else
                                Dim tempWindow As New frmErrorDisplay("DDLinkedSubComponent:Value(Get) Error", "The number you have entered for " & TypeName(Me) & componentID & ":" & vbCrLf & ex.Message & vbCrLf & "Resetting value to Standard Value", "The valid incremented values after calculation are" & vbCrLf & "+/-79,228,162,514,264,337,593,543,950,335 with no decimal point;" & vbCrLf & "+/-7.9228162514264337593543950335 with 28 places to the right of the decimal;" & vbCrLf & "and the smallest non-zero number is +/-0.0000000000000000000000000001", "", "", False, False)
                                tempWindow.ShowDialog(Me)
                                tempWindow.Dispose()
                            End If
                        End Try
                    Case Else
                        ' An unknown type leaves thisString empty, so only the prefix and suffix
                        ' are returned.
                        MsgBox("Bad valueType in DDLinkedSubComponent")
                End Select

                ' Every path that reaches here, including "NULL", "updating" and fallbacks to the
                ' standard value, is wrapped in the prefix and suffix. The early returns in the
                ' linked branch skip this step.
                thisString = .mAppendPrefix & thisString & .mAppendSuffix
            End With
            Return thisString
        End Get
        Set(ByVal value As String) 'reset value to standard, as a limited setting
            On Error GoTo errorHandler
            With LinkedDataValues(Index)
                If .mValueType = linkedValueTypes.incremented Then
                    If .mFormulaValueStart.Value <> value Then
                        .mFormulaValueStart.Value = value
                        ' metaFileValid is cleared only when the stored text actually changes, so
                        ' writing the same value again leaves it alone.
                        metaFileValid = False
                    End If
                ElseIf .mValueType = linkedValueTypes.formula Then
                    If .mFormulaValue <> value Then
                        .mFormulaValue = value
                        metaFileValid = False
                    End If
                ElseIf .mValueType = linkedValueTypes.standard Then
                    If .mStandardValue <> value Then
                        .mStandardValue = value
                        metaFileValid = False
                    End If
                Else
                    MsgBox("Error: Can not set a value for linked data type")
                End If
                ' Runs on every set, including unchanged values and the linked-type case.
                validateSettings()
            End With
ExitHere:
            Exit Property
errorHandler:
            ' Errors such as an index past the count are reported through Debugger.errorOut, and
            ' the property exits without changing anything further.
            Debugger.errorOut("DDLinkedSubComponent:Value(Set)", False, True, 0, Nothing)
            GoTo ExitHere
        End Set
    End Property

    ''' <summary>
    ''' Created on first use and kept for the component's lifetime, so later calls show the same
    ''' form instance again.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDLinkedSubComponent 'This will display the settings for this subComponent
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler
        If propertyWindow_DDSubComponent Is Nothing Then 'first time only
            propertyWindow_DDSubComponent = New frmDDLinkedSubComponent(Me) 'set it up as a child of this subComponent
        End If

        ' Shown modally with the parent form as owner, so this call returns only after the window
        ' closes.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)

ExitHere:
        Exit Sub
errorHandler:
        Debugger.errorOut("DDLinkedSubComponent:showPropertyWindow", False, True, 0, Nothing)
        GoTo ExitHere
    End Sub


#Region "blueprint"
    ''' <summary>
    ''' The XML element name shared by the blueprint getter and setter. The setter compares it
    ''' without regard to case.
    ''' </summary>
    Private Const mNodeName As String = "LinkedSubComponent"
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
    'Note: The XML name and data type is set *for the file* and should stay (I hope...)
    'Note: The overload values and data types are set for the blueprint and can change with software versions
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo errorHandler
            ' The attributes and the new element must be created by the same XmlDocument that owns
            ' parentNode, or appending them would fail.
            Dim xmlDoc As XmlDocument = parentNode.OwnerDocument

            Dim baseNode As XmlNode  'This is the node from the base blueprint
            Dim returnSubComponentNode As XmlNode  'This is the subComponent/child node


            'Create this or a parentNode
            returnSubComponentNode = xmlDoc.CreateNode(XmlNodeType.Element, mNodeName, "")  '(nodeType, nodeName, namespace)

            Dim newAttribute As System.Xml.XmlAttribute
            Dim cache As String
            Dim i As Integer = 1
            cache = ""

            ' Value 1 is written without a suffix and value i from 2 upward gets "_i", so the
            ' second value's prefix becomes "AppendPrefix_2". The setter relies on this naming to
            ' rebuild the same number of values.
            For i = 1 To mLinkedDataValue.Count

                If i = 1 Then
                    cache = ""
                Else
                    cache = "_" & i.ToString
                End If

                'K, now add whatever you want into the attributes of this..
                newAttribute = xmlDoc.CreateAttribute("ValueType" & cache)  '(the name the value will be called)
                ' The enum and the numeric and Boolean fields are stored through implicit string
                ' conversion, so valueType is written as its number. The setter reads these back
                ' with CInt and CBool.
                newAttribute.Value = LinkedDataValues(i).valueType
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("AppendPrefix" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mAppendPrefix
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("AppendSuffix" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mAppendSuffix
                returnSubComponentNode.Attributes.Append(newAttribute)


                newAttribute = xmlDoc.CreateAttribute("StandardValue" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mStandardValue
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("FormulaValue" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mFormulaValue
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("FormulaValueStart" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mFormulaValueStart.Value
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("FormulaValueStep" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mFormulaValueStep.Value
                returnSubComponentNode.Attributes.Append(newAttribute)


                newAttribute = xmlDoc.CreateAttribute("LinkedValueColumn" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mLinkedValueColumn
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("LinkedValueStart" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mLinkedValueStart
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("LinkedValueLength" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mLinkedValueLength
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("LinkedValueFullCell" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).mLinkedValueFullCell
                returnSubComponentNode.Attributes.Append(newAttribute)

                newAttribute = xmlDoc.CreateAttribute("TableKey" & cache)  '(the name the value will be called)
                newAttribute.Value = LinkedDataValues(i).tableKey
                returnSubComponentNode.Attributes.Append(newAttribute)
            Next

            'Clean up
            xmlDoc = Nothing


            'Add the component itself to the XmlNode
            parentNode.AppendChild(returnSubComponentNode)


            'Change the DDSubComponent value
            baseNode = MyBase.bluePrint(returnSubComponentNode, True, "")

            'The "write once" value...
            Return returnSubComponentNode
' Reached only through the error path, so on failure the getter returns Nothing after reporting
' the error.
ExitHere:
            Exit Property
errorHandler:
            Debugger.errorOut("DDLinkedSubComponent:bluePrint", False, True, 0, Nothing)
            GoTo ExitHere
        End Get
    End Property

    ''' <summary>
    ''' Reads back what the getter writes: an attribute with the suffix "_n" belongs to value n,
    ''' and a value past the current count is added first. The SubComponent child goes to the base.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo errorHandler
            ' The element name must match mNodeName, ignoring case. Any other element is reported
            ' in a message and nothing is loaded from it.
            If UCase(Value.Name) = UCase(mNodeName) Then
                Dim i As Integer
                Dim n As Integer
                Dim attributeName As String
                For i = 0 To Value.Attributes.Count - 1
                    attributeName = UCase(Value.Attributes(i).Name)
                    n = 1
                    ' Splits on the last underscore. "STANDARDVALUE_3" gives n = 3 and the name
                    ' "STANDARDVALUE", while a name without an underscore gives n = 1. A part
                    ' after the underscore that is not a number throws, and the rest of the
                    ' attributes are skipped through the error handler.
                    If InStr(attributeName, "_") > 0 Then
                        n = CInt(Mid(attributeName, InStrRev(attributeName, "_") + 1))
                        attributeName = Strings.Left(attributeName, InStrRev(attributeName, "_") - 1)
                    End If
                    ' Missing slots are created first, so attributes can arrive in any order. An
                    ' attribute for value 3 read before any for value 2 still creates values 2 and
                    ' 3. An index of 0 or below is read into value 1.
                    Do While n > mLinkedDataValue.Count
                        mLinkedDataValue.Add(New LinkedDataValue(Me))
                    Loop
                    With LinkedDataValues(n)
                        Select Case attributeName
                            Case UCase("ValueType")
                                .valueType = CType(CInt(Value.Attributes(i).Value), linkedValueTypes)
                            Case UCase("AppendPrefix")
                                .mAppendPrefix = Value.Attributes(i).Value
                            Case UCase("AppendSuffix")
                                .mAppendSuffix = Value.Attributes(i).Value
                            Case UCase("StandardValue")
                                .mStandardValue = Value.Attributes(i).Value
                            Case UCase("FormulaValue")
                                .mFormulaValue = Value.Attributes(i).Value
                            Case UCase("FormulaValueStart")
                                .mFormulaValueStart.Value = Value.Attributes(i).Value
                            Case UCase("FormulaValueStep")
                                .mFormulaValueStep.Value = Value.Attributes(i).Value
                            Case UCase("LinkedValueColumn")
                                .mLinkedValueColumn = CInt(Value.Attributes(i).Value)
                            Case UCase("LinkedValueStart")
                                .mLinkedValueStart = CInt(Value.Attributes(i).Value)
                            Case UCase("LinkedValueLength")
                                .mLinkedValueLength = CInt(Value.Attributes(i).Value)
                            Case UCase("LinkedValueFullCell")
                                .mLinkedValueFullCell = CBool(Value.Attributes(i).Value)
                            Case UCase("TableKey")
                                .tableKey = Value.Attributes(i).Value
                            Case Else
                                ' An unrecognised attribute is reported but does not stop the
                                ' loop; the remaining attributes are still read.
                                MsgBox("Error: " & mNodeName & "-unknown attribute:" & Value.Attributes(i).Name)
                        End Select
                    End With
                Next
                ' Set after all attributes are read, whether or not anything changed.
                metaFileValid = False

                For i = 0 To Value.ChildNodes.Count - 1
                    ' Child elements are matched to the base node name with a case-sensitive
                    ' comparison, unlike the top-level name check above. Each matching child is
                    ' passed to the base setter, and any other child is reported.
                    If Value.ChildNodes(i).Name = MyBase.NodeName Then
                        MyBase.bluePrint = Value.ChildNodes(i)
                    Else
                        MsgBox(mNodeName & " was unable to parse " & Value.ChildNodes(i).OuterXml & " FOR " & Value.ChildNodes(i).Name & " NODE")
                    End If
                Next
            Else
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
            End If
ExitHere:
            Exit Property
errorHandler:
            ' Errors, such as a failed CInt or CBool on an attribute value, are reported here, and
            ' values already read stay in place.
            Debugger.errorOut("DDLinkedSubComponent:bluePrint", False, True, 0, Nothing)
            GoTo ExitHere
        End Set
    End Property

#End Region

End Class
