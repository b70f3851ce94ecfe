Imports MS.ESP.Utils.ExMachineDefinition
Imports MS.VB.Utils.BradelinSimData

Public Class ToolModelExchangerTests

    ''' <summary>
    ''' The CodeBase URI, turned into a local path, gives the test assembly's folder; the example
    ''' files lie under "examples" beside it.
    ''' </summary>
    Private Shared ReadOnly _Folder As String = Path.GetDirectoryName(New Uri(GetType(ToolModelExchangerTests).Assembly.CodeBase).LocalPath)
    Private Shared ReadOnly _Lathe As String = Path.Combine(_Folder, "examples", "Lathe.xml")
    Private Shared ReadOnly _Stl As String = Path.Combine(_Folder, "examples", "holder.stl")
    Private Const _ProgId As String = "MS.ESP.Cmds.ToolModelExchanger.Connect"

    ''' <summary>
    ''' Opens the example lathe document with a clean USER folder; with a holder, tool Drill-10
    ''' gets the example holder model in its USER folder.
    ''' </summary>
    Private Shared Function _OpenLathe(ByVal WithHolder As Boolean) As Esprit.Application
        EspritHost.Host.SetInstallFolder()
        ' Deletes the whole ToolModelExchanger USER folder, so folders left by earlier tests can't
        ' affect this one.
        MS.VB.Utils.ExplorerUtilities.FolderEx.Delete(_ToolFolder(""))
        Dim Application As New Esprit.Application
        Application.OpenDocument(_Lathe)
        If WithHolder Then
            ' The holder is added through the machine model and written back to the document
            ' before the application is returned.
            Dim Machine As IMachine = IMachine.Create(Application.Document)
            Dim Tool As ITool = Machine.GetTool("Drill-10")
            Tool.ToolComponents.Add(New ToolHolder(Machine, Tool, _Stl))
            Machine.Write(Application.Document)
        End If
        Return Application
    End Function

    Private Shared Function _ToolFolder(ByVal ToolID As String) As String
        ' An empty ID gives the add-in's root USER folder; any other ID gives that tool's own
        ' folder.
        If ToolID = "" Then Return Path.Combine(MS.ESP.Utils.PathUtilities.PathUtilities.GetUSERFolder(), "ToolModelExchanger")
        Return ITool.GetUSERFieldFolderPath(ToolID)
    End Function

    <Fact>
    Public Sub Simulate_HoldersReachTheSimulationTools()
        _OpenLathe(True)
        Dim Output As String = Path.Combine(_Folder, "simulate.txt")

        ' Simulate writes each tool's holder count and, under each holder, its STL and placement
        ' to the output file.
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", _ProgId, "--open", _Lathe, "--simulate", Output}))

        Dim Lines As String() = File.ReadAllLines(Output)
        Assert.Contains("Drill-10: 1 holder(s)", Lines)
        Assert.Contains("OD-Rough: 0 holder(s)", Lines)
        ' Without an attach position, the holder line right after the tool's line ends with
        ' placement 0, 0, 0.
        Assert.EndsWith(".stl at 0, 0, 0", Lines(Array.IndexOf(Lines, "Drill-10: 1 holder(s)") + 1))
    End Sub

    <Fact>
    Public Sub RenameAndDeleteTool_MoveAndRemoveItsUserFolder()
        _OpenLathe(True)
        Dim Renamed As String = Path.Combine(_Folder, "renamed.xml")

        ' Renaming moves the tool's USER folder, whose component "1" holds ToolComponent.xml.
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", _ProgId, "--open", _Lathe, "--rename-tool", "Drill-10=Drill-11", "--save", Renamed}))
        Assert.False(Directory.Exists(_ToolFolder("Drill-10")))
        Assert.True(File.Exists(Path.Combine(_ToolFolder("Drill-11"), "1", "ToolComponent.xml")))

        ' This run opens the renamed document, so the tool to delete is Drill-11.
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", _ProgId, "--open", Renamed, "--delete-tool", "Drill-11"}))
        Assert.False(Directory.Exists(_ToolFolder("Drill-11")))
    End Sub

    <Fact>
    Public Sub Form_AddsStationModelAndWritesItBack()
        Dim Application As Esprit.Application = _OpenLathe(False)
        Dim Connect As New Connect
        Connect.OnConnection(Application, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, Connect, Nothing)
        Application.OpenDocument(_Lathe)

        Using Form As New ToolModelSetting
            Form.Initialize(CType(Connect.Commands(0), Command))
            Form.Show()
            Dim Tree As TreeView = CType(Form.Controls("TreeMachine"), TreeView)
            ' The third node under the root belongs to station 3, as the StationID assertion at
            ' the end shows.
            Tree.SelectedNode = Tree.Nodes(0).Nodes(2)
            Form.Controls("TextModelPath").Text = _Stl
            CType(Form.Controls("ButtonAddModel"), Button).PerformClick()
            ' The node's text ends in ": holder", after the model file's name.
            Assert.EndsWith(": holder", Tree.Nodes(0).Nodes(2).Text)
            ' OK writes the station model into the document's turret definition.
            CType(Form.Controls("ButtonOK"), Button).PerformClick()
        End Using

        Dim Solids As Esprit.CustomMachineSolids = Application.Document.LatheMachineSetup.Turrets.Item(1).CustomTurretDefinition.CustomMachineSolids
        Assert.Equal(1, Solids.Count)
        ' The one solid sits on station 3.
        Assert.Equal(3, Solids.Item(1).Station.StationID)
    End Sub

    ''' <summary>
    ''' Station 2 gets the example holder (its side-car gives the attach position Main), then its
    ''' tool Drill-10 (length 75) sits on Main and gets the holder and its offset; simulate
    ''' places the holder 75 above the tip.
    ''' </summary>
    <Fact>
    Public Sub Form_GivesToolAHolder_AndSimulatePlacesIt()
        Dim Application As Esprit.Application = _OpenLathe(False)
        Dim Connect As New Connect
        Connect.OnConnection(Application, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, Connect, Nothing)
        Application.OpenDocument(_Lathe)
        Dim Output As String = Path.Combine(_Folder, "simulate-form.txt")

        Using Form As New ToolModelSetting
            Form.Initialize(CType(Connect.Commands(0), Command))
            Form.Show()
            Dim Tree As TreeView = CType(Form.Controls("TreeMachine"), TreeView)
            Dim Add As Button = CType(Form.Controls("ButtonAddModel"), Button)
            Form.Controls("TextModelPath").Text = _Stl
            ' The second node under the root is station 2; the first Add gives it the holder.
            Tree.SelectedNode = Tree.Nodes(0).Nodes(1)
            Add.PerformClick()
            ' The station's first child node is its tool, Drill-10.
            Dim ToolNode As TreeNode = Tree.Nodes(0).Nodes(1).Nodes(0)
            Tree.SelectedNode = ToolNode
            CType(Form.Controls("ComboAttachPosition"), ComboBox).SelectedItem = "Main"
            ' With "Main" chosen, the second Add gives the tool the holder and an offset.
            Add.PerformClick()
            Assert.Equal({"holder", "Offset"}, ToolNode.Nodes.Cast(Of TreeNode).Select(Function(Node) Node.Text))
            CType(Form.Controls("ButtonOK"), Button).PerformClick()
        End Using
        ' OK has written the attach position "Main" to the tool in the document.
        Assert.Equal("Main", IMachine.Create(Application.Document).GetTool("Drill-10").ToolAttachPositionName)

        Assert.Equal(0, New EspritHost.Host().Run({"--addin", _ProgId, "--open", _Lathe, "--simulate", Output}))
        Dim Lines As String() = File.ReadAllLines(Output)
        ' The holder is now placed at Z 75, the tool's length, instead of at 0, 0, 0.
        Assert.EndsWith(".stl at 0, 0, 75", Lines(Array.IndexOf(Lines, "Drill-10: 1 holder(s)") + 1))
    End Sub

    <Fact>
    Public Sub SimDataExport_WritesEachTool()
        Dim Application As Esprit.Application = _OpenLathe(True)
        Dim Output As String = Path.Combine(_Folder, "Lathe.dat")
        Dim Data As New SimData
        For Each Tool As ITool In IMachine.Create(Application.Document).GetTools().Values
            ' Each tool adds its own entries to the shared ToolData before the export writes them
            ' all.
            Tool.SetBradelinTools(Data.ToolData)
        Next
        Data.Export(Output)

        Dim Tools As List(Of XElement) = XDocument.Load(Output).Root.Element("Tools").Elements("Tool").ToList
        ' One Tool element per tool, with IDs in this order.
        Assert.Equal({"Drill-10", "EndMill-12", "OD-Rough"}, Tools.Select(Function(Tool) Tool.Attribute("ID").Value))
        ' Drill-10 is exported with Station 2.
        Assert.Equal("2", Tools(0).Attribute("Station").Value)
        Assert.Equal("holder", Tools(0).Element("Holder").Attribute("Name").Value)
        ' OD-Rough got no holder, so it has no Holder element.
        Assert.Empty(Tools(2).Elements("Holder"))
    End Sub

End Class
