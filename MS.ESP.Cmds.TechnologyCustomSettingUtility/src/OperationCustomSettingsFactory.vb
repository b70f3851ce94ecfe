' Builds the operation-page settings map from an OperationPages node. The map is cleared first,
' then each CustomSetting child is parsed as an OperationCustomSetting and stored under its own
' Index, so later iteration runs in ascending Index order.
Imports System
Imports System.Xml
Imports Microsoft.VisualBasic
Imports MS.VB.Utils.XMLUtilities
Imports EspritTechnology
Imports EspritConstants


Public Class OperationCustomSettingsFactory
    Inherits CustomSettingsFactory


    Public Overrides Sub ReadXML(ByRef XmlNode As XmlNode, ByRef CustomSettings As SortedDictionary(Of Integer, CustomSetting))

        Dim XmlNodes As XmlNodeList = Nothing
        Dim CurrentXmlNode As XmlNode = Nothing
        Dim CurrentCustomSetting As CustomSetting

        Try
            CustomSettings.Clear()
            XMLReadUtilities.GetNodes(XmlNode, "CustomSetting", XmlNodes)
            For Each CurrentXmlNode In XmlNodes
                CurrentCustomSetting = New OperationCustomSetting
                CurrentCustomSetting.ReadXML(CurrentXmlNode)
                ' A repeated Index makes Add throw, and settings added before it remain in the
                ' map.
                CustomSettings.Add(CurrentCustomSetting.Index, CurrentCustomSetting)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
