Imports System.IO
Imports Xunit

''' <summary>
''' HoleOffset run by the host stand-in: a document with a hole feature of three points on the XY
''' plane and a line at Z 7.5 along X.
''' </summary>
Public Class HoleOffsetTests

    Private Const ProgId As String = "MS.ESP.Cmds.HoleOffset.Connect"
    Private Const CommandName As String = "Hole Offset"

    Private Shared Function _WriteDocument() As String
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "HoleOffset" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Document As XElement = _
            <Document MachiningType="espMill">
                <Plane Key="1" Name="XYZ"/>
                <FeaturePtop Key="2" Name="Holes" Plane="#1">
                    <Points>
                        <Point X="0" Y="0" Z="0"/>
                        <Point X="10" Y="0" Z="0"/>
                        <Point X="10" Y="10" Z="0"/>
                    </Points>
                </FeaturePtop>
                <Line Key="3" X="0" Y="-5" Z="7.5" Ux="1" Uy="0" Uz="0"/>
            </Document>
        Document.Save(FileName)
        Return FileName
    End Function

    Private Shared Function _Run(ParamArray Picks() As String) As XElement
        Dim Input As String = _WriteDocument()
        Dim Output As String = Path.ChangeExtension(Input, ".out.xml")
        Dim Args As New List(Of String) From {"--addin", ProgId, "--open", Input}
        ' Each key becomes a "--pick key" pair. The pairs are queued in the given order and answer
        ' the command's pick prompts one by one.
        For Each Key As String In Picks
            Args.Add("--pick") : Args.Add(Key)
        Next
        Args.AddRange({"--run", CommandName, "--save", Output})
        Assert.Equal(0, New EspritHost.Host().Run(Args.ToArray()))
        Return XElement.Load(Output)
    End Function

    Private Shared Function _PointsZ(ByVal Document As XElement) As Double()
        ' Val reads "." decimals whatever the culture and returns 0 when no number can be read.
        Return Document.<FeaturePtop>.<Points>.<Point>.Select(Function(P) CDbl(Val(P.@Z))).ToArray()
    End Function

    <Fact>
    Public Sub MovesTheHolePointsOntoTheLineAlongTheHoleAxis()
        Dim Document As XElement = _Run("2", "3")
        Assert.Equal({7.5, 7.5, 7.5}, _PointsZ(Document))
        Assert.Equal({"0", "10", "10"}, Document.<FeaturePtop>.<Points>.<Point>.Select(Function(P) P.@X).ToArray())
    End Sub

    <Fact>
    Public Sub CancelledReferencePickEndsTheCommandWithTheDocumentUnchanged()
        ' Only the feature is picked, so the second prompt has no answer and the command ends. All
        ' Z values stay 0.
        Dim Document As XElement = _Run("2")
        Assert.Equal({0.0, 0.0, 0.0}, _PointsZ(Document))
    End Sub

    <Fact>
    Public Sub MovesTheHoleThatFXHoleRecognitionMadeInTheSameSession()
        Dim Input As String = Path.Combine(Path.GetTempPath(), "HoleOffsetFX" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Output As String = Path.ChangeExtension(Input, ".out.xml")
        Dim Document As XElement = _
            <Document MachiningType="espMill" SystemUnit="espUnitMilliMeter">
                <Line Key="1" X="0" Y="-5" Z="7.5" Ux="1" Uy="0" Uz="0"/>
                <CadFiles><CadFile FileName="Plate.stp"><CadFeatures><CadFeature Diameter="6.8" Depth="15" X="10" Y="10" Z="0"/></CadFeatures></CadFile></CadFiles>
            </Document>
        Document.Save(Input)
        ' Recognition adds the plane of the hole's axis (Key 2), then the hole feature (Key 3).
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "MS.ESP.Cmds.FXHoleRecognition.Connect", "--addin", ProgId, "--open", Input,
                                                   "--run", "FX Hole Recognition", "--pick", "3", "--pick", "1", "--run", CommandName, "--save", Output}))
        ' The one recognised hole point is moved to Z 7.5.
        Assert.Equal({7.5}, _PointsZ(XElement.Load(Output)))
    End Sub

    <Fact>
    Public Sub NoOffsetDistanceWithoutAPlane()
        Dim Application As New Esprit.Application
        Dim Document As Esprit.Document = Application.NewDocument()
        Dim PTop As Esprit.FeaturePtop = Document.FeaturePtops.Add(New Esprit.Point(0, 0, 0))
        ' A feature without a plane has no axis, so the factory returns Nothing instead of an
        ' offset strategy.
        Assert.Null(PTopOffsetStrategyFactory.Create(Document, PTop))
    End Sub

    <Fact>
    Public Sub ArcReferenceUsesTheHeightOfItsCentreAlongATiltedAxis()
        Dim Application As New Esprit.Application
        Dim Document As Esprit.Document = Application.NewDocument()
        Dim PTop As Esprit.FeaturePtop = Document.FeaturePtops.Add(New Esprit.Point(0, 0, 0))
        PTop.Plane = Document.Planes.Add("Tilted")
        With PTop.Plane
            ' The axis W is (1, 0, 1) and is not normalised.
            .Wx = 1 : .Wy = 0 : .Wz = 1
        End With
        Dim Arc As New Esprit.Arc With {.X = 4, .Y = 3, .Z = 0, .Radius = 2}
        ' The expected (2, 0, 2) is the origin moved along the unit axis (1,0,1)/√2 by the arc
        ' centre's height on it, 4/√2. The centre's Y 3 and the radius 2 don't affect the result.
        PTopOffsetStrategyFactory.Create(Document, PTop).OffsetPtop(Arc)
        ' Comparison uses 9 decimal places, so rounding left by the square-root scaling doesn't
        ' fail the test.
        Assert.Equal(2.0, PTop.Item(1).X, 9)
        Assert.Equal(0.0, PTop.Item(1).Y, 9)
        Assert.Equal(2.0, PTop.Item(1).Z, 9)
    End Sub

    <Fact>
    Public Sub AnEdgeMovesEachPointToWhereItsAxisMeetsItAndLeavesAPointWhoseAxisMissesIt()
        Dim Application As New Esprit.Application
        Dim Document As Esprit.Document = Application.NewDocument()
        Dim PTop As Esprit.FeaturePtop = Document.FeaturePtops.Add(New Esprit.Point(0, 0, 0))
        ' The second point at X 10 lies outside the segment's X range of -5 to 5.
        PTop.Add(New Esprit.Point(10, 0, 0))
        PTop.Plane = Document.Planes.Add("XYZ")
        ' A segment (what the stand-in intersects) at Z 3 across the first point's axis only.
        Dim Edge As Esprit.Segment = Document.GetSegment(Document.GetPoint(-5, 0, 3), Document.GetPoint(5, 0, 3))
        PTopOffsetStrategyFactory.Create(Document, PTop).OffsetPtop(Edge)
        ' The first point rises to the segment's Z 3. The second point's axis misses the segment,
        ' so it keeps Z 0.
        Assert.Equal({3.0, 0.0}, {PTop.Item(1).Z, PTop.Item(2).Z})
    End Sub

End Class
