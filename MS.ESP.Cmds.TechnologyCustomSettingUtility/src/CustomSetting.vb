Imports System
Imports System.Xml
Imports Microsoft.VisualBasic
Imports MS.VB.Utils.XMLUtilities
Imports EspritTechnology
Imports EspritConstants


''' <summary>
''' One "Custom Setting n" field of the technology pages: its Index n and the caption items read for
''' it, keyed by technology type (ID 0 is the Default item).
''' </summary>
Public MustInherit Class CustomSetting

    Protected _Index As Integer
    Protected _TechnologyCustomSettings As New Dictionary(Of Integer, CustomSettingItem)

    Public Sub New()
    End Sub

    Public ReadOnly Property Index() As Integer
        Get
            Return _Index
        End Get
    End Property

    ''' <summary>
    ''' Reads the Index attribute; derived classes read the items.
    ''' </summary>
    Public Overridable Sub ReadXML(ByRef XmlNode As XmlNode)

        Try
            XMLReadUtilities.GetAttribute(XmlNode, "Index", _Index)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The caption for this technology type: its own item, else the Default item, else "".
    ''' </summary>
    Public Function GetCaption(ByVal TechnologyType As espTechnologyType) As String

        Dim CurrentCustomSettingItem As CustomSettingItem = Nothing

        If Not _TechnologyCustomSettings.TryGetValue(CInt(TechnologyType), CurrentCustomSettingItem) Then
            If Not _TechnologyCustomSettings.TryGetValue(0, CurrentCustomSettingItem) Then Return ""
        End If
        Return CurrentCustomSettingItem.GetCaption(CurrentCustomSettingItem.ResourceID)

    End Function

    Public Sub Clear()
        _TechnologyCustomSettings.Clear()
    End Sub

End Class
