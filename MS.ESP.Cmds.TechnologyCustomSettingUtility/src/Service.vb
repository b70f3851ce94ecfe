' Sets custom-setting captions on technology pages when a technology is edited. On each edit it
' locates the XML file for the document's post type and has the tool or operation factory fill
' _CustomSettings. It writes each non-empty caption onto the matching CustomSetting parameter,
' then empties the map, so every edit rereads the file. The document-open handlers chain to the
' base handlers before calling AddHandlers.
Imports System
Imports System.IO
Imports System.Xml
Imports EspritTechnology
Imports EspritConstants
Imports MS.ESP.Utils.ESPRITUtilities
Imports MS.VB.Utils.XMLUtilities
Imports MS.ESP.Templates
Imports MS.ESP.Utils.PathUtilities

Public Class Service
    Inherits Templates.ITechnologyService

    Private _CustomSettings As SortedDictionary(Of Integer, CustomSetting)

    Public Sub New(ByRef Connect As IConnect)

        MyBase.New(Connect)
        _CustomSettings = New SortedDictionary(Of Integer, CustomSetting)

    End Sub


    ''' <summary>
    ''' Shadows the base handler, so the base version is invoked explicitly before AddHandlers; the
    ''' new-document and template handlers follow the same pattern.
    ''' </summary>
    Protected Shadows Sub _Application_AfterDocumentOpen(ByVal FileName As String) Handles _Application.AfterDocumentOpen

        MyBase._Application_AfterDocumentOpen(FileName)
        AddHandlers()

    End Sub


    Protected Shadows Sub _Application_AfterNewDocumentOpen() Handles _Application.AfterNewDocumentOpen

        MyBase._Application_AfterNewDocumentOpen()
        AddHandlers()

    End Sub


    Protected Shadows Sub _Application_AfterTemplateOpen(ByVal FileName As String) Handles _Application.AfterTemplateOpen

        MyBase._Application_AfterTemplateOpen(FileName)
        AddHandlers()

    End Sub


    Private Sub _TechnologyUtility_OnEdit(ByVal Technology As Object, ByVal TechEditType As EspritConstants.espTechEditType, ByRef Override As Boolean, ByRef ResultCode As Integer) Handles _TechnologyUtility.OnEdit

        ' Any error, including one thrown from _SetCustomSettings, skips to the next statement, so
        ' ClearCustomSettings still runs at the end.
        On Error Resume Next

        ' Edits are left untouched unless IsZaldaNoMachineSetup returns True for the current
        ' document.
        If Not MachineSetupUtilities.IsZaldaNoMachineSetup(_Document) Then Exit Sub

        Dim _Result As String
        Dim _CustomSetting As CustomSetting
        Dim _Technology As EspritTechnology.Technology

        _Technology = Technology
        _SetCustomSettings(_Technology.TechnologyType)

        For Each _CustomSetting In Me._CustomSettings.Values

            ' The technology type is the lookup key, and an empty caption leaves that parameter
            ' unchanged.
            _Result = _CustomSetting.GetCaption(_Technology.TechnologyType)

            If _Result = "" Then
                Continue For
            End If

            ' Index 2, for example, targets the parameter named CustomSetting2.
            _Technology("CustomSetting" & _CustomSetting.Index.ToString()).Caption = _Result

        Next

        ClearCustomSettings()

    End Sub


    Private Sub _SetCustomSettings(ByVal TechnologyType As EspritConstants.espTechnologyType)

        Dim FilePath As String = ""
        Dim xmlDoc As New XmlDocument()
        Dim xmlNode As XmlNode = Nothing
        Dim factory As CustomSettingsFactory

        Try
            _GetXMLPath(FilePath)
            ' Without a file the map is left as it is, empty after the previous edit's clear, so
            ' no caption changes.
            If Not File.Exists(FilePath) Then Exit Sub
            ' With no resolver, DTDs or external entities referenced by the file are not fetched.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(FilePath)

            If _TechnologyUtility.IsTool(TechnologyType) Then
                factory = New ToolCustomSettingsFactory()
                XMLReadUtilities.GetSingleNode(xmlDoc, "/CustomSettings/ToolPages", xmlNode)
            Else
                factory = New OperationCustomSettingsFactory()
                XMLReadUtilities.GetSingleNode(xmlDoc, "/CustomSettings/OperationPages", xmlNode)
            End If

            factory.ReadXML(xmlNode, _CustomSettings)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    Public Sub ClearCustomSettings()

        ' A failing Clear on one setting does not stop the remaining ones or the final emptying of
        ' the map.
        On Error Resume Next

        Dim _CustomSetting As CustomSetting

        For Each _CustomSetting In Me._CustomSettings.Values
            _CustomSetting.Clear()
        Next

        Me._CustomSettings.Clear()

    End Sub


    Private Sub _GetXMLPath(ByRef FilePath As String)

        Dim PostTypeName As String

        Try
            FilePath = PathUtilities.GetDataFolder("Technology")
            FilePath = Path.Combine(FilePath, "Custom Settings")
            PostTypeName = MachineSetupUtilities.GetPostTypeName(_Document)
            ' A post type name P gives <Technology data folder>\Custom Settings\P.xml.
            FilePath = Path.Combine(FilePath, (PostTypeName & ".xml"))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
