' Moves numeric machine-setup custom settings between three places: an XML definition, a sorted
' dictionary keyed by setting index, and the active Esprit document. The factory's ReadXML builds
' the dictionary from CustomSetting nodes, and each setting reads its own Selection children.
' ReadESPRIT then refreshes the values from the document's mill or lathe machine setup, and
' WriteESPRIT pushes them back. Values are held as strings: reading rounds each double to six
' decimals and formats it with the invariant culture, and writing parses with that same culture,
' so the text round-trips whatever the user's locale. Only dictionary keys 1 to 10 are exchanged
' with the document.
Imports System.Xml
Imports MS.VB.Utils.XMLUtilities
Imports EspritConstants


''' <summary>
''' Numeric custom setting whose Value holds a number as invariant-culture text, with selections
''' that use the combo caption class at the end of this file.
''' </summary>
Public Class MachineSetupCustomSetting
  Inherits CustomSetting

#Region " Constructors "

  Sub New()
    MyBase.New()

    ' After the type tag is set, the value is seeded with the string "0", so a setting that never
    ' gets a value from XML or the document still parses as 0 in WriteESPRIT.
    _Type = Types.MachineSetupCustomSetting

    'set defualt value
    _Value = CStr(0)
  End Sub

#End Region

#Region " Methods "

  Public Overrides Sub ReadXML(ByRef XmlNode As XmlNode)
    Dim XmlSelections As XmlNodeList = Nothing
    Dim Selection As CustomSettingSelection
    Dim SelectionXMLNode As Object
    Dim SelectionNodeName As String = "Selection"
    Try
      ' The base class reads the fields shared by every setting first; the Selection children are
      ' read only afterwards.
      MyBase.ReadXML(XmlNode)
      XMLReadUtilities.GetNodes(XmlNode, SelectionNodeName, XmlSelections, False)

      ' Each Selection node is stored twice: by its Index in _Selections, and as a Value-to-Index
      ' entry in _ValueToIndexMapping, so a selection can be reached from either a position or a
      ' stored value.
      For Each SelectionXMLNode In XmlSelections
        ' Created as the machine-setup selection type so that its GetCaption override uses the
        ' combo key, even though the variable is typed as the base selection.
        Selection = New MachineSetupCustomSettingSelection()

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
  ''' Label captions come from the inherited two-argument GetCaption, called with the fixed label
  ''' key and the given ResourceID.
  ''' </summary>
  Protected Overrides Function _GetCaption(ByVal ResourceID As Integer) As String
    Return GetCaption("TXT_CUSTOMSETTING_LABEL", ResourceID)
  End Function

#End Region

End Class

''' <summary>
''' Builds and transfers the whole set of numeric settings; the dictionary passed in is filled or
''' updated in place, keyed by setting index.
''' </summary>
Public Class MachineSetupCustomSettingFactory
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
    Dim CustomSettingNodeName As String = "CustomSetting"

    Try
      ' Clearing first makes this a full reload, so settings from an earlier read do not survive
      ' into the new set.
      CustomSettings.Clear()

      XMLReadUtilities.GetNodes(XmlNode, CustomSettingNodeName, XMLSettings, False)

      For Each SettingXMLNode In XMLSettings
        ' One fresh setting per node, keyed by the Index it reads; SortedDictionary.Add throws
        ' ArgumentException if two nodes carry the same Index, and the Catch passes that on to the
        ' caller.
        Setting = New MachineSetupCustomSetting()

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
  ''' Refreshes values from the document. A mill document reads the mill machine setup, and every
  ''' other machining type falls through to the lathe setup.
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
  ''' Copies CustomSetting1 to CustomSetting10 into the dictionary entries with the same key. Keys
  ''' missing from the dictionary are skipped, so only settings defined in the XML change, and keys
  ''' outside 1 to 10 are never updated.
  ''' </summary>
  Private Sub _ReadMillCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.MillMachineSetup
    Try
      ComponentSetup = Document.MillMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          ' Rounds to six decimals using the default to-even midpoint rule, then formats
          ' invariantly. For example, 2.5000004 becomes "2.5" and 0.1234567 becomes "0.123457",
          ' always with a dot as the separator.
          CustomSettings.Item(1).Value = Math.Round(.CustomSetting1, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(2) Then
          CustomSettings.Item(2).Value = Math.Round(.CustomSetting2, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(3) Then
          CustomSettings.Item(3).Value = Math.Round(.CustomSetting3, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(4) Then
          CustomSettings.Item(4).Value = Math.Round(.CustomSetting4, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(5) Then
          CustomSettings.Item(5).Value = Math.Round(.CustomSetting5, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(6) Then
          CustomSettings.Item(6).Value = Math.Round(.CustomSetting6, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(7) Then
          CustomSettings.Item(7).Value = Math.Round(.CustomSetting7, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(8) Then
          CustomSettings.Item(8).Value = Math.Round(.CustomSetting8, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(9) Then
          CustomSettings.Item(9).Value = Math.Round(.CustomSetting9, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(10) Then
          CustomSettings.Item(10).Value = Math.Round(.CustomSetting10, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Same copy as the mill reader, but from the lathe machine setup, with the same rounding,
  ''' formatting and key checks.
  ''' </summary>
  Private Sub _ReadLatheCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.LatheMachineSetup
    Try
      ComponentSetup = Document.LatheMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          CustomSettings.Item(1).Value = Math.Round(.CustomSetting1, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(2) Then
          CustomSettings.Item(2).Value = Math.Round(.CustomSetting2, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(3) Then
          CustomSettings.Item(3).Value = Math.Round(.CustomSetting3, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(4) Then
          CustomSettings.Item(4).Value = Math.Round(.CustomSetting4, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(5) Then
          CustomSettings.Item(5).Value = Math.Round(.CustomSetting5, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(6) Then
          CustomSettings.Item(6).Value = Math.Round(.CustomSetting6, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(7) Then
          CustomSettings.Item(7).Value = Math.Round(.CustomSetting7, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(8) Then
          CustomSettings.Item(8).Value = Math.Round(.CustomSetting8, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(9) Then
          CustomSettings.Item(9).Value = Math.Round(.CustomSetting9, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(10) Then
          CustomSettings.Item(10).Value = Math.Round(.CustomSetting10, 6).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Inverse of ReadESPRIT; it picks the mill or lathe setup with the same MachiningType test.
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
  ''' Parses each present entry back to a double and assigns it to the matching mill CustomSetting
  ''' property.
  ''' </summary>
  Private Sub _WriteMillCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.MillMachineSetup
    Try
      ComponentSetup = Document.MillMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          ' Double.Parse with the invariant culture accepts the dot-separated text that ReadESPRIT
          ' produces. A Value that is not a number throws FormatException, and because slots are
          ' assigned in order from 1 to 10, the slots before the failing one have already been
          ' written to the document.
          .CustomSetting1 = Double.Parse(CustomSettings.Item(1).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(2) Then
          .CustomSetting2 = Double.Parse(CustomSettings.Item(2).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(3) Then
          .CustomSetting3 = Double.Parse(CustomSettings.Item(3).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(4) Then
          .CustomSetting4 = Double.Parse(CustomSettings.Item(4).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(5) Then
          .CustomSetting5 = Double.Parse(CustomSettings.Item(5).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(6) Then
          .CustomSetting6 = Double.Parse(CustomSettings.Item(6).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(7) Then
          .CustomSetting7 = Double.Parse(CustomSettings.Item(7).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(8) Then
          .CustomSetting8 = Double.Parse(CustomSettings.Item(8).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(9) Then
          .CustomSetting9 = Double.Parse(CustomSettings.Item(9).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(10) Then
          .CustomSetting10 = Double.Parse(CustomSettings.Item(10).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Lathe counterpart of the mill writer: the same parsing and key checks, applied to the lathe
  ''' machine setup.
  ''' </summary>
  Private Sub _WriteLatheCustomSettings(ByRef Document As Esprit.Document, ByRef CustomSettings As System.Collections.Generic.SortedDictionary(Of Integer, CustomSetting))
    Dim ComponentSetup As Esprit.LatheMachineSetup
    Try
      ComponentSetup = Document.LatheMachineSetup

      With ComponentSetup
        If CustomSettings.ContainsKey(1) Then
          .CustomSetting1 = Double.Parse(CustomSettings.Item(1).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(2) Then
          .CustomSetting2 = Double.Parse(CustomSettings.Item(2).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(3) Then
          .CustomSetting3 = Double.Parse(CustomSettings.Item(3).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(4) Then
          .CustomSetting4 = Double.Parse(CustomSettings.Item(4).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(5) Then
          .CustomSetting5 = Double.Parse(CustomSettings.Item(5).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(6) Then
          .CustomSetting6 = Double.Parse(CustomSettings.Item(6).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(7) Then
          .CustomSetting7 = Double.Parse(CustomSettings.Item(7).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(8) Then
          .CustomSetting8 = Double.Parse(CustomSettings.Item(8).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(9) Then
          .CustomSetting9 = Double.Parse(CustomSettings.Item(9).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If

        If CustomSettings.ContainsKey(10) Then
          .CustomSetting10 = Double.Parse(CustomSettings.Item(10).Value, System.Globalization.CultureInfo.InvariantCulture)
        End If
      End With

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

#End Region

End Class

''' <summary>
''' Selection entry for numeric settings; its only difference from the base class is the caption
''' key.
''' </summary>
Public Class MachineSetupCustomSettingSelection
  Inherits CustomSettingSelection

#Region " Methods "

  ''' <summary>
  ''' Combo captions come from the inherited two-argument GetCaption, called with the fixed combo
  ''' key and the given ResourceID.
  ''' </summary>
  Public Overrides Function GetCaption(ByVal ResourceID As Integer) As String
    Return GetCaption("TXT_CUSTOMSETTING_COMBO", ResourceID)
  End Function

#End Region

End Class
