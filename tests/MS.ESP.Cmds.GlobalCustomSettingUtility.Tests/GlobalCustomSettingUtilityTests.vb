Imports System.Windows.Forms

''' <summary>
''' The utility on the example document (a ZaldaNo mill setup whose post is "ZaldaNoPost") with the
''' example custom settings file in the host's data folder.
''' </summary>
Public Class GlobalCustomSettingUtilityTests

    ''' <summary>
    ''' The example document is read from the host's program folder and never written. The disable
    ''' test works on a changed copy.
    ''' </summary>
    Private Shared ReadOnly Example As String = Path.Combine(EspritHost.Host.ProgramFolder, "CustomSettingsMill.xml")

    Private Shared Function _TempFile() As String
        Return Path.Combine(Path.GetTempPath(), "GlobalCustomSetting" & Guid.NewGuid().ToString("N") & ".xml")
    End Function

    ''' <summary>
    ''' Drives the utility's form once it shows: Drive works its controls; the form is closed after
    ''' it in any case, so no test waits on it.
    ''' </summary>
    Private Shared Sub _WhenFormShows(ByVal Drive As Action(Of Form))
        ' Handler is declared before its lambda is assigned, so the lambda can refer to itself in
        ' RemoveHandler.
        Dim Handler As EventHandler = Nothing
        Handler = Sub(sender, e)
                      ' Idle fires many times before the form appears. Until a visible utility
                      ' form exists, the handler returns and waits for the next Idle.
                      Dim Form As Form = System.Windows.Forms.Application.OpenForms.OfType(Of GlobalCustomSettingUtility)().FirstOrDefault(Function(F) F.Visible)
                      If Form Is Nothing Then Return
                      ' The handler is removed before Drive runs, so Idle events raised while
                      ' Drive clicks controls don't drive the form a second time.
                      RemoveHandler System.Windows.Forms.Application.Idle, Handler
                      Try
                          Drive(Form)
                      Finally
                          ' If Drive threw before the OK button was pressed, the form would stay
                          ' open. Closing it here keeps the host run from waiting on it.
                          If Form.Visible Then Form.Close()
                      End Try
                  End Sub
        AddHandler System.Windows.Forms.Application.Idle, Handler
    End Sub

    Private Shared Function _Combo(ByVal Form As Form, ByVal Name As String) As ComboBox
        ' Find with True searches nested containers too. Single throws when the name is missing or
        ' repeated, and CType throws when the control isn't a ComboBox.
        Return CType(Form.Controls.Find(Name, True).Single(), ComboBox)
    End Function

    <Fact>
    Public Sub TheChosenSettingsAreWrittenToTheSetupAndTheExtraSettingGoesIntoTheCLOutputOnly()
        Dim Output As String = _TempFile()
        Dim ClFile As String = _TempFile()
        ' Shown stays Nothing if the form never appeared, so the assertion below fails instead of
        ' passing.
        Dim Shown As Integer() = Nothing
        _WhenFormShows(Sub(Form)
                           Dim Names As String() = {"CustomSetting1", "CustomSetting2", "CustomString1", "ExtraSetting1"}
                           ' The indices are read before any change, so they record what the
                           ' utility loaded from the document. -1 means nothing is selected.
                           Shown = Names.Select(Function(N) _Combo(Form, N).SelectedIndex).ToArray()
                           _Combo(Form, "CustomSetting1").SelectedIndex = 1
                           _Combo(Form, "CustomString1").SelectedIndex = 1
                           _Combo(Form, "ExtraSetting1").SelectedIndex = 1
                           ' OK is clicked only after all three selections have been made.
                           CType(Form.Controls.Find("OK_Button", True).Single(), Button).PerformClick()
                       End Sub)
        ' The post and the save both come after the command run, so the CL file and the saved
        ' document both see the chosen settings.
        Dim Args As String() = {"--addin", "MS.ESP.Cmds.GlobalCustomSettingUtility.Connect", "--open", Example,
                                "--run", "Global Custom Setting Utility", "--post", ClFile, "--save", Output}
        Assert.Equal(0, New EspritHost.Host().Run(Args))

        ' The document's values 0, 0.5 and M08 are the first selections; the extra setting had none.
        Assert.Equal({0, 0, 0, -1}, Shown)
        Dim Setup As XElement = XElement.Load(Output).<MillMachineSetup>.Single()
        ' CustomSetting1 at index 1 becomes "1" and CustomString1 at index 1 becomes "M07".
        ' CustomSetting2 was not touched and keeps "0.5".
        Assert.Equal({"1", "0.5", "M07"}, {Setup.@CustomSetting1, Setup.@CustomSetting2, Setup.@CustomSettingStr1})
        ' Single requires exactly one 5001 parameter in the CL output. It comes from ExtraSetting1
        ' at index 1.
        Dim Code = XElement.Load(ClFile).<Operation>.<Technology>.<Parameters>.<Parameter>.Single(Function(P) P.@ClCode = "5001")
        Assert.Equal({"Chip Conveyor", "1"}, {Code.@Name, Code.@Value})
        ' The extra setting must not be written into the saved document's operations.
        Assert.DoesNotContain("5001", XElement.Load(Output).<Operation>.<Technology>.<Parameters>.<Parameter>.Select(Function(P) P.@ClCode))
    End Sub

    <Fact>
    Public Sub TheUtilityIsDisabledOffAZaldaNoSetup()
        Dim Document As String = _TempFile()
        ' Renaming the marker property means the setup is no longer recognised, so the run below
        ' fails with exit code 1.
        File.WriteAllText(Document, File.ReadAllText(Example).Replace("ZaldaNoProperties", "OtherProperties"))
        Dim Args As String() = {"--addin", "MS.ESP.Cmds.GlobalCustomSettingUtility.Connect", "--open", Document, "--run", "Global Custom Setting Utility"}
        Assert.Equal(1, New EspritHost.Host().Run(Args))
    End Sub

End Class
