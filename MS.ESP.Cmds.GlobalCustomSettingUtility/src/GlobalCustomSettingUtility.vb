Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' The utility's dialog: a row a setting (the machine setup's custom settings, its custom strings,
''' then the extra settings of the post) with its caption and a list of its selections, each list
''' named after its setting (CustomSetting1, CustomString1, ExtraSetting1, ...). OK writes the chosen
''' values to the document; Cancel leaves it.
''' </summary>
Public Class GlobalCustomSettingUtility

#Region " Variables "

  Private _Command As Command
  Private _Combos As New Dictionary(Of ComboBox, CustomSetting)

#End Region

#Region " Methods "

  ''' <summary>
  ''' Reads the settings afresh (the post's file, then the document) and lists them.
  ''' </summary>
  Public Sub Initialize(ByVal Command As Command)
    _Command = Command
    _Command.ClearCustomSettings()
    _Command.SetCustomSettings()

    Text = My.Resources.TXT_GLOBALCUSTOMSETTINGUTILITY_NAME
    OK_Button.Text = My.Resources.TXT_GLOBALCUSTOMSETTINGUTILITY_OK
    Cancel_Button.Text = My.Resources.TXT_GLOBALCUSTOMSETTINGUTILITY_CANCEL
    _AddRows("CustomSetting", _Command.MachineSetupCustomSettings)
    _AddRows("CustomString", _Command.MachineSetupCustomStrings)
    _AddRows("ExtraSetting", _Command.ExtraSettings)
  End Sub

  ''' <summary>
  ''' A label and a list a setting; the list shows the selection whose value the setting holds
  ''' (none when the value is no selection's).
  ''' </summary>
  Private Sub _AddRows(ByVal Prefix As String, ByVal Settings As SortedDictionary(Of Integer, CustomSetting))
    Dim Combo As ComboBox
    Dim SelectionIndex As Integer
    For Each Setting As CustomSetting In Settings.Values
      Combo = New ComboBox With {.Name = Prefix & Setting.Index, .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 200}
      For Each Selection As CustomSettingSelection In Setting.Selections.Values
        Combo.Items.Add(Selection.Caption)
      Next
      If Setting.ValueToIndexMapping.TryGetValue(Setting.Value, SelectionIndex) Then
        Combo.SelectedIndex = Setting.Selections.Keys.ToList().IndexOf(SelectionIndex)
      End If
      _Combos.Add(Combo, Setting)
      SettingsTable.Controls.Add(New Label With {.Text = Setting.Caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
      SettingsTable.Controls.Add(Combo)
    Next
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    For Each Pair As KeyValuePair(Of ComboBox, CustomSetting) In _Combos
      If Pair.Key.SelectedIndex < 0 Then Continue For
      Pair.Value.Value = Pair.Value.Selections.Values.ElementAt(Pair.Key.SelectedIndex).Value
    Next
    _Command.WriteESPRIT()
    DialogResult = DialogResult.OK
    Close()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    DialogResult = DialogResult.Cancel
    Close()
  End Sub

#End Region

End Class
