Imports System.IO
Imports Xunit

''' <summary>
''' MillingWorkCoordinates run by the host stand-in: a document with a base work coordinate 54 and
''' operations on it and on 682 coordinates over it, opened and then output to CL.
''' </summary>
Public Class MillingWorkCoordinatesTests

    Private Shared ReadOnly Base As XElement = _
        <WorkCoordinate Key="1" NumberStandard="54" NumberAdditional="0" XOffset="100" YOffset="50" ZOffset="20">
            <WorkPlane/>
        </WorkCoordinate>

    Private Shared Function _Operation(ByVal Key As Integer, ByVal WorkCoordinateKey As Integer, Optional ByVal Suppress As Boolean = False) As XElement
        Return <Operation Key=<%= Key %> WorkCoordinate=<%= "#" & WorkCoordinateKey %> Suppress=<%= Suppress.ToString().ToLower() %>>
                   <Technology _type="EspritTechnology.Technology" TechnologyType="espMillTurnPocketing"/>
               </Operation>
    End Function

    ''' <summary>Opens the document, outputs it to CL and returns each operation's codes 4032-4036.</summary>
    Private Shared Function _Post(ByVal ParamArray Objects() As XElement) As List(Of Double())
        Dim Input As String = Path.Combine(Path.GetTempPath(), "MillingWorkCoordinates" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Output As String = Path.ChangeExtension(Input, ".cl.xml")
        Call <Document MachiningType="espMill"><%= Base %><%= Objects %></Document>.Save(Input)
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "MillingWorkCoordinatesZaldaNo.Connect", "--open", Input, "--post", Output}))
        Return XElement.Load(Output).<Operation>.Select(Function(O) _
            Enumerable.Range(4032, 5).Select(Function(Code) _
                O.<Technology>.<Parameters>.<Parameter>.Where(Function(P) P.@ClCode = Code.ToString()).Select(Function(P) Double.Parse(P.@Value, Globalization.CultureInfo.InvariantCulture)).DefaultIfEmpty(Double.NaN).First()).ToArray()).ToList()
    End Function

    <Fact>
    Public Sub Operation682GetsTheCompoundOffsetsFromItsBase54()
        Dim Codes As List(Of Double()) = _Post(
            <WorkCoordinate Key="2" NumberStandard="54" NumberAdditional="682" XOffset="110" YOffset="45" ZOffset="30">
                <WorkPlane X="5"/>
            </WorkCoordinate>,
            _Operation(3, 1), _Operation(4, 2))
        Assert.Equal({0.0, 0, 0, 0, 0}, Codes(0))
        Assert.Equal({0.0, 15, -5, 10, 1}, Codes(1))
    End Sub

    <Fact>
    Public Sub SuppressedTiltedOperationLastTakesNoSlot()
        Dim Codes As List(Of Double()) = _Post(
            <WorkCoordinate Key="2" NumberStandard="54" NumberAdditional="682">
                <WorkPlane Ux="0.6" Uy="0.8" Vx="-0.8" Vy="0.6"/>
            </WorkCoordinate>,
            _Operation(3, 1), _Operation(4, 2, Suppress:=True))
        Assert.Equal({0.0, 0, 0, 0, 0}, Codes(0))
    End Sub

    <Fact>
    Public Sub OperationTurnedOnEveryAxisAtTheReferenceOriginIsCase0()
        Dim Codes As List(Of Double()) = _Post(
            <WorkCoordinate Key="2" NumberStandard="54" NumberAdditional="682"><WorkPlane X="5"/></WorkCoordinate>,
            <WorkCoordinate Key="3" NumberStandard="54" NumberAdditional="682">
                <WorkPlane X="5" Ux="0" Uy="1" Vy="0" Vz="1" Wx="1" Wz="0"/>
            </WorkCoordinate>,
            _Operation(4, 2), _Operation(5, 3))
        Assert.Equal({0.0, -95, -50, -20, 1}, Codes(1))
    End Sub

End Class
