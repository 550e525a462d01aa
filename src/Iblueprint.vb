Imports System.Xml

''' <summary>Saves an object to XML (the ReadOnly bluePrint) and loads it back (the WriteOnly one).</summary>
Public Interface Iblueprint
    ReadOnly Property NodeName() As String
    WriteOnly Property bluePrint() As XmlNode
    ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
End Interface
