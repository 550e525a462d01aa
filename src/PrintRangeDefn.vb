' Holds the print-range settings for a label canvas: which labels to print, the print ordering,
' copies, duplicates and collation. Callers set the range through setPrintRange, which checks the
' bounds against the rows of any linked data tables before storing them. The two blueprint members
' convert the same seven settings to and from attributes of a single XML element named by
' NodeName. Loading through the blueprint setter assigns fields directly, so it skips the range
' checks in setPrintRange.
Option Strict Off
Option Explicit On
Imports System.Xml
Public Class PrintRangeDefn
    Implements Iblueprint
    ''' <summary>
    ''' Defaults are all labels, label 1 to 1, horizontal ordering, one copy, no duplicates and no
    ''' collation.
    ''' </summary>
    Private mPrintRangeType As printRangeTypes = printRangeTypes.all
    Private mFirstLabelToPrint As Integer = 1
    Private mLastLabelToPrint As Integer = 1
    Private mPrintOrdering As printOrderingTypes = printOrderingTypes.horizontal

    Private mCollate As Boolean = False
    Private mCopies As Short = 1
    ''' <summary>
    ''' Kept apart from mCopies and stored only; nothing in this class reads it.
    ''' </summary>
    Private mDuplicateLabels As Integer = 0

    ''' <summary>
    ''' Kept as passed in and read through getCanvas by setPrintRange.
    ''' </summary>
    Private mCanvas As DDCanvas

    Private Const mNodeName = "PrintRangeDefn"

    Public Property printRangeType() As printRangeTypes
        Get
            printRangeType = mPrintRangeType
        End Get
        Set(ByVal Value As printRangeTypes)
            mPrintRangeType = Value
        End Set
    End Property

    Public ReadOnly Property lastLabelToPrint() As Integer
        Get
            lastLabelToPrint = mLastLabelToPrint
        End Get
    End Property

    Public ReadOnly Property firstLabelToPrint() As Integer
        Get
            firstLabelToPrint = mFirstLabelToPrint
        End Get
    End Property

    Public ReadOnly Property getCanvas() As DDCanvas
        Get
            getCanvas = mCanvas
        End Get
    End Property

    Public Sub New(ByRef LabelCanvas As DDCanvas)
        mCanvas = LabelCanvas
    End Sub

    ''' <summary>
    ''' Returns True only after storing both bounds. Any rejected input or runtime error leaves the
    ''' stored range unchanged and returns the default False.
    ''' </summary>
    Public Function setPrintRange(ByVal firstLabel As Integer, ByVal lastLabel As Integer) As Boolean
        On Error GoTo eHand1
        ' Rejects inverted ranges first, so (5, 3) fails here whatever data is linked. A first
        ' label of 0 or below fails next.
        If firstLabel > lastLabel Then
            MsgBox("Error: first label number must proceed last label number", MsgBoxStyle.Information)
            Exit Function
        ElseIf firstLabel < 1 Then
            MsgBox("Error: first label number can not be less than 1", MsgBoxStyle.Information)
            Exit Function
        End If

        If (False And lastLabel > (9 + firstLabel)) Then
            MsgBox("Error: This Demo version of the application will only allow a max of 10 labels to be printed at one time", MsgBoxStyle.Information)
            Exit Function
        End If

        ' The row limit applies only when an external data set exists and canvas entry 1 has a
        ' linked table. With no linked data, any range with first ≥ 1 and first ≤ last is
        ' accepted.
        If (Not getCanvas.ExternalDataSet Is Nothing AndAlso getCanvas(1) IsNot Nothing AndAlso Not getCanvas(1).linkedDataTable Is Nothing) Then
            ' Starts at 1, so a limit of at least one label holds even if every linked table is
            ' empty.
            Dim currentMaxSize As Integer = 1

            Dim objectIndex As Integer
            ' Walks the canvas entries from 1 up to the count of linked data and keeps the largest
            ' row count. Entries without a table are skipped.
            For objectIndex = 1 To getCanvas.ExternalDataSet.AllLinkedData.Count
                If (getCanvas(objectIndex).linkedDataTable IsNot Nothing) AndAlso getCanvas(objectIndex).linkedDataTable.Rows.Count > currentMaxSize Then
                    currentMaxSize = getCanvas(objectIndex).linkedDataTable.Rows.Count
                End If
            Next

            ' Example: linked tables with 5 and 10 rows give a maximum of 10, so (3, 12) is
            ' rejected and (3, 10) is accepted.
            If (lastLabel > currentMaxSize) Then
                MsgBox("Error: last label number can not be larger than rows in linked data source (" & currentMaxSize & ")", MsgBoxStyle.Information)
                Exit Function
            End If
        End If

        mFirstLabelToPrint = firstLabel
        mLastLabelToPrint = lastLabel
        setPrintRange = True
        Exit Function
' On an unexpected error, errorOut is called and the function ends with its default False result.
eHand1:
        errorOut("PrintOptions:setPrintRange", False, True, 0, Nothing)
    End Function

    Public Property printOrdering() As printOrderingTypes
        Get
            printOrdering = mPrintOrdering
        End Get
        Set(ByVal Value As printOrderingTypes)
            mPrintOrdering = Value
        End Set
    End Property

    Public Property copies() As Short
        Get
            copies = mCopies
        End Get
        Set(ByVal newValue As Short)
            mCopies = newValue
        End Set
    End Property

    Public Property duplicates() As Integer
        Get
            duplicates = mDuplicateLabels
        End Get
        Set(ByVal Value As Integer)
            mDuplicateLabels = Value
        End Set
    End Property

    Public Property collate() As Boolean
        Get
            collate = mCollate
        End Get
        Set(ByVal Value As Boolean)
            mCollate = Value
        End Set
    End Property

    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            NodeName = mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Name and attribute matching ignores case. Fields without a matching attribute keep their
    ''' current values.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo eHand1:
            With Value
                If UCase(.Name) = UCase(NodeName) Then
                    Dim attCount As Integer
                    For attCount = 0 To .Attributes.Count - 1
                        Select Case UCase(.Attributes.Item(attCount).Name)
                            Case UCase("PrintRangeType")
                                ' Option Strict Off lets the attribute text convert implicitly.
                                ' Text that can't convert raises an error and jumps to eHand1, and
                                ' attributes already read stay applied.
                                mPrintRangeType = CType(Value.Attributes(attCount).Value, printRangeTypes)
                            Case UCase("FirstLabelToPrint")
                                mFirstLabelToPrint = Value.Attributes(attCount).Value
                            Case UCase("LastLabelToPrint")
                                mLastLabelToPrint = Value.Attributes(attCount).Value
                            Case UCase("PrintOrdering")
                                mPrintOrdering = CType(Value.Attributes(attCount).Value, printOrderingTypes)
                            Case UCase("DuplicateLabels")
                                mDuplicateLabels = Value.Attributes(attCount).Value
                            Case UCase("Copies")
                                mCopies = Value.Attributes(attCount).Value
                            Case UCase("Collate")
                                mCollate = Value.Attributes(attCount).Value
                            Case Else
                                ' An unknown attribute only raises a message, and the loop goes on
                                ' with the rest.
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes.Item(attCount).Name)
                        End Select
                    Next
                Else
                    ' A node with another name changes nothing, but the caller still gets this
                    ' message.
                    MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If
            End With
            Exit Property
eHand1:
            errorOut("PrintOptions:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Builds one element and appends it to parentNode as the last step. Neither optional parameter
    ''' is used here. On an error, nothing is appended and Nothing is returned.
    ''' </summary>
    Public ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.blueprint
        Get
            '-parentNode is the handle to the node that we are appending to
            '-any time you call bluePrint the appending node is created and appended as the last step
            On Error GoTo eHand1:
            Dim Application As XmlDocument = parentNode.OwnerDocument
            ' The element is created through parentNode's owner document so it can be appended to
            ' that tree.
            Dim newNode As XmlNode = Application.CreateNode(XmlNodeType.Element, mNodeName, "")

            Dim att As XmlAttribute = Application.CreateAttribute("PrintRangeType")
            ' The enum is written as its numeric text, which the setter's CType turns back into
            ' the enum. The attribute names match the setter's cases, so the output loads back
            ' into the same fields.
            att.Value = CStr(mPrintRangeType)
            newNode.Attributes.Append(att)

            att = Application.CreateAttribute("FirstLabelToPrint")
            att.Value = CStr(mFirstLabelToPrint)
            newNode.Attributes.Append(att)

            att = Application.CreateAttribute("LastLabelToPrint")
            att.Value = CStr(mLastLabelToPrint)
            newNode.Attributes.Append(att)

            att = Application.CreateAttribute("PrintOrdering")
            att.Value = CStr(mPrintOrdering)
            newNode.Attributes.Append(att)

            att = Application.CreateAttribute("DuplicateLabels")
            att.Value = CStr(mDuplicateLabels)
            newNode.Attributes.Append(att)

            att = Application.CreateAttribute("Copies")
            att.Value = CStr(mCopies)
            newNode.Attributes.Append(att)

            att = Application.CreateAttribute("Collate")
            ' Written as True or False text, which the setter's implicit conversion reads back as
            ' a Boolean.
            att.Value = CStr(mCollate)
            newNode.Attributes.Append(att)

            Application = Nothing
            ' Appending only after every attribute is built means a failure partway leaves the
            ' parent untouched.
            parentNode.AppendChild(newNode)
            bluePrint = newNode
            Exit Property
eHand1:
            errorOut("PrintRangeDefn:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
End Class
