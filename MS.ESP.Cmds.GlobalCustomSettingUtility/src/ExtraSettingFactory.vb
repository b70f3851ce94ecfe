Imports System.IO
Imports System.Xml
Imports MS.VB.Utils.XMLUtilities
Imports EspritConstants

''' <summary>
''' A setting of the post that the machine setup keeps in its custom properties (named
''' ExtraSetting and the Index) and that goes into each operation's CL output as the CL code CLCode.
''' </summary>
Public Class ExtraSetting
  Inherits CustomSetting

#Region " Variables "

  Private _CLCode As Integer

#End Region

#Region " Constructors "

  Sub New()
    MyBase.New()

    _Type = Types.ExtraSetting
  End Sub

#End Region

#Region " Properties "

  Public ReadOnly Property CLCode() As Integer
    Get
      Return _CLCode
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Reads the base fields and the CLCode, then each Selection child into both maps.
  ''' </summary>
  Public Overrides Sub ReadXML(ByRef XmlNode As XmlNode)
    Dim XmlSelections As XmlNodeList = Nothing
    Dim Selection As CustomSettingSelection
    Dim SelectionXMLNode As Object
    Try
      MyBase.ReadXML(XmlNode)
      XMLReadUtilities.GetAttribute(XmlNode, "CLCode", _CLCode)
      XMLReadUtilities.GetNodes(XmlNode, "Selection", XmlSelections, False)

      For Each SelectionXMLNode In XmlSelections
        Selection = New ExtraSettingSelection()
        Selection.ReadXML(SelectionXMLNode)
        _Selections.Add(Selection.Index, Selection)
        _ValueToIndexMapping.Add(Selection.Value, Selection.Index)
      Next SelectionXMLNode

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  Protected Overrides Function _GetCaption(ByVal ResourceID As Integer) As String
    Return GetCaption("TXT_EXTRASETTING_LABEL", ResourceID)
  End Function

#End Region

End Class

''' <summary>
''' Builds the extra settings from the ExtraSettings node, copies their values from and to the
''' machine setup's custom properties, and puts them into an operation's technology for its CL
''' output (AddCLCodes) and takes them out again afterwards (DeleteCLCodes).
''' </summary>
Public Class ExtraSettingFactory
  Inherits CustomSettingFactory

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

#End Region

#Region " Methods "

  Public Overrides Sub ReadXML(ByRef XmlNode As XmlNode, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim Setting As CustomSetting
    Dim SettingXMLNode As XmlNode
    Dim XMLSettings As XmlNodeList = Nothing

    Try
      CustomSettings.Clear()

      XMLReadUtilities.GetNodes(XmlNode, "ExtraSetting", XMLSettings, False)

      For Each SettingXMLNode In XMLSettings
        Setting = New ExtraSetting()
        Setting.ReadXML(SettingXMLNode)
        CustomSettings.Add(Setting.Index, Setting)
      Next SettingXMLNode

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' A setting whose property the machine setup lacks keeps its value.
  ''' </summary>
  Public Overrides Sub ReadESPRIT(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim Properties As EspritProperties.CustomProperties
    Dim Item As EspritProperties.CustomProperty
    Try
      Properties = _GetCustomProperties(Document)
      For Each Setting As CustomSetting In CustomSettings.Values
        Item = _FindProperty(Properties, Setting.Index)
        If Item IsNot Nothing Then
          Setting.Value = CStr(Item.Value)
        End If
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Adds the property of a setting that the machine setup lacks.
  ''' </summary>
  Public Overrides Sub WriteESPRIT(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim Properties As EspritProperties.CustomProperties
    Dim Item As EspritProperties.CustomProperty
    Try
      Properties = _GetCustomProperties(Document)
      For Each Setting As CustomSetting In CustomSettings.Values
        Item = _FindProperty(Properties, Setting.Index)
        If Item Is Nothing Then
          Properties.Add("ExtraSetting" & Setting.Index, Setting.Caption, espPropertyType.espStringProperty, Setting.Value)
        Else
          Item.Value = Setting.Value
        End If
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Adds each extra setting with a value as a CL code of the operation's technology (before its CL
  ''' output). A setting never chosen (empty value) is not output.
  ''' </summary>
  Public Sub AddCLCodes(ByVal Operation As Object)
    Dim ExtraSettings As New SortedDictionary(Of Integer, CustomSetting)
    Dim Technology As Object
    Try
      If Not _ReadSettings(Operation.Document, ExtraSettings) Then Exit Sub
      Technology = Operation.Technology
      For Each Setting As ExtraSetting In ExtraSettings.Values
        If Setting.Value = "" Then Continue For
        Technology.AddClCode(Setting.CLCode, espTechnologyCodeType.espStringCode, Setting.Caption).Value = Setting.Value
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Removes the extra settings' CL codes from the operation's technology (after its CL output).
  ''' </summary>
  Public Sub DeleteCLCodes(ByVal Operation As Object)
    Dim ExtraSettings As New SortedDictionary(Of Integer, CustomSetting)
    Dim Technology As Object
    Try
      If Not _ReadSettings(Operation.Document, ExtraSettings) Then Exit Sub
      Technology = Operation.Technology
      For Each Setting As ExtraSetting In ExtraSettings.Values
        If Technology.HasClCode(Setting.CLCode) Then Technology.RemoveClCode(Setting.CLCode)
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Reads the extra settings of the document's post file and their values from the document;
  ''' False when the post has no file.
  ''' </summary>
  Private Function _ReadSettings(ByVal Document As Esprit.Document, ByRef ExtraSettings As SortedDictionary(Of Integer, CustomSetting)) As Boolean
    Dim FilePath As String
    Dim XmlDoc As New XmlDocument
    Dim XmlNode As XmlNode = Nothing

    FilePath = Path.Combine(MS.ESP.Utils.PathUtilities.PathUtilities.GetDataFolder("Technology"), "Custom Settings")
    FilePath = Path.Combine(FilePath, MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities.GetPostTypeName(Document) & ".xml")
    If Not File.Exists(FilePath) Then Return False

    XmlDoc.Load(FilePath)
    XMLReadUtilities.GetSingleNode(XmlDoc, "/CustomSettings/ExtraSettings", XmlNode, False)
    ReadXML(XmlNode, ExtraSettings)
    ReadESPRIT(Document, ExtraSettings)
    Return True
  End Function

  ''' <summary>
  ''' The custom properties of the machine setup: the mill setup for mill documents, else the lathe
  ''' setup (as the other factories).
  ''' </summary>
  Private Function _GetCustomProperties(ByVal Document As Esprit.Document) As EspritProperties.CustomProperties
    If Document.MachiningType = espMachiningType.espMACHINING_MILL Then
      Return Document.MillMachineSetup.CustomProperties
    Else
      Return Document.LatheMachineSetup.CustomProperties
    End If
  End Function

  Private Function _FindProperty(ByVal Properties As EspritProperties.CustomProperties, ByVal Index As Integer) As EspritProperties.CustomProperty
    For Each Item As EspritProperties.CustomProperty In Properties
      If Item.Name = "ExtraSetting" & Index Then Return Item
    Next
    Return Nothing
  End Function

#End Region

End Class

''' <summary>
''' Selection of an extra setting; its caption comes from the TXT_EXTRASETTING_COMBO group.
''' </summary>
Public Class ExtraSettingSelection
  Inherits CustomSettingSelection

#Region " Methods "

  Public Overrides Function GetCaption(ByVal ResourceID As Integer) As String
    Return GetCaption("TXT_EXTRASETTING_COMBO", ResourceID)
  End Function

#End Region

End Class
