Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' Keep track of the LinkedData and provide helpful functions
''' for sets of data
''' </summary>
''' <remarks>
''' This class was created to that we could have all links to external
''' data together
''' </remarks>
Public Class LinkedDataSet
    '''<exclude />
    Public Event dataChanged(ByVal tableKey As String)
    ''' <summary>
    ''' All LinkedData in this instance or parent file
    ''' </summary>
    ''' <remarks></remarks>
    Private mAllLinkedData As New Collection

    Private Const mNodeName As String = "LinkedData"

    ''' <summary>
    ''' Make a new instance of a LinkedDataSet
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' A new set always starts with one entry under the key "1", so index 1 is valid from
        ' the start; the add methods below drop that entry later if it never got a table.
        MyBase.New()
        'add the internal table by default
        mAllLinkedData.Add(New LinkedData(Me), "1")
    End Sub

    ''' <summary>
    ''' Get the index for a specific Index
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks>This code uses reflection to get the unreachable key</remarks>
    Public Function GetKey(ByVal Index As Integer) As String
        ' Collection does not expose its keys, so this reads the runtime's non-public members
        ' by name; if any of them is missing, the lookup returns Nothing and the next call
        ' throws.
        Const bf As System.Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim collectionItems As Object = mAllLinkedData.GetType.GetMethod("InternalItemsList", bf).Invoke(mAllLinkedData, Nothing)
        Dim indexGetter As Reflection.PropertyInfo = collectionItems.GetType.GetProperty("Item", bf)
        ' Collection indexes from 1 but the inner list from 0, so GetKey(1) reads slot 0.
        Dim itemLink As Object = indexGetter.GetValue(collectionItems, New Object() {Index - 1})
        Dim pstrKey As String = itemLink.GetType.GetField("m_Key", bf).GetValue(itemLink)
        Return pstrKey
    End Function

    ''' <summary>
    ''' Make this set of linked data push out the changed data
    ''' </summary>
    ''' <param name="tableKey">The table whose data has just changed, or String.Empty if all data may have changed.</param>
    ''' <remarks></remarks>
    Public Sub broadcastChanges(ByVal tableKey As String)
        RaiseEvent dataChanged(tableKey)
    End Sub

    ''' <summary>
    ''' Get the node name of this class instance as
    ''' it would typically be called in a XML document
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Add a new instance of a LinkedData class based
    ''' upon the XmlNode that is already part of a known
    ''' Xml file
    ''' </summary>
    ''' <param name="blueprint">the xml node containing all xml data for a single instance of linked data</param>
    ''' <remarks></remarks>
    Public Sub addFromBluePrint(ByVal blueprint As System.Xml.XmlNode)
        'get rid of the current table if the internal table was never created
        If mAllLinkedData.Count = 1 AndAlso Me(1).linkedDataTable Is Nothing Then AllLinkedData.Remove(1)

        'create as desired from the blueprint
        Dim tempLinkedData As New LinkedData(Me)
        tempLinkedData.blueprint = blueprint
        ' The key is read only after the blueprint is assigned; a key already in the set makes
        ' Add throw and the entry is not added.
        mAllLinkedData.Add(tempLinkedData, tempLinkedData.LinkedDataID)
    End Sub

    ''' <summary>
    ''' Add an instance of LinkedData whose linkedData is made
    ''' inside the application
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub addNewInternalDataTable()
        Dim tempLinkedData As New LinkedData(Me)
        tempLinkedData.makeInternalDataTable()
        ' This path keeps the default entry and raises no change event.
        mAllLinkedData.Add(tempLinkedData, tempLinkedData.LinkedDataID)
    End Sub

    ''' <summary>
    ''' Links another data table to this set of data
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub linkMoreExternalData()
        Dim _newlinkedData As New LinkedData(Me)
        _newlinkedData.linkExternalData(True)

        ' When no table comes back, the set is left unchanged and nothing is broadcast.
        If _newlinkedData.linkedDataTable IsNot Nothing Then
            'get rid of the current table only if it didn't have a table tied to it
            If mAllLinkedData.Count = 1 AndAlso CType(mAllLinkedData(1), LinkedData).linkedDataTable Is Nothing Then
                ' Only the default entry is dropped, and only when it is the sole entry and
                ' has no table, so this never empties the set.
                mAllLinkedData.Remove(1)
            End If

            mAllLinkedData.Add(_newlinkedData, _newlinkedData.LinkedDataID)
            ' Called after the Add so the new entry is already in the set when its changes go
            ' out.
            _newlinkedData.broadcastChanges()
        End If
    End Sub

    ''' <summary>
    ''' All data contained in this
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AllLinkedData() As Collection
        Get
            ' This is the live collection; removing through it skips unLinkExternalData and
            ' the bounds dialog.
            Return mAllLinkedData
        End Get
    End Property

    ''' <summary>
    ''' Remove a LinkedData object from this instance
    ''' based on its index value
    ''' </summary>
    ''' <param name="i">the index to remove</param>
    ''' <param name="silent">if True, will work silently without user input.</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal i As Integer, Optional ByVal silent As Boolean = False)
        ' Only the upper bound is checked; an index below 1 goes straight to the Collection,
        ' which throws.
        If i > mAllLinkedData.Count Then
            Dim myDescription As String = "LinkedDataSet:Remove(Integer)"
            Dim myExplanation As String = "Index is out of bounds"
            Dim myDetails As String = i & " > " & mAllLinkedData.Count
            ' An index past the end shows a modal error and removes nothing; no exception
            ' reaches the caller.
            Dim frmError As New frmErrorDisplay(myDescription, myExplanation, myDetails, , , True)
            frmError.ShowDialog()
            frmError.Dispose()
        ElseIf (i = mAllLinkedData.Count) Then
            ' Fetched before removal so the entry can still be unlinked once it has left the
            ' set.
            Dim _ld As LinkedData = mAllLinkedData(i)
            mAllLinkedData.Remove(i)
            _ld.unLinkExternalData(silent)
            _ld = Nothing
        Else
            Dim _ld As LinkedData = mAllLinkedData(i)
            mAllLinkedData.Remove(i)
            _ld.unLinkExternalData(silent)
            _ld = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Remove a LinkedData object from this instance
    ''' based on its key value
    ''' </summary>
    ''' <param name="i">the key to remove</param>
    ''' <param name="silent">if True, will work silently without user input.</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal i As String, Optional ByVal silent As Boolean = False)
        ' A missing key, or a failure while unlinking, is passed on to the caller; in the second
        ' case the entry is already out of the set.
        Try
            Dim _ld As LinkedData = mAllLinkedData(i)
            mAllLinkedData.Remove(i)
            _ld.unLinkExternalData(silent)
            _ld = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reference to a specific LinkedData object
    ''' </summary>
    ''' <param name="i">the index of the LinkedData object</param>
    ''' <value></value>
    ''' <returns></returns>
    Public Default ReadOnly Property LinkedData(ByVal i As Integer) As LinkedData
        Get
            If i > mAllLinkedData.Count Then
                Dim myDescription As String = "LinkedDataSet:Table(Integer)"
                Dim myExplanation As String = "Index is out of bounds"
                ' The stack trace goes into the details so the dialog shows which caller asked
                ' for the bad index.
                Dim myDetails As String = i & " > " & mAllLinkedData.Count & vbLf & Environment.StackTrace.ToString
                Dim frmError As New frmErrorDisplay(myDescription, myExplanation, myDetails, , , True)
                frmError.ShowDialog()
                frmError.Dispose()
                ' A too-large index returns the last entry instead of the one asked for; on an
                ' empty set Count is 0 and this lookup throws.
                Return CType(mAllLinkedData(mAllLinkedData.Count), LinkedData)
            Else
                Return CType(mAllLinkedData(i), LinkedData)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reference to a specific LinkedData object
    ''' </summary>
    ''' <param name="i">the name of the LinkedData object</param>
    ''' <value></value>
    ''' <returns></returns>
    Public Default ReadOnly Property LinkedData(ByVal i As String) As LinkedData
        Get
            Try
                ' A missing key returns Nothing rather than throwing, so callers must check
                ' for Nothing.
                Return CType(mAllLinkedData(i), LinkedData)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Refresh all data in its linked items for a fresh
    ''' start and update all of that data
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub refreshAllLinkedData()
        Dim i As Integer

        For i = 1 To mAllLinkedData.Count
            Dim tempLinkedData As LinkedData = Me(i)
            ' Embedded and None entries are skipped; every other type is refreshed.
            If Not tempLinkedData Is Nothing AndAlso (Not tempLinkedData.ExternalDataType = MidaDex.LinkedData.ExternalDataTypes.Embedded And Not tempLinkedData.ExternalDataType = MidaDex.LinkedData.ExternalDataTypes.None) Then
                tempLinkedData.refresh(False)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Return true if any of the datasets are external to the application
    ''' or embedded/none
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AnyNonExternalDataSets() As Boolean
        Dim i As Integer

        For i = 1 To mAllLinkedData.Count
            Dim tempLinkedData As LinkedData = Me(i)
            ' Returns True on the first entry that is neither Embedded nor None, the same test
            ' refreshAllLinkedData uses.
            If Not tempLinkedData Is Nothing AndAlso (Not tempLinkedData.ExternalDataType = MidaDex.LinkedData.ExternalDataTypes.Embedded And Not tempLinkedData.ExternalDataType = MidaDex.LinkedData.ExternalDataTypes.None) Then
                Return True
            End If
        Next i

        ' An empty set returns False.
        Return False
    End Function
End Class
