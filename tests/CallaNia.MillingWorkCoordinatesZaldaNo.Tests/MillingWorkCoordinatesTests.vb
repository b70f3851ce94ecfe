Imports System.IO
Imports Xunit

''' <summary>
''' MillingWorkCoordinates run by the host stand-in: a document with a base work coordinate 54 and
''' operations on it and on 682 coordinates over it, opened and then output to CL.
''' </summary>
Public Class MillingWorkCoordinatesTests

    ''' <summary>
    ''' Key 1 is the base 54 with no additional number and an empty work plane. _Document puts it
    ''' first in every document, so operations can refer to it as "#1".
    ''' </summary>
    Private Shared ReadOnly Base As XElement = _
        <WorkCoordinate Key="1" NumberStandard="54" NumberAdditional="0" XOffset="100" YOffset="50" ZOffset="20">
            <WorkPlane/>
        </WorkCoordinate>

    Private Shared Function _Operation(ByVal Key As Integer, ByVal WorkCoordinateKey As Integer, Optional ByVal Suppress As Boolean = False) As XElement
        ' Suppress is written as lower-case "true" or "false", and the coordinate reference as "#"
        ' plus its Key, the same form the Feature reference takes.
        Return <Operation Key=<%= Key %> WorkCoordinate=<%= "#" & WorkCoordinateKey %> Suppress=<%= Suppress.ToString().ToLower() %>>
                   <Technology _type="EspritTechnology.Technology" TechnologyType="espMillTurnPocketing"/>
               </Operation>
    End Function

    ''' <summary>Writes a document of the base and these objects; its file.</summary>
    Private Shared Function _Document(ByVal ParamArray Objects() As XElement) As String
        ' A GUID name keeps parallel tests apart. Callers derive the output and saved files from
        ' this path with ChangeExtension.
        Dim Input As String = Path.Combine(Path.GetTempPath(), "MillingWorkCoordinates" & Guid.NewGuid().ToString("N") & ".xml")
        Call <Document MachiningType="espMill"><%= Base %><%= Objects %></Document>.Save(Input)
        Return Input
    End Function

    ''' <summary>Runs the host with the add-in and these options.</summary>
    Private Shared Sub _Host(ByVal ParamArray Options() As String)
        ' The add-in comes first and the options follow in the order given, so "--open" always
        ' comes before "--post" or "--save".
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "MillingWorkCoordinatesZaldaNo.Connect"}.Concat(Options).ToArray()))
    End Sub

    ''' <summary>Opens the document, outputs it to CL and returns each operation's codes 4032-4036.</summary>
    Private Shared Function _Post(ByVal ParamArray Objects() As XElement) As List(Of Double())
        Dim Input As String = _Document(Objects)
        Dim Output As String = Path.ChangeExtension(Input, ".cl.xml")
        _Host("--open", Input, "--post", Output)
        Return _Codes(Output)
    End Function

    ''' <summary>Each operation's codes 4032-4036 in a CL output or a saved document.</summary>
    Private Shared Function _Codes(ByVal FileName As String) As List(Of Double())
        ' Enumerable.Range(4032, 5) yields 4032 to 4036. A code an operation lacks becomes NaN
        ' rather than throwing, so the array comparison fails and shows which slot is empty. The
        ' invariant culture parses "." decimals whatever the machine's locale.
        Return XElement.Load(FileName).<Operation>.Select(Function(O) _
            Enumerable.Range(4032, 5).Select(Function(Code) _
                O.<Technology>.<Parameters>.<Parameter>.Where(Function(P) P.@ClCode = Code.ToString()).Select(Function(P) Double.Parse(P.@Value, Globalization.CultureInfo.InvariantCulture)).DefaultIfEmpty(Double.NaN).First()).ToArray()).ToList()
    End Function

    <Fact>
    Public Sub Operation682GetsTheCompoundOffsetsFromItsBase54()
        ' Operation 3 is on the base itself and gets all zeros. For operation 4, 15, -5 and 10 are
        ' the 682 offsets minus the base's (110-100, 45-50, 30-20), with the work plane's X 5
        ' added to X.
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
        ' U (0.6, 0.8) and V (-0.8, 0.6) turn the plane in XY. Only operation 3 is checked: the
        ' suppressed operation 4 must leave it at zeros.
        Dim Codes As List(Of Double()) = _Post(
            <WorkCoordinate Key="2" NumberStandard="54" NumberAdditional="682">
                <WorkPlane Ux="0.6" Uy="0.8" Vx="-0.8" Vy="0.6"/>
            </WorkCoordinate>,
            _Operation(3, 1), _Operation(4, 2, Suppress:=True))
        Assert.Equal({0.0, 0, 0, 0, 0}, Codes(0))
    End Sub

    <Fact>
    Public Sub OperationTurnedOnEveryAxisAtTheReferenceOriginIsCase0()
        ' Coordinate 3 has every axis of its plane permuted. The expected -95, -50 and -20 are the
        ' base's 100, 50 and 20 negated, with the plane's X 5 added to X (5-100).
        Dim Codes As List(Of Double()) = _Post(
            <WorkCoordinate Key="2" NumberStandard="54" NumberAdditional="682"><WorkPlane X="5"/></WorkCoordinate>,
            <WorkCoordinate Key="3" NumberStandard="54" NumberAdditional="682">
                <WorkPlane X="5" Ux="0" Uy="1" Vy="0" Vz="1" Wx="1" Wz="0"/>
            </WorkCoordinate>,
            _Operation(4, 2), _Operation(5, 3))
        Assert.Equal({0.0, -95, -50, -20, 1}, Codes(1))
    End Sub

    <Fact>
    Public Sub ADocumentSavedWithItsCodesOpensAndIsOutputAgain()
        ' This is the first test's document, but it goes through a save and a second host run, so
        ' the codes must survive in the saved file.
        Dim Input As String = _Document(
            <WorkCoordinate Key="2" NumberStandard="54" NumberAdditional="682" XOffset="110" YOffset="45" ZOffset="30">
                <WorkPlane X="5"/>
            </WorkCoordinate>,
            _Operation(3, 1), _Operation(4, 2))
        Dim Saved As String = Path.ChangeExtension(Input, ".saved.xml")
        Dim Output As String = Path.ChangeExtension(Input, ".cl.xml")
        ' Two separate Host objects are used, so the second run only has what the saved file
        ' carries.
        _Host("--open", Input, "--save", Saved)
        _Host("--open", Saved, "--post", Output)
        ' The values are the same as in the direct post of the first test.
        Assert.Equal({0.0, 15, -5, 10, 1}, _Codes(Output)(1))
    End Sub

    <Fact>
    Public Sub EachDocumentOpenedInOneSessionGetsItsOwnCodes()
        ' The first document has a base 55; the second one's 682 coordinate on 55 has none.
        Dim First As String = _Document(
            <WorkCoordinate Key="2" NumberStandard="55" NumberAdditional="0" XOffset="300" YOffset="120" ZOffset="40"><WorkPlane/></WorkCoordinate>,
            _Operation(3, 2))
        ' _Document also gives this document the base 54, but its 682 coordinate is on 55.
        Dim Second As String = _Document(
            <WorkCoordinate Key="2" NumberStandard="55" NumberAdditional="682" XOffset="110" YOffset="45" ZOffset="30"><WorkPlane X="5"/></WorkCoordinate>,
            _Operation(3, 1), _Operation(4, 2))
        Dim Saved As String = Path.ChangeExtension(Second, ".saved.xml")
        ' Both documents open in one Run. Index 1 is operation 4, which only the second document
        ' has, so what is saved here is the second document.
        _Host("--open", First, "--open", Second, "--save", Saved)
        ' Zeros show that the 55 base from the first document was not used for the second.
        Assert.Equal({0.0, 0, 0, 0, 0}, _Codes(Saved)(1))
    End Sub

End Class
