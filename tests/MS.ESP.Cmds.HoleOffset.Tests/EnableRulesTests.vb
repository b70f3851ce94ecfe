Imports MS.ESP.Templates
Imports Xunit

''' <summary>
''' A command that is off on lathe documents, during simulation and without a ZaldaNo machine setup.
''' </summary>
Public Class RulesCommand
    Inherits ICommand

    ''' <summary>
    ''' The counter is shared by every instance and counts OnCommand calls. The test sets it to 0
    ''' before running.
    ''' </summary>
    Public Shared RunCount As Integer

    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

    Protected Overrides Sub SetName()
        _Name = "Rules"
    End Sub

    Protected Overrides Sub IsDisableWithoutDocument()
        _IsDisableWithoutDocument = True
    End Sub

    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = False
    End Sub

    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub

    Protected Overrides Sub IsDisabledWithoutZaldaNoMachineSetup()
        _IsDisabledWithoutZaldaNoMachineSetup = True
    End Sub

    Protected Overrides Sub OnCommand()
        RunCount += 1
    End Sub
End Class

<System.Runtime.InteropServices.ProgId("MS.ESP.Cmds.HoleOffset.Tests.RulesConnect")>
Public Class RulesConnect
    Inherits IConnect

    Protected Overrides Sub CreateCommands()
        ' The add-in registers one command, passing itself and a user ID of 7.
        _Commands.Add(New RulesCommand(Me, 7))
    End Sub
End Class

Public Class EnableRulesTests

    <Fact>
    Public Sub CommandRunsOnlyWhereItsRulesAllow()
        Dim Host As New EspritHost.Host()
        Assert.True(Host.ConnectAddIn("MS.ESP.Cmds.HoleOffset.Tests.RulesConnect"))
        RulesCommand.RunCount = 0

        ' No document is open yet, so the rule against running without a document refuses the
        ' command.
        Assert.False(Host.RunCommand("Rules"))

        Dim Document As Esprit.Document = Host.Application.NewDocument()
        ' A new document without the ZaldaNo property on its mill setup is still refused.
        Assert.False(Host.RunCommand("Rules"))

        Document.MillMachineSetup.CustomProperties.Add("ZaldaNoProperties", "ZaldaNoProperties", EspritConstants.espPropertyType.espCustomProperties)
        ' With the property added, this is the only call in the test that may reach OnCommand.
        Assert.True(Host.RunCommand("Rules"))

        Document.Simulation.Begin()
        ' While a simulation runs, the command is refused. End restores the previous state for the
        ' next check.
        Assert.False(Host.RunCommand("Rules"))
        Document.Simulation.End()

        Document.MachiningType = EspritConstants.espMachiningType.espTurn
        Document.LatheMachineSetup.CustomProperties.Add("ZaldaNoProperties", "ZaldaNoProperties", EspritConstants.espPropertyType.espCustomProperties)
        ' In a turn document the lathe rule refuses the command, even though the lathe setup has
        ' the property.
        Assert.False(Host.RunCommand("Rules"))

        Host.Exit()
        ' A count of 1 shows that each refusal above stopped before OnCommand.
        Assert.Equal(1, RulesCommand.RunCount)
        ' After Exit, the host no longer knows the command.
        Assert.Null(Host.Application.AddIn.FindCommand("Rules"))
    End Sub

End Class
