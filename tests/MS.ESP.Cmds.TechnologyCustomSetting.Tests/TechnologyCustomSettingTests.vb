''' <summary>
''' The technology service on the example document (a ZaldaNo mill setup whose post is
''' "ZaldaNoPost") with the example custom settings file in the host's data folder.
''' </summary>
Public Class TechnologyCustomSettingTests

    Private Shared ReadOnly Example As String = Path.Combine(EspritHost.Host.ProgramFolder, "CustomSettingsMill.xml")

    ''' <summary>
    ''' Edits the operation's and the tool's technology in the host and gives the captions of their
    ''' fields afterwards, the operation's first.
    ''' </summary>
    Private Shared Function _EditAndGetCaptions(ByVal Document As String) As String()
        Dim Output As String = Path.Combine(Path.GetTempPath(), "CustomSettings" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Args As String() = {"--addin", "MS.ESP.Cmds.TechnologyCustomSettingUtility.Connect", "--open", Document, "--edit", "1", "--edit", "EM10", "--save", Output}
        Assert.Equal(0, New EspritHost.Host().Run(Args))
        Dim Saved As XElement = XElement.Load(Output)
        Return Saved.<Operation>.<Technology>.<Parameters>.<Parameter>.Concat(Saved.<Tools>.<Tool>.<Parameters>.<Parameter>).Select(Function(P) P.@Caption).ToArray()
    End Function

    <Fact>
    Public Sub ATechnologyEditGivesTheFieldsTheCaptionsOfThePostsFile()
        Assert.Equal({"Pocket Entry Dwell", "Chip Breaking Cycle", "Custom Setting 3", "Through-Spindle Coolant"}, _EditAndGetCaptions(Example))
    End Sub

    <Theory>
    <InlineData("ZaldaNoPost.pst", "OtherPost.pst")>
    <InlineData("ZaldaNoProperties", "OtherProperties")>
    Public Sub WithoutAFileOrOffAZaldaNoSetupTheCaptionsStay(ByVal Text As String, ByVal Replacement As String)
        Dim Document As String = Path.Combine(Path.GetTempPath(), "CustomSettings" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(Document, File.ReadAllText(Example).Replace(Text, Replacement))
        Assert.Equal({"Custom Setting 1", "Custom Setting 2", "Custom Setting 3", "Custom Setting 1"}, _EditAndGetCaptions(Document))
    End Sub

    <Fact>
    Public Sub ATechnologyIDListedTwiceInOneSettingIsAnError()
        Dim Xml As New Xml.XmlDocument
        Xml.LoadXml("<OperationPages><CustomSetting Index=""2""><Technology ID=""1036"" ResourceID=""1"" /><Technology ID=""1076,1036"" ResourceID=""2"" /></CustomSetting></OperationPages>")
        Dim Settings As New SortedDictionary(Of Integer, CustomSetting)
        Dim Factory As New OperationCustomSettingsFactory
        Dim Failure As Exception = Assert.ThrowsAny(Of Exception)(Sub() Factory.ReadXML(Xml.DocumentElement, Settings))
        Assert.Equal("Technology ID 1036 is duplexed in Custom Setting 2", Failure.Message)
    End Sub

End Class
