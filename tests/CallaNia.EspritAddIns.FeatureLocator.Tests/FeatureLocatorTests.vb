Imports System.IO
Imports Xunit

''' <summary>
''' FeatureLocator run by the host stand-in: CL output of a document with one operation on a
''' feature chain of one segment.
''' </summary>
Public Class FeatureLocatorTests

    Private Shared Function _Post(ByVal TechnologyType As String, ByVal Segment As XElement) As XElement
        ' The GUID keeps temp files from separate runs apart. ChangeExtension replaces only the
        ' last ".xml", so the CL output sits beside the input as "...cl.xml".
        Dim Input As String = Path.Combine(Path.GetTempPath(), "FeatureLocator" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Output As String = Path.ChangeExtension(Input, ".cl.xml")
        ' The operation refers to the chain by "#1", which is the chain's Key, so its feature is
        ' this one segment. Only TechnologyType changes between tests.
        Dim Document As XElement = _
            <Document MachiningType="espTurn">
                <FeatureChain Key="1" Name="Groove">
                    <Elements><%= Segment %></Elements>
                </FeatureChain>
                <Operation Key="2" Name="Profile" Feature="#1">
                    <Technology _type="EspritTechnology.Technology" TechnologyType=<%= TechnologyType %>/>
                </Operation>
            </Document>
        Document.Save(Input)
        ' Exit code 0 is required before the CL file that the next line loads is read.
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "FeatureLocator.Connect", "--open", Input, "--post", Output}))
        Return XElement.Load(Output)
    End Function

    Private Shared Function _Codes(ByVal Clfile As XElement) As Dictionary(Of String, String)
        ' ToDictionary throws if a ClCode appears twice. An operation without parameters gives an
        ' empty dictionary, which the last test relies on.
        Return Clfile.<Operation>.<Technology>.<Parameters>.<Parameter>.ToDictionary(Function(P) P.@ClCode, Function(P) P.@Value)
    End Function

    <Fact>
    Public Sub LatheMillProfileGetsTheChainsDirectionAndPositionAtClOutput()
        ' The segment runs from X 5 to X 1 at Y 2. The expected 4007, 4005 and 4004 equal, in
        ' order, the signs of its X step (-4), its Y step (0) and its Y (2).
        Dim Codes = _Codes(_Post("espLatheMillProfile", <Segment XStart="5" YStart="2" ZStart="0" XEnd="1" YEnd="2" ZEnd="0"/>))
        Assert.Equal("-1", Codes("4007"))
        Assert.Equal("0", Codes("4005"))
        Assert.Equal("1", Codes("4004"))
    End Sub

    <Fact>
    Public Sub ChainBelowTheCentreRisingAlongYIsBelowWithDirectionX()
        ' Here the X step is 0, the Y step is +3 and Y is negative, giving 0, 1 and -1 in the same
        ' order as the first test.
        Dim Codes = _Codes(_Post("espMillChamfer", <Segment XStart="3" YStart="-4" ZStart="0" XEnd="3" YEnd="-1" ZEnd="0"/>))
        Assert.Equal("0", Codes("4007"))
        Assert.Equal("1", Codes("4005"))
        Assert.Equal("-1", Codes("4004"))
    End Sub

    <Fact>
    Public Sub OtherTechnologiesAreOutputWithoutTheCodes()
        ' This is the first test's segment, but with this technology type no parameter is written.
        Assert.Empty(_Codes(_Post("espMillTurnPocketing", <Segment XStart="5" YStart="2" ZStart="0" XEnd="1" YEnd="2" ZEnd="0"/>)))
    End Sub

End Class
