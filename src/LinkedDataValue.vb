''' <summary>
''' Holds the value settings of one DDLinkedSubComponent: its value type, standard text, formula
''' text with start and step, linked column settings, affixes and a cached formula result. The
''' owning subcomponent is kept from the constructor, and changing valueType clears that owner's
''' metaFileValid so its drawing is rebuilt.
''' </summary>
Public Class LinkedDataValue
    Private mDDLinkedSubComponent As DDLinkedSubComponent
    Public Sub New(ByRef ld As DDLinkedSubComponent)
        mDDLinkedSubComponent = ld
    End Sub
    Friend mtableKey As String = "1"
    Public Property tableKey() As String
        Get
            Return Me.mtableKey
        End Get
        Set(ByVal Value As String)
            Me.mtableKey = Value
        End Set
    End Property
    Friend mValueType As linkedValueTypes
    Public Property valueType() As linkedValueTypes
        Get
            Return Me.mValueType
        End Get
        Set(ByVal Value As linkedValueTypes)
            ' If this is about to change our value type
            ' Then, clear our cache
            cachedFormulaValueForLabelNumber = -1
            ' Linked is kept only when the owner's canvas has an ExternalDataSet; otherwise
            ' standard is stored. Example: the current type is standard and linked is requested
            ' with no data set, so standard is stored again and the owner's metafile is still
            ' invalidated.
            If Value = linkedValueTypes.linked Then
                If Me.mDDLinkedSubComponent.OwnerLabelComponent.DDCanvas1.ExternalDataSet Is Nothing Then
                    If (Value <> Me.mValueType) Then
                        Me.mValueType = linkedValueTypes.standard
                        Me.mDDLinkedSubComponent.metaFileValid = False
                    End If
                ElseIf (Value <> Me.mValueType) Then
                    Me.mValueType = Value
                    Me.mDDLinkedSubComponent.metaFileValid = False
                End If
            ElseIf (Value <> Me.mValueType) Then
                Me.mValueType = Value
                Me.mDDLinkedSubComponent.metaFileValid = False
            End If
        End Set
    End Property

    Friend mStandardValue As String = "Text"

    Friend mFormulaValue As String = "L#"
    Friend mFormulaValueStart As precisionNumber = New precisionNumber("1")
    Friend mFormulaValueStep As precisionNumber = New precisionNumber("1")

    Friend mLinkedValueColumn As Integer = 0
    Friend mLinkedValueStart As Integer = 1
    Friend mLinkedValueLength As Integer = 1
    Friend mLinkedValueFullCell As Boolean = True

    Friend cachedFormulaResolvedValue As String = ""
    ''' <summary>
    ''' valueType's setter sets this to -1 on every assignment, even one that leaves the type
    ''' unchanged.
    ''' </summary>
    Friend cachedFormulaValueForLabelNumber As Integer ' Don't initilize because we want reloading to start at -1 value
    Public forceReloadValue As Boolean = False


    Friend mAppendPrefix As String = ""
    Friend mAppendSuffix As String = ""

    Public lastFormulaValue As String
End Class
