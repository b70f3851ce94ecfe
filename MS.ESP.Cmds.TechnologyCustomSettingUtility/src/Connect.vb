Imports MS.ESP.Templates

''' <summary>
''' The add-in the host loads for this part (--addin MS.ESP.Cmds.TechnologyCustomSettingUtility.Connect):
''' the technology service, no command.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ProgId("MS.ESP.Cmds.TechnologyCustomSettingUtility.Connect")> _
Public Class Connect
    Inherits IConnect

    Protected Overrides Sub CreateCommands()
        _Services.Add(New Service(Me))
    End Sub

End Class
