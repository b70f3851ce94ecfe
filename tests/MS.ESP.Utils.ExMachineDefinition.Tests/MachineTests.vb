Imports MS.ESP.Utils.ExMachineDefinition

Public Class MachineTests

    Private Shared ReadOnly _Folder As String = Path.GetDirectoryName(New Uri(GetType(MachineTests).Assembly.CodeBase).LocalPath)

    ''' <summary>
    ''' Opens the example lathe document (two turrets, three tools) with a clean USER folder.
    ''' </summary>
    Friend Shared Function OpenLathe() As Esprit.Document
        EspritHost.Host.SetInstallFolder()
        MS.VB.Utils.ExplorerUtilities.FolderEx.Delete(Path.Combine(MS.ESP.Utils.PathUtilities.PathUtilities.GetUSERFolder(), "ToolModelExchanger"))
        Return New Esprit.Application().OpenDocument(Path.Combine(_Folder, "examples", "Lathe.xml"))
    End Function

    ''' <summary>
    ''' The example side-car gives a Main shift only: a missing shift is no offset.
    ''' </summary>
    <Fact>
    Public Sub AddModel_SideCarWithoutSubShift_GivesNoSub()
        Dim Station As IStation = IMachine.Create(OpenLathe()).Heads(1).Stations(3)

        Station.AddModel(Path.Combine(_Folder, "examples", "holder.stl"))

        Assert.Equal({"Main"}, Station.ToolAttachPositions.Keys)
    End Sub

    <Fact>
    Public Sub Create_FindsHeadsStationsAndTools_AndWriteStoresStationModel()
        Dim Document As Esprit.Document = OpenLathe()
        Dim Machine As IMachine = IMachine.Create(Document)

        Assert.Equal(2, Machine.Heads.Count)
        Assert.True(Machine.Heads(1).IsTurret)
        Assert.False(Machine.Heads(2).IsTurret)
        Assert.Equal(4, Machine.Heads(1).Stations.Count)
        Assert.IsType(Of MillStation)(Machine.Heads(1).Stations(3))
        Assert.Equal({"Drill-10", "EndMill-12", "OD-Rough"}, Machine.GetTools().Keys)
        Assert.Equal(2, Machine.GetHead("EndMill-12").HeadID)
        Assert.Equal(75.0, CType(Machine.GetTool("Drill-10"), IMillTool).ToolLength)
        Assert.Equal(ITool.Types.TurningTool, Machine.GetTool("OD-Rough").Type)

        Machine.Heads(1).Stations(3).AddModel(Path.Combine(_Folder, "examples", "holder.stl"))
        Machine.Write(Document)

        Dim Solids As Esprit.CustomMachineSolids = Document.LatheMachineSetup.Turrets.Item(1).CustomTurretDefinition.CustomMachineSolids
        Assert.Equal(1, Solids.Count)
        Assert.Equal(3, Solids.Item(1).Station.StationID)
        Assert.Equal("holder", Solids.Item(1).Name)
        ' Read again: the model comes back from the document, the attach positions from the USER folder.
        Dim Station As IStation = IMachine.Create(Document).Heads(1).Stations(3)
        Assert.Equal("holder", Station.Model.Name)
        Assert.Equal(-40.0, Station.GetToolAttachPosition("Main").Z, 6)
    End Sub

End Class
