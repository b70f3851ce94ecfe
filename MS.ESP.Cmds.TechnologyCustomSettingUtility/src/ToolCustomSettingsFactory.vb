' Fills the tool-page settings map from a ToolPages node. The map is cleared first, then each
' CustomSetting child becomes a ToolCustomSetting parsed from that node and is stored under its
' own Index.
Imports System
Imports System.Xml
Imports Microsoft.VisualBasic
Imports MS.VB.Utils.XMLUtilities
Imports EspritTechnology
Imports EspritConstants


Public Class ToolCustomSettingsFactory
    Inherits CustomSettingsFactory

    Public Overrides Sub ReadXML(ByRef XmlNode As XmlNode, ByRef CustomSettings As SortedDictionary(Of Integer, CustomSetting))

        Dim XmlNodes As XmlNodeList = Nothing
        Dim CurrentXmlNode As XmlNode = Nothing
        Dim CurrentCustomSetting As CustomSetting

        Try
            CustomSettings.Clear()
            XMLReadUtilities.GetNodes(XmlNode, "CustomSetting", XmlNodes)
            For Each CurrentXmlNode In XmlNodes
                CurrentCustomSetting = New ToolCustomSetting()
                CurrentCustomSetting.ReadXML(CurrentXmlNode)
                ' Add throws on a repeated Index, and settings added before it remain.
                CustomSettings.Add(CurrentCustomSetting.Index, CurrentCustomSetting)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
