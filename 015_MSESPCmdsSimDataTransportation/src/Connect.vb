Imports System.Runtime.InteropServices

Imports MS.ESP.Templates

''' <summary>
''' The add-in of the simulation data export command.
''' </summary>
<ProgId("MS.ESP.Cmds.SimDataTransportation.Connect")> _
Public Class Connect
    Inherits IConnect

    Protected Overrides Sub CreateCommands()
        _Commands.Add(New Command(Me, 1))
    End Sub

End Class
