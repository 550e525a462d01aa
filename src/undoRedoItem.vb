' One undo/redo entry: component id, XML change definition, action type and nested items.
Imports System.Xml

Public Class undoRedoItem
    Public componentID As Integer, changeDefinition As XmlNode, actionType As actionTypes
    Public undoRedoItems As Collection
End Class
