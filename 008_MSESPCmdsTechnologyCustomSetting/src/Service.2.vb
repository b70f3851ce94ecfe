Option Strict On
Option Explicit On

Imports MS.ESP.Utils.ESPRITUtilities
Imports EspritTechnology
Imports MS.ESP.Templates
Imports EspritConstants

Public Class Service
    Inherits ITechnologyService

    Public Sub New(ByRef Connect As MS.ESP.Templates.IConnect)
        MyBase.New(Connect)
    End Sub

    Private Sub _TechnologyUtility_OnEdit(ByVal Technology As Object, ByVal TechEditType As EspritConstants.espTechEditType, ByRef [Override] As Boolean, ByRef ResultCode As Integer) Handles _TechnologyUtility.OnEdit
        ' Errors anywhere below, including ones rethrown by _SetCustomSettings, are skipped
        ' rather than raised, so the editor still opens with whatever captions were already
        ' set.
        On Error Resume Next

        If (MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities.IsZaldaNoMachineSetup(_Document) = False) Then Return

        Dim Technology1 As EspritTechnology.Technology = CType(Technology, Technology)
        _SetCustomSettings(Technology1.TechnologyType)

        For Each CustomSetting As CustomSetting In _CustomSettings.Values
            Dim Caption As String = CustomSetting.GetCaption(Technology1.TechnologyType)
            ' An empty caption leaves the field's existing caption in place.
            If (Caption = "") Then Continue For

            ' The field name is built from the index. For example, Index 3 gives
            ' "CustomSetting3".
            Technology1("CustomSetting" & CustomSetting.Index.ToString()).Caption = Caption
        Next

        ' _CustomSettings is shared across edits. Emptying it here keeps one technology type's
        ' captions from carrying over into the next edit.
        ClearCustomSettings()
    End Sub

    Private _CustomSettings As New SortedDictionary(Of Integer, CustomSetting)
    Private Sub _SetCustomSettings(ByVal TechnologyType As espTechnologyType)
        Dim DestinationFilePath As String = ""

        'Read XML 
        Dim XmlDoc As New System.Xml.XmlDocument
        Dim XMLCustomSettingsNode As System.Xml.XmlNode = Nothing

        Try
            _GetXMLPath(DestinationFilePath)
            ' If there is no file for this post, nothing is read and no captions change.
            If (System.IO.File.Exists(DestinationFilePath) = False) Then Return

            XmlDoc.Load(DestinationFilePath)

            Dim CustomSettingsFactory As CustomSettingsFactory
            If (_TechnologyUtility.IsTool(TechnologyType) = True) Then
                CustomSettingsFactory = New ToolCustomSettingsFactory
                MS.VB.Utils.XMLUtilities.XMLReadUtilities.GetSingleNode(XmlDoc, "/CustomSettings/ToolPages", XMLCustomSettingsNode, False)
            Else
                CustomSettingsFactory = New OperationCustomSettingsFactory
                MS.VB.Utils.XMLUtilities.XMLReadUtilities.GetSingleNode(XmlDoc, "/CustomSettings/OperationPages", XMLCustomSettingsNode, False)
            End If

            CustomSettingsFactory.ReadXML(XMLCustomSettingsNode, _CustomSettings)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub ClearCustomSettings()
        On Error Resume Next
        For Each CustomSetting As CustomSetting In _CustomSettings.Values
            CustomSetting.Clear()
        Next
        _CustomSettings.Clear()
    End Sub

    Private Sub _GetXMLPath(ByRef FilePath As String)
        Try
            FilePath = MS.ESP.Utils.PathUtilities.PathUtilities.GetDataFolder("Technology")
            FilePath = System.IO.Path.Combine(FilePath, "Custom Settings")

            Dim PostTypeName As String = MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities.GetPostTypeName(_Document)
            ' The file is <Technology data folder>\Custom Settings\<post type name>.xml.
            FilePath = System.IO.Path.Combine(FilePath, PostTypeName & ".xml")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
