Imports System.Xml

''' <summary>
''' Reads settings of one kind from the post's file and copies their values from and to the
''' document. The dictionary key is the setting Index.
''' </summary>
Public MustInherit Class CustomSettingFactory

#Region " Constructors "

  Public Sub New()
  End Sub

#End Region

#Region " Methods "

  Public MustOverride Sub ReadXML(ByRef XmlNode As XmlNode, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))

  Public MustOverride Sub ReadESPRIT(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))

  Public MustOverride Sub WriteESPRIT(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))

#End Region

End Class
