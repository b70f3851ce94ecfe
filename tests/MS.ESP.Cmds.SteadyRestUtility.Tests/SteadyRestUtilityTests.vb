Imports System.Xml.Linq
Imports EspritConstants

''' <summary>
''' The steady rest utility on lathe setups of the host stand-in, with the example steady rest
''' files that its build puts in the host's data folder "SteadyRest".
''' </summary>
Public Class SteadyRestUtilityTests

    ''' <summary>
    ''' The nested Path.Combine builds the data folder path in two steps.
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = Path.Combine(Path.Combine(EspritHost.Host.ProgramFolder, "Data"), "SteadyRest")
    Private Shared ReadOnly Independent As String = Path.Combine(DataFolder, "IndependentSteadyRest.xml")
    Private Shared ReadOnly OnTurret As String = Path.Combine(DataFolder, "OnTurretSteadyRest.xml")

    ''' <summary>
    ''' The command of a connected add-in, on a new lathe document with turrets of one station.
    ''' </summary>
    Private Shared Function _Command(ByVal NoOfTurrets As Integer, ByRef Setup As Esprit.LatheMachineSetup) As Command
        Dim Application As New Esprit.Application
        Dim Connect As New Connect
        Dim Custom As Array = New Object() {}
        Connect.OnConnection(Application, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, Connect, Custom)
        Setup = Application.NewDocument().LatheMachineSetup
        ' Each turret gets one station, which an on-turret steady rest needs. With NoOfTurrets 1
        ' there is no second turret.
        For Index As Integer = 1 To NoOfTurrets
            Dim Turret As New Esprit.Turret
            Turret.Stations.Add(New Esprit.Station)
            Setup.Turrets.Add(Turret)
        Next
        Return CType(Connect.Commands(0), Command)
    End Function

    Private Shared Sub _Add(ByVal Command As Command, ByVal FilePath As String)
        Dim SteadyRest As ISteadyRest = Nothing
        ' ReadXMLSteadyRest fills SteadyRest by reference and AddSteadyRest hands it to the
        ' command; writing into the setup is the separate WriteESPRITSteadyRests step.
        Command.ReadXMLSteadyRest(FilePath, SteadyRest)
        Command.AddSteadyRest(SteadyRest)
    End Sub

    ''' <summary>
    ''' All that the setup holds of steady rests, a line each.
    ''' </summary>
    Private Shared Function _Snapshot(ByVal Setup As Esprit.LatheMachineSetup) As String()
        Dim Lines As New List(Of String)
        For Each SR As Esprit.SteadyRest In Setup.SteadyRests
            ' The angle is rounded to 9 places so float noise from a round trip cannot change the
            ' line. The turret is given as its index in Turrets, or -1 if it is not among them.
            Lines.Add(String.Join(" ", SR.Number, SR.Type, SR.Name, Math.Round(SR.OrientationAngle, 9), SR.RollerDiameter, SR.ArmLength, SR.ArmThickness,
                                  SR.CenterDistance, SR.HomePositionX, SR.HomePositionY, SR.HomePositionZ, Setup.Turrets.ToList().IndexOf(SR.Turret)))
            Lines.AddRange(SR.CustomMachineAxes.Select(Function(A) String.Join(" ", "axis", A.Label, A.LowerTravelLimit, A.UpperTravelLimit)))
            ' Records whether the solid has an axis, along with its default axis.
            Lines.AddRange(SR.CustomMachineSolids.Select(Function(S) String.Join(" ", "solid", S.Name, S.StlFileName, S.Color, S.DefaultAxis, S.Axis Is Nothing)))
        Next
        ' Enclosure solids are included because an independent steady rest puts its rail there
        ' (see "SR1_Rail").
        Lines.AddRange(Setup.LeftEnclosure.CustomMachineSolids.Select(Function(S) String.Join(" ", "enclosure", S.Name, S.StlFileName, S.Color)))
        ' Station tool positions are included because an on-turret steady rest sets its station's
        ' position.
        Lines.AddRange(Setup.Turrets.SelectMany(Function(T) T.Stations).Select(Function(S) String.Join(" ", "station", S.ToolPositionX, S.ToolPositionY, S.ToolPositionZ)))
        Return Lines.ToArray()
    End Function

    ''' <summary>
    ''' Drives the setup form once it shows: Drive works its controls; the form is closed after it
    ''' in any case, so no test waits on it.
    ''' </summary>
    Private Shared Sub _WhenFormShows(ByVal Drive As Action(Of SteadyRestSetup))
        ' Handler is declared first so the lambda can remove itself from Idle.
        Dim Handler As EventHandler = Nothing
        Handler = Sub(sender, e)
                      Dim Form As SteadyRestSetup = System.Windows.Forms.Application.OpenForms.OfType(Of SteadyRestSetup)().FirstOrDefault(Function(F) F.Visible)
                      If Form Is Nothing Then Return
                      ' Removed before Drive runs, so the form is driven only once.
                      RemoveHandler System.Windows.Forms.Application.Idle, Handler
                      Try
                          Drive(Form)
                      Finally
                          If Form.Visible Then Form.Close()
                      End Try
                  End Sub
        AddHandler System.Windows.Forms.Application.Idle, Handler
    End Sub

    <Fact>
    Public Sub TheCommandRunOnTheExampleDocumentWritesTheSteadyRestsCheckedInItsForm()
        Dim Output As String = Path.Combine(Path.GetTempPath(), "SteadyRest" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Listed As String() = Nothing
        _WhenFormShows(Sub(Form)
                           ' The list's texts are captured before any click changes the form.
                           Listed = Form.LstSteadyRest.Items.Cast(Of System.Windows.Forms.ListViewItem)().Select(Function(I) I.Text).ToArray()
                           Form.cmdSelectAll.PerformClick()
                           ' After Select All, Continue writes every listed steady rest.
                           Form.CmdContinue.PerformClick()
                       End Sub)
        Dim Args As String() = {"--addin", "MS.ESP.Cmds.SteadyRestUtility.Connect", "--open", Path.Combine(EspritHost.Host.ProgramFolder, "SteadyRestLathe.xml"),
                                "--run", "Steady Rest Utility", "--save", Output}
        Assert.Equal(0, New EspritHost.Host().Run(Args))

        Assert.Equal({"SR1", "SR2"}, Listed)
        Dim SteadyRests = XElement.Load(Output).<LatheMachineSetup>.<SteadyRests>.<SteadyRest>
        Assert.Equal({"SR1", "SR2"}, SteadyRests.Select(Function(S) S.@Name).ToArray())
        ' The Type attribute holds the enum member's name, so Enum.Parse turns it back into the
        ' value.
        Assert.Equal({espSteadyRestType.espSteadyRestTypeIndependent, espSteadyRestType.espSteadyRestTypeOnTurret},
                     SteadyRests.Select(Function(S) CType([Enum].Parse(GetType(espSteadyRestType), S.@Type), espSteadyRestType)).ToArray())
    End Sub

    <Fact>
    Public Sub ASteadyRestCheckedAgainAfterAFailedOKIsWritten()
        ' The example document with one turret, where the on-turret steady rest can't be written.
        Dim Input As String = Path.Combine(Path.GetTempPath(), "SteadyRest" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Document As XElement = XElement.Load(Path.Combine(EspritHost.Host.ProgramFolder, "SteadyRestLathe.xml"))
        ' Removes the last turret so only one remains. The on-turret steady rest then can't be
        ' written.
        Document.<LatheMachineSetup>.<Turrets>.<Turret>.Last().Remove()
        Document.Save(Input)
        Dim Messages As New List(Of String)
        Dim Visible As Boolean
        ' On each Idle, records the caption of every open form other than the setup form and
        ' closes it, so a message raised by Continue doesn't block the drive. ToList copies the
        ' list before any form is closed.
        Dim CloseMessages As EventHandler = Sub(sender, e)
                                                For Each Box As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().Where(Function(F) Not TypeOf F Is SteadyRestSetup).ToList()
                                                    Messages.Add(Box.Text) : Box.Close()
                                                Next
                                            End Sub
        _WhenFormShows(Sub(Form)
                           Dim Items = Form.LstSteadyRest.Items
                           AddHandler System.Windows.Forms.Application.Idle, CloseMessages
                           Try
                               ' Only SR2, the on-turret steady rest, is checked, so this Continue
                               ' fails on the single-turret document.
                               Items(1).Checked = True
                               Form.CmdContinue.PerformClick()
                               ' The form is still visible after the failed Continue, so the user
                               ' can change the checks.
                               Visible = Form.Visible
                               Items(0).Checked = True
                               Items(1).Checked = False
                               ' Now only SR1 is checked, and this Continue writes it.
                               Form.CmdContinue.PerformClick()
                           Finally
                               ' The message closer is removed in any case, so it does not outlive
                               ' this test.
                               RemoveHandler System.Windows.Forms.Application.Idle, CloseMessages
                           End Try
                       End Sub)
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "MS.ESP.Cmds.SteadyRestUtility.Connect", "--open", Input, "--run", "Steady Rest Utility", "--save", Input & ".saved.xml"}))

        Assert.True(Visible)
        ' Exactly one message shows, from the first, failed Continue.
        Assert.Equal(1, Messages.Count)
        Assert.Equal({"SR1"}, XElement.Load(Input & ".saved.xml").<LatheMachineSetup>.<SteadyRests>.<SteadyRest>.Select(Function(S) S.@Name).ToArray())
    End Sub

    <Fact>
    Public Sub SteadyRestsOfBothTypesAreWrittenWithTheirValuesAndReadBackTheSame()
        Dim Setup As Esprit.LatheMachineSetup = Nothing
        Dim Command As Command = _Command(2, Setup)
        _Add(Command, Independent)
        _Add(Command, OnTurret)
        ' Writes both steady rests into the setup, by name, in the given order.
        Command.WriteESPRITSteadyRests(New List(Of String) From {"SR1", "SR2"})

        Dim SR1 As Esprit.SteadyRest = Setup.SteadyRests.Item(1)
        Assert.Equal(espSteadyRestType.espSteadyRestTypeIndependent, SR1.Type)
        ' The angle is π/2, compared to 9 decimal places.
        Assert.Equal(Math.PI / 2, SR1.OrientationAngle, 9)
        Assert.Equal({30.0, 180.0, 25.0, 250.0, -100.0}, {SR1.RollerDiameter, SR1.ArmLength, SR1.ArmThickness, SR1.CenterDistance, SR1.HomePositionZ})
        Assert.Equal({"W", "-600", "0"}, {SR1.CustomMachineAxes.Item(1).Label, CStr(SR1.CustomMachineAxes.Item(1).LowerTravelLimit), CStr(SR1.CustomMachineAxes.Item(1).UpperTravelLimit)})
        ' The solid's STL file resolves to the data folder next to the steady rest file.
        Assert.Equal(Path.Combine(DataFolder, "IndependentSteadyRest_Body.stl"), SR1.CustomMachineSolids.Item("Body").StlFileName)
        ' The rail goes to the left enclosure, named after the steady rest with the suffix
        ' "_Rail".
        Assert.Equal("SR1_Rail", Setup.LeftEnclosure.CustomMachineSolids.Item(1).Name)

        Dim SR2 As Esprit.SteadyRest = Setup.SteadyRests.Item(2)
        Assert.Equal(espSteadyRestType.espSteadyRestTypeOnTurret, SR2.Type)
        Assert.Equal(Math.PI * 1.5, SR2.OrientationAngle, 9)
        ' The on-turret steady rest is tied to the second turret.
        Assert.Same(Setup.Turrets.Item(2), SR2.Turret)
        ' Its station's tool position is X 150, Z -300.
        Assert.Equal({150.0, -300.0}, {SR2.Station.ToolPositionX, SR2.Station.ToolPositionZ})

        Dim Written As String() = _Snapshot(Setup)
        ' Rebuilds Command.SteadyRests from the setup, keyed by name, with a class matching each
        ' steady rest's type.
        Command.ReadESPRITSteadyRests()
        Assert.Equal({"SR1", "SR2"}, Command.SteadyRests.Keys.ToArray())
        Assert.IsType(Of IndependentSteadyRest)(Command.SteadyRests.Item("SR1"))
        Assert.IsType(Of OnTurretSteadyRest)(Command.SteadyRests.Item("SR2"))
        Command.WriteESPRITSteadyRests(New List(Of String) From {"SR1", "SR2"})
        ' Writing back what was read gives the same snapshot, so reading and writing round-trip
        ' every value checked in _Snapshot.
        Assert.Equal(Written, _Snapshot(Setup))
    End Sub

    <Fact>
    Public Sub OnTurretNeedsASecondTurret()
        Dim Setup As Esprit.LatheMachineSetup = Nothing
        Dim Command As Command = _Command(1, Setup)
        _Add(Command, OnTurret)
        ' The expected text comes from the add-in's own resources by key, so the test follows
        ' whatever that text is.
        Dim Message As String = New Resources.ResourceManager("MS.ESP.Cmds.SteadyRestUtility.Resources", GetType(Command).Assembly).GetString("TXT_MACHINESETUP_MESSAGE9")
        Assert.Equal(Message, Assert.ThrowsAny(Of Exception)(Sub() Command.WriteESPRITSteadyRests(New List(Of String) From {"SR2"})).Message)
        ' The failed write leaves no steady rest in the setup.
        Assert.Equal(0, Setup.SteadyRests.Count)
    End Sub

    <Fact>
    Public Sub AFileOfAnotherTypeIsRejected()
        Dim Setup As Esprit.LatheMachineSetup = Nothing
        Dim Command As Command = _Command(2, Setup)
        Dim FilePath As String = Path.Combine(Path.GetTempPath(), "SteadyRest" & Guid.NewGuid().ToString("N") & ".xml")
        ' Only the casing of the type changes, and the read fails, so the type text must match
        ' exactly.
        File.WriteAllText(FilePath, File.ReadAllText(Independent).Replace("<Type>Independent</Type>", "<Type>independent</Type>"))
        Dim SteadyRest As ISteadyRest = New IndependentSteadyRest
        Assert.ThrowsAny(Of Exception)(Sub() Command.ReadXMLSteadyRest(FilePath, SteadyRest))
        ' On failure the reference is set to Nothing, even though it held an object before the
        ' call.
        Assert.Null(SteadyRest)
    End Sub

    <Fact>
    Public Sub TheFormKeepsOnlyTheCheckedSteadyRests()
        Dim Setup As Esprit.LatheMachineSetup = Nothing
        Dim Command As Command = _Command(2, Setup)
        _Add(Command, OnTurret)
        Command.WriteESPRITSteadyRests(New List(Of String) From {"SR2"})

        ' The form lists the setup's steady rests and the files in DataFolder.
        Using Form As New SteadyRestSetup(Command, DataFolder)
            Form.Show()
            Dim Items = Form.LstSteadyRest.Items
            ' The setup's steady rest first and checked, then the other file's.
            Assert.Equal({"SR2", "SR1"}, Items.Cast(Of System.Windows.Forms.ListViewItem)().Select(Function(I) I.Text).ToArray())
            Assert.Equal({True, False}, Items.Cast(Of System.Windows.Forms.ListViewItem)().Select(Function(I) I.Checked).ToArray())
            Items(0).Selected = True
            ' Selecting SR2 shows its type by checking the On Turret option.
            Assert.True(Form.RadioOnTurret.Checked)
            Form.cmdDeSelectAll.PerformClick()
            ' After Deselect All, only SR1 is checked.
            Items(1).Checked = True
            Form.CmdContinue.PerformClick()
            ' A successful Continue hides the form.
            Assert.False(Form.Visible)
        End Using
        ' Only the checked SR1 remains in the setup. SR2, written before, is removed.
        Assert.Equal({"SR1"}, Setup.SteadyRests.Select(Function(S) S.Name).ToArray())
        Assert.Equal(espSteadyRestType.espSteadyRestTypeIndependent, Setup.SteadyRests.Item(1).Type)
    End Sub

End Class
