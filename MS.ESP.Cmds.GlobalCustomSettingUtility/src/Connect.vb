Imports MS.ESP.Templates

''' <summary>
''' The add-in the host loads for this part (--addin MS.ESP.Cmds.GlobalCustomSettingUtility.Connect).
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ProgId("MS.ESP.Cmds.GlobalCustomSettingUtility.Connect")> _
Public Class Connect
  Inherits IConnect

  Protected Overrides Sub CreateCommands()
    _Commands.Add(New Command(Me, 1))
  End Sub

End Class
