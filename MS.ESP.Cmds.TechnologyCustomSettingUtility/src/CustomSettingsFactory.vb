Imports System
Imports System.Xml
Imports Microsoft.VisualBasic
Imports EspritTechnology
Imports EspritConstants


''' <summary>
''' Reads the custom settings of one section of the post's file (ToolPages or OperationPages),
''' keyed by their Index.
''' </summary>
Public MustInherit Class CustomSettingsFactory

    Public MustOverride Sub ReadXML(ByRef XmlNode As XmlNode, ByRef CustomSettings As SortedDictionary(Of Integer, CustomSetting))

End Class
