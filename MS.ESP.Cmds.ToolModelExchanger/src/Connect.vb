Imports MS.ESP.Templates

''' <summary>
''' The add-in the host loads for this part (--addin MS.ESP.Cmds.ToolModelExchanger.Connect): the
''' command and the technology and simulation services that keep the tools' holder models in step.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ProgId("MS.ESP.Cmds.ToolModelExchanger.Connect")> _
Public Class Connect
    Inherits IConnect

    Protected Overrides Sub CreateCommands()
        _Commands.Add(New Command(Me, 1))
        _Services.Add(New TechnologyService(Me))
        _Services.Add(New SimulationService(Me))
    End Sub

End Class
