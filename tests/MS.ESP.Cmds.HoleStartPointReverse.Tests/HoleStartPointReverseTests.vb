''' <summary>
''' HoleStartPointReverse run by the host stand-in on its example document: hole feature 2 (two
''' points, depth 10) on plane 1 (W = +Z), work coordinates 3 (Top) and 4 (Bottom, W = -Z).
''' </summary>
Public Class HoleStartPointReverseTests

    Private Const ProgId As String = "MS.ESP.Cmds.HoleStartPointReverse.Connect"
    Private Const CommandName As String = "Hole Start Point Reverse"
    ''' <summary>
    ''' The shared example file is only read. Every run saves to its own temp file.
    ''' </summary>
    Private Shared ReadOnly Example As String = Path.Combine(EspritHost.Host.ProgramFolder, "HoleStartPointReverse.xml")

    Private Shared Function _Run(ParamArray Picks() As String) As XElement
        Dim Output As String = Path.Combine(Path.GetTempPath(), "HoleStartPointReverse" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Args As New List(Of String) From {"--addin", ProgId, "--open", Example}
        For Each Key As String In Picks
            Args.Add("--pick") : Args.Add(Key)
        Next
        Args.AddRange({"--run", CommandName, "--save", Output})
        Assert.Equal(0, New EspritHost.Host().Run(Args.ToArray()))
        Return XElement.Load(Output)
    End Function

    <Fact>
    Public Sub AddsTheReversedFeatureOnAReversedPlaneAndItsWorkCoordinate()
        Dim Document As XElement = _Run("2")
        Dim Reversed As XElement = Document.<FeaturePtop>.Single(Function(F) F.@Name = "Holes_Reversed")
        ' X and Y are kept, and Z moves from the hole start down by the depth 10 along W = +Z, to
        ' -10.
        Assert.Equal({"0 0 -10", "20 0 -10"}, Reversed.<Points>.<Point>.Select(Function(P) P.@X & " " & P.@Y & " " & P.@Z).ToArray())
        ' Depth and diameter are copied. The reversed feature takes work coordinate 4, the Bottom
        ' one.
        Assert.Equal({"10", "6", "#4"}, {Reversed.@Depth, Reversed.@Diameter, Reversed.@WorkCoordinate})
        ' The reversed feature's Plane attribute is "#" plus a plane Key, which is how the added
        ' plane is found.
        Dim Plane As XElement = Document.<Plane>.Single(Function(P) "#" & P.@Key = Reversed.@Plane)
        ' U is kept while V and W are negated, which turns the plane over. Its origin Z of -10
        ' matches the new start points.
        Assert.Equal({"1 0 0", "0 -1 0", "0 0 -1", "-10"}, {Plane.@Ux & " " & Plane.@Uy & " " & Plane.@Uz, Plane.@Vx & " " & Plane.@Vy & " " & Plane.@Vz,
                                                            Plane.@Wx & " " & Plane.@Wy & " " & Plane.@Wz, Plane.@Z})
    End Sub

    <Fact>
    Public Sub ACancelledPickLeavesTheDocumentUnchanged()
        ' With no pick queued, the command adds neither a feature nor a plane.
        Dim Document As XElement = _Run()
        Assert.Equal({"Holes"}, Document.<FeaturePtop>.Select(Function(F) F.@Name).ToArray())
        Assert.Single(Document.<Plane>)
    End Sub

    <Fact>
    Public Sub APreSelectedFeatureKeepsItsCadFeatureAndTakesAnExistingReversedPlane()
        Dim Host As New EspritHost.Host()
        Assert.True(Host.ConnectAddIn(ProgId))
        Dim Document As Esprit.Document = Host.Application.OpenDocument(Example)
        ' A plane facing -Z already exists before the run. The command must reuse it instead of
        ' adding another.
        Dim Below As Esprit.Plane = Document.Planes.Add("Below")
        Below.Wz = -1
        Dim PTop As Esprit.FeaturePtop = Document.FeaturePtops.Item(1)
        ' This custom property must be carried over to the reversed feature.
        PTop.CustomProperties.Add("CAD Feature", "CAD Feature", EspritConstants.espPropertyType.espPropertyTypeText, "Hole 1")
        ' Preselecting the feature means no pick prompt needs an answer.
        Host.Select(PTop.Key)

        Assert.True(Host.RunCommand(CommandName))
        Dim Reversed As Esprit.FeaturePtop = Document.FeaturePtops.Item(2)
        Assert.Same(Below, Reversed.Plane)
        Assert.Equal("Hole 1", Reversed.CustomProperties.Item("CAD Feature").Value)
        ' Exactly one feature is added: the reversed copy.
        Assert.Equal(2, Document.FeaturePtops.Count)
        Host.Exit()
    End Sub

End Class
