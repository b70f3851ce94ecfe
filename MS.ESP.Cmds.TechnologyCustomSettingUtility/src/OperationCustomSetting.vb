' Reads one custom-setting node into operation caption items, keyed by technology ID in the
' inherited _TechnologyCustomSettings map. The base ReadXML runs first, and every item is then
' stamped with the setting's _Index. An optional Default node becomes item 0. Each Technology node
' then becomes one OperationCustomSettingItem per ID in its comma-separated ID attribute.
Imports System
Imports System.Xml
Imports Microsoft.VisualBasic
Imports MS.VB.Utils.XMLUtilities
Imports EspritTechnology
Imports EspritConstants


Public Class OperationCustomSetting
    Inherits CustomSetting

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Sub ReadXML(ByRef XmlNode As XmlNode)

        Dim CurrentCustomSettingItem As CustomSettingItem
        Dim XmlNodes As XmlNodeList = Nothing
        Dim CurrentXmlNode As XmlNode = Nothing
        Dim Name As String
        Dim ID As String
        Dim ArrayValues As String()

        Try
            MyBase.ReadXML(XmlNode)
        Catch ex As Exception
            Throw ex
        End Try

        ' A failure anywhere in the Default read is swallowed, so a setting without a usable
        ' Default node simply has no key 0 and parsing goes on.
        Try
            '1.) Get Default Custom Setting Item stored in "Default" Node
            XMLReadUtilities.GetSingleNode(XmlNode, "Default", CurrentXmlNode)
            CurrentCustomSettingItem = New OperationCustomSettingItem
            CurrentCustomSettingItem.Index = _Index
            CurrentCustomSettingItem.ID = 0
            CurrentCustomSettingItem.ReadXML(CurrentXmlNode)
            _TechnologyCustomSettings.Add(0, CurrentCustomSettingItem)
        Catch ex As Exception
        End Try

        Try
            'Get All Technologies that have settings
            XMLReadUtilities.GetNodes(XmlNode, "Technology", XmlNodes)
            For Each CurrentXmlNode In XmlNodes
                'Get All ID's for technologies
                Name = ""
                XMLReadUtilities.GetAttribute(CurrentXmlNode, "ID", Name)
                ' Each listed ID gets its own item read from the same node, so ID="3,7" yields two
                ' items with equal content under keys 3 and 7. Integer.Parse accepts spaces around
                ' each number, but an empty entry makes it throw.
                ArrayValues = Name.Split(",")
                For Each ID In ArrayValues
                    CurrentCustomSettingItem = New OperationCustomSettingItem
                    CurrentCustomSettingItem.Index = _Index
                    CurrentCustomSettingItem.ID = Integer.Parse(ID, Globalization.CultureInfo.InvariantCulture)
                    CurrentCustomSettingItem.ReadXML(CurrentXmlNode)
                    ' A repeated ID aborts the whole read with an exception, whether it repeats
                    ' within one list, across Technology nodes, or is 0 after Default was read.
                    If Not _TechnologyCustomSettings.ContainsKey(CurrentCustomSettingItem.ID) Then
                        _TechnologyCustomSettings.Add(CurrentCustomSettingItem.ID, CurrentCustomSettingItem)
                    Else
                        Throw New Exception("Technology ID " & CurrentCustomSettingItem.ID & " is duplexed in Custom Setting " & _Index)
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
