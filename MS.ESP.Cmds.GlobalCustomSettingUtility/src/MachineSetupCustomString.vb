' Moves text machine-setup custom strings between three places: an XML definition, a sorted
' dictionary keyed by string index, and the active Esprit document. The factory's ReadXML builds
' the dictionary from CustomString nodes, and each string reads its own Selection children.
' ReadESPRIT then copies the document's CustomSettingStr properties into the matching entries, and
' WriteESPRIT copies them back. Unlike the numeric settings, values pass through unchanged, with
' no rounding, formatting or parsing. Mill documents use the mill machine setup, all other
' machining types use the lathe setup, and only keys 1 to 10 are exchanged.
Imports System.Xml
Imports MS.VB.Utils.XMLUtilities
Imports EspritConstants

''' <summary>
''' Text custom setting. Apart from its type tag and caption keys, it reads XML the same way as the
''' numeric setting.
''' </summary>
Public Class MachineSetupCustomString
  Inherits CustomSetting

#Region " Constructors "

  Sub New()
    MyBase.New()

    ' Only the type tag is set; no default value is assigned here, so Value keeps whatever the
    ' base constructor leaves until XML or the document supplies one.
    _Type = Types.MachineSetupCustomString
  End Sub

#End Region

#Region " Methods "

  Public Overrides Sub ReadXML(ByRef XmlNode As XmlNode)
    Dim XmlSelections As XmlNodeList = Nothing
    Dim Selection As CustomSettingSelection
    Dim SelectionXMLNode As Object
    Dim SelectionNodeName As String = "Selection"
    Try
      ' The shared base fields are read first, then the Selection children.
      MyBase.ReadXML(XmlNode)
      XMLReadUtilities.GetNodes(XmlNode, SelectionNodeName, XmlSelections, False)

      ' Each selection is stored both by its Index and as a Value-to-Index entry, so the same text
      ' can be mapped back to its position.
      For Each SelectionXMLNode In XmlSelections
        ' Created as the string selection type so that its caption override uses the string combo
        ' key.
        Selection = New MachineSetupCustomStringSelection()

        'read selection
        Selection.ReadXML(SelectionXMLNode)

        'add selection
        _Selections.Add(Selection.Index, Selection)

        'add into value to index mapping
        _ValueToIndexMapping.Add(Selection.Value, Selection.Index)
      Next SelectionXMLNode

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Label captions use the string label key with the inherited two-argument GetCaption.
  ''' </summary>
  Protected Overrides Function _GetCaption(ByVal ResourceID As Integer) As String
    Return GetCaption("TXT_CUSTOMSTRING_LABEL", ResourceID)
  End Function

#End Region

End Class

''' <summary>
''' Builds and transfers the set of text settings, filling or updating the passed dictionary in
''' place by index.
''' </summary>
Public Class MachineSetupCustomStringFactory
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
    Dim CustomSettingNodeName As String = "CustomString"

    Try
      ' Empties the dictionary first, so a reload never mixes in entries from an earlier read.
      CustomSettings.Clear()

      ' The child element name here is CustomString; nodes named CustomSetting are read by the
      ' numeric factory instead.
      XMLReadUtilities.GetNodes(XmlNode, CustomSettingNodeName, XMLSettings, False)

      For Each SettingXMLNode In XMLSettings
        ' One new string setting per node, keyed by the Index it reads; a duplicate Index makes
        ' SortedDictionary.Add throw ArgumentException, which is passed on to the caller.
        Setting = New MachineSetupCustomString()

        'read Setting from XML node
        Setting.ReadXML(SettingXMLNode)

        'add Setting
        CustomSettings.Add(Setting.Index, Setting)
      Next SettingXMLNode

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' A mill document reads the mill machine setup; any other machining type reads the lathe setup.
  ''' </summary>
  Public Overrides Sub ReadESPRIT(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Try
      If Document.MachiningType = espMachiningType.espMACHINING_MILL Then
        _ReadMillCustomSettings(Document, CustomSettings)
      Else
        _ReadLatheCustomSettings(Document, CustomSettings)
      End If
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Copies CustomSettingStr1 to CustomSettingStr10 into the entries with the same key, skipping
  ''' keys the dictionary lacks, so only strings defined in the XML change.
  ''' </summary>
  Private Sub _ReadMillCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.MillMachineSetup
    Try
      ComponentSetup = Document.MillMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          ' The document text is assigned as it stands, with no trimming or conversion.
          CustomSettings.Item(1).Value = .CustomSettingStr1
        End If

        If CustomSettings.ContainsKey(2) Then
          CustomSettings.Item(2).Value = .CustomSettingStr2
        End If

        If CustomSettings.ContainsKey(3) Then
          CustomSettings.Item(3).Value = .CustomSettingStr3
        End If

        If CustomSettings.ContainsKey(4) Then
          CustomSettings.Item(4).Value = .CustomSettingStr4
        End If

        If CustomSettings.ContainsKey(5) Then
          CustomSettings.Item(5).Value = .CustomSettingStr5
        End If

        If CustomSettings.ContainsKey(6) Then
          CustomSettings.Item(6).Value = .CustomSettingStr6
        End If

        If CustomSettings.ContainsKey(7) Then
          CustomSettings.Item(7).Value = .CustomSettingStr7
        End If

        If CustomSettings.ContainsKey(8) Then
          CustomSettings.Item(8).Value = .CustomSettingStr8
        End If

        If CustomSettings.ContainsKey(9) Then
          CustomSettings.Item(9).Value = .CustomSettingStr9
        End If

        If CustomSettings.ContainsKey(10) Then
          CustomSettings.Item(10).Value = .CustomSettingStr10
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Same copy as the mill reader, taken from the lathe machine setup.
  ''' </summary>
  Private Sub _ReadLatheCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.LatheMachineSetup
    Try
      ComponentSetup = Document.LatheMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          CustomSettings.Item(1).Value = .CustomSettingStr1
        End If

        If CustomSettings.ContainsKey(2) Then
          CustomSettings.Item(2).Value = .CustomSettingStr2
        End If

        If CustomSettings.ContainsKey(3) Then
          CustomSettings.Item(3).Value = .CustomSettingStr3
        End If

        If CustomSettings.ContainsKey(4) Then
          CustomSettings.Item(4).Value = .CustomSettingStr4
        End If

        If CustomSettings.ContainsKey(5) Then
          CustomSettings.Item(5).Value = .CustomSettingStr5
        End If

        If CustomSettings.ContainsKey(6) Then
          CustomSettings.Item(6).Value = .CustomSettingStr6
        End If

        If CustomSettings.ContainsKey(7) Then
          CustomSettings.Item(7).Value = .CustomSettingStr7
        End If

        If CustomSettings.ContainsKey(8) Then
          CustomSettings.Item(8).Value = .CustomSettingStr8
        End If

        If CustomSettings.ContainsKey(9) Then
          CustomSettings.Item(9).Value = .CustomSettingStr9
        End If

        If CustomSettings.ContainsKey(10) Then
          CustomSettings.Item(10).Value = .CustomSettingStr10
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Inverse of ReadESPRIT, choosing the mill or lathe setup by the same MachiningType test.
  ''' </summary>
  Public Overrides Sub WriteESPRIT(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Try
      If Document.MachiningType = espMachiningType.espMACHINING_MILL Then
        _WriteMillCustomSettings(Document, CustomSettings)
      Else
        _WriteLatheCustomSettings(Document, CustomSettings)
      End If
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Writes each present entry's Value straight into the matching mill CustomSettingStr property,
  ''' in key order from 1 to 10.
  ''' </summary>
  Private Sub _WriteMillCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.MillMachineSetup
    Try
      ComponentSetup = Document.MillMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          ' Assigned directly; there is no parse step, so unlike the numeric writer no value can
          ' fail conversion here.
          .CustomSettingStr1 = CustomSettings.Item(1).Value
        End If

        If CustomSettings.ContainsKey(2) Then
          .CustomSettingStr2 = CustomSettings.Item(2).Value
        End If

        If CustomSettings.ContainsKey(3) Then
          .CustomSettingStr3 = CustomSettings.Item(3).Value
        End If

        If CustomSettings.ContainsKey(4) Then
          .CustomSettingStr4 = CustomSettings.Item(4).Value
        End If

        If CustomSettings.ContainsKey(5) Then
          .CustomSettingStr5 = CustomSettings.Item(5).Value
        End If

        If CustomSettings.ContainsKey(6) Then
          .CustomSettingStr6 = CustomSettings.Item(6).Value
        End If

        If CustomSettings.ContainsKey(7) Then
          .CustomSettingStr7 = CustomSettings.Item(7).Value
        End If

        If CustomSettings.ContainsKey(8) Then
          .CustomSettingStr8 = CustomSettings.Item(8).Value
        End If

        If CustomSettings.ContainsKey(9) Then
          .CustomSettingStr9 = CustomSettings.Item(9).Value
        End If

        If CustomSettings.ContainsKey(10) Then
          .CustomSettingStr10 = CustomSettings.Item(10).Value
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Lathe counterpart of the mill writer, with the same key checks.
  ''' </summary>
  Private Sub _WriteLatheCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.LatheMachineSetup
    Try
      ComponentSetup = Document.LatheMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          .CustomSettingStr1 = CustomSettings.Item(1).Value
        End If

        If CustomSettings.ContainsKey(2) Then
          .CustomSettingStr2 = CustomSettings.Item(2).Value
        End If

        If CustomSettings.ContainsKey(3) Then
          .CustomSettingStr3 = CustomSettings.Item(3).Value
        End If

        If CustomSettings.ContainsKey(4) Then
          .CustomSettingStr4 = CustomSettings.Item(4).Value
        End If

        If CustomSettings.ContainsKey(5) Then
          .CustomSettingStr5 = CustomSettings.Item(5).Value
        End If

        If CustomSettings.ContainsKey(6) Then
          .CustomSettingStr6 = CustomSettings.Item(6).Value
        End If

        If CustomSettings.ContainsKey(7) Then
          .CustomSettingStr7 = CustomSettings.Item(7).Value
        End If

        If CustomSettings.ContainsKey(8) Then
          .CustomSettingStr8 = CustomSettings.Item(8).Value
        End If

        If CustomSettings.ContainsKey(9) Then
          .CustomSettingStr9 = CustomSettings.Item(9).Value
        End If

        If CustomSettings.ContainsKey(10) Then
          .CustomSettingStr10 = CustomSettings.Item(10).Value
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

#End Region

End Class

''' <summary>
''' Selection entry for text settings; its only difference from the base class is the caption key.
''' </summary>
Public Class MachineSetupCustomStringSelection
  Inherits CustomSettingSelection

#Region " Methods "

  ''' <summary>
  ''' Combo captions use the string combo key with the inherited two-argument GetCaption.
  ''' </summary>
  Public Overrides Function GetCaption(ByVal ResourceID As Integer) As String
    Return GetCaption("TXT_CUSTOMSTRING_COMBO", ResourceID)
  End Function

#End Region

End Class
