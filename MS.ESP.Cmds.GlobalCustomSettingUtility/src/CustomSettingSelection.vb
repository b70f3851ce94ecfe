Imports System.Xml
Imports MS.VB.Utils.XMLUtilities

''' <summary>
''' One selection of a setting: its Index, the Value written when it is chosen and its caption.
''' </summary>
Public MustInherit Class CustomSettingSelection

#Region " Variables "

  Protected _Index As Integer
  Protected _Value As String = ""
  Protected _ResourceID As Integer

#End Region

#Region " Properties "

  Public ReadOnly Property Index() As Integer
    Get
      Return _Index
    End Get
  End Property

  Public ReadOnly Property Value() As String
    Get
      Return _Value
    End Get
  End Property

  Public ReadOnly Property Caption() As String
    Get
      Return GetCaption(_ResourceID)
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Reads the Index, Value and ResourceID attributes of a Selection node.
  ''' </summary>
  Public Overridable Sub ReadXML(ByRef XmlNode As XmlNode)
    Try
      XMLReadUtilities.GetAttribute(XmlNode, "Index", _Index)
      XMLReadUtilities.GetAttribute(XmlNode, "Value", _Value)
      XMLReadUtilities.GetAttribute(XmlNode, "ResourceID", _ResourceID)
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  Public Overridable Function GetCaption(ByVal ResourceID As Integer) As String
    Return ""
  End Function

  ''' <summary>
  ''' The resource string of the caption group and ID, e.g. TXT_CUSTOMSETTING_COMBO1; "" when there
  ''' is none.
  ''' </summary>
  Public Function GetCaption(ByVal Group As String, ByVal ResourceID As Integer) As String
    Dim Text As String = My.Resources.ResourceManager.GetString(Group & ResourceID.ToString(System.Globalization.CultureInfo.InvariantCulture), My.Resources.Culture)
    If Text Is Nothing Then Return ""
    Return Text
  End Function

#End Region

End Class
