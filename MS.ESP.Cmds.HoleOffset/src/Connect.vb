Imports MS.ESP.Templates

''' <summary>
''' The add-in the host loads for this part (--addin MS.ESP.Cmds.HoleOffset.Connect).
''' </summary>
''' <remarks>
''' The start of every command part follows this pattern: a class Connect with the ProgId
''' "&lt;root namespace&gt;.Connect" that inherits IConnect and, in CreateCommands, creates each of
''' the part's commands with its own UserID (1, 2, ...) into _Commands and each service
''' (ITechnologyService, ISimulationService) into _Services. The command registers itself with the
''' host under its _Name, which --run NAME runs.
''' </remarks>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ProgId("MS.ESP.Cmds.HoleOffset.Connect")> _
Public Class Connect
    Inherits IConnect

    Protected Overrides Sub CreateCommands()
        _Commands.Add(New Command(Me, 1))
    End Sub

End Class
