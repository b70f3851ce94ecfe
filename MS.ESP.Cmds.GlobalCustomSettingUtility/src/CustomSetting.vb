Imports System.Xml
Imports MS.VB.Utils.XMLUtilities

''' <summary>
''' One setting that the utility offers: its Index (the slot it is written to), its caption, its
''' selections by their Index and the chosen value as text.
''' </summary>
Public MustInherit Class CustomSetting

#Region " Enums "

  Public Enum Types
    MachineSetupCustomSetting
    MachineSetupCustomString
    ExtraSetting
  End Enum

#End Region

#Region " Variables "

  Protected _Type As Types
  Protected _Index As Integer
  Protected _ResourceID As Integer
  Protected _Value As String = ""
  Protected _Selections As New SortedDictionary(Of Integer, CustomSettingSelection)
  Protected _ValueToIndexMapping As New Dictionary(Of String, Integer)

#End Region

#Region " Constructors "

  Sub New()
  End Sub

#End Region

#Region " Properties "

  Public ReadOnly Property Type() As Types
    Get
      Return _Type
    End Get
  End Property

  Public ReadOnly Property Index() As Integer
    Get
      Return _Index
    End Get
  End Property

  Public Property Value() As String
    Get
      Return _Value
    End Get
    Set(ByVal value As String)
      _Value = value
    End Set
  End Property

  Public ReadOnly Property Caption() As String
    Get
      Return _GetCaption(_ResourceID)
    End Get
  End Property

  Public ReadOnly Property Selections() As SortedDictionary(Of Integer, CustomSettingSelection)
    Get
      Return _Selections
    End Get
  End Property

  Public ReadOnly Property ValueToIndexMapping() As Dictionary(Of String, Integer)
    Get
      Return _ValueToIndexMapping
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Reads the Index and ResourceID attributes; derived classes read the selections.
  ''' </summary>
  Public Overridable Sub ReadXML(ByRef XmlNode As XmlNode)
    Try
      XMLReadUtilities.GetAttribute(XmlNode, "Index", _Index)
      XMLReadUtilities.GetAttribute(XmlNode, "ResourceID", _ResourceID)
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  Protected MustOverride Function _GetCaption(ByVal ResourceID As Integer) As String

  ''' <summary>
  ''' The resource string of the caption group and ID, e.g. TXT_CUSTOMSETTING_LABEL1; "" when there
  ''' is none.
  ''' </summary>
  Protected Function GetCaption(ByVal Group As String, ByVal ResourceID As Integer) As String
    Dim Text As String = My.Resources.ResourceManager.GetString(Group & ResourceID.ToString(System.Globalization.CultureInfo.InvariantCulture), My.Resources.Culture)
    If Text Is Nothing Then Return ""
    Return Text
  End Function

#End Region

End Class
