Imports System.Runtime.InteropServices

Imports MS.ESP.Templates

''' <summary>
''' The add-in of the tool model exchanger: its command and the technology and simulation
''' services that keep the tools' holder models in step.
''' </summary>
<ProgId("MS.ESP.Cmds.ToolModelExchanger.Connect")> _
Public Class Connect
    Inherits IConnect

    Protected Overrides Sub CreateCommands()
        _Commands.Add(New Command(Me, 1))
        _Services.Add(New TechnologyService(Me))
        _Services.Add(New SimulationService(Me))
    End Sub

End Class
