Imports System.IO
Imports Xunit

''' <summary>
''' FXHoleRecognition run by the host stand-in on documents with one CAD file of hole features.
''' </summary>
Public Class FXHoleRecognitionTests

    Private Const ProgId As String = "MS.ESP.Cmds.FXHoleRecognition.Connect"
    Private Const CommandName As String = "FX Hole Recognition"

    ''' <summary>
    ''' Runs the command on a document of the unit with a CAD hole feature of each diameter; the
    ''' saved hole features.
    ''' </summary>
    Private Shared Function _Run(ByVal Unit As String, ParamArray Diameters() As Double) As XElement()
        Return _Run(Unit, Diameters.Select(Function(D) <CadFeature Diameter=<%= D %> Depth="10" X=<%= D %> Y="0" Z="0"/>))
    End Function

    ''' <summary>
    ''' Runs the command, after these host options, on a document of the unit with these CAD
    ''' features; the saved hole features.
    ''' </summary>
    Private Shared Function _Run(ByVal Unit As String, ByVal Features As IEnumerable(Of XElement), ParamArray Options() As String) As XElement()
        Dim Input As String = Path.Combine(Path.GetTempPath(), "FXHoles" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Output As String = Path.ChangeExtension(Input, ".out.xml")
        Dim Document As XElement = <Document MachiningType="espMill" SystemUnit=<%= Unit %>>
                                       <CadFiles><CadFile FileName="Part.stp"><CadFeatures><%= Features %></CadFeatures></CadFile></CadFiles>
                                   </Document>
        Document.Save(Input)
        Dim Args As New List(Of String) From {"--addin", ProgId, "--open", Input}
        Args.AddRange(Options)
        Args.AddRange({"--run", CommandName, "--save", Output})
        _RunCommand(Function() New EspritHost.Host().Run(Args.ToArray()) = 0)
        Return XElement.Load(Output).<FeaturePtop>.ToArray()
    End Function

    ''' <summary>
    ''' Runs the command; a message box it shows is closed at once and fails the test.
    ''' </summary>
    Private Shared Sub _RunCommand(ByVal Run As Func(Of Boolean))
        Dim Shown As New List(Of String)
        ' Without a display (Mono) a message box throws instead of waiting, and forms can't be watched.
        If Environment.GetEnvironmentVariable("DISPLAY") Is Nothing Then Assert.True(Run()) : Return
        Dim Handler As EventHandler = Sub(sender, e)
                                          For Each Form As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
                                              Shown.Add(Form.Text) : Form.Close()
                                          Next
                                      End Sub
        AddHandler System.Windows.Forms.Application.Idle, Handler
        Try
            Assert.True(Run())
        Finally
            RemoveHandler System.Windows.Forms.Application.Idle, Handler
        End Try
        Assert.Empty(Shown)
    End Sub

    Private Shared Function _Thread(ByVal PTop As XElement) As String()
        Return PTop.<CustomProperties>.<CustomPropertyClass>.Select(Function(P) P.@Name & "=" & P.@Value).ToArray()
    End Function

    <Fact>
    Public Sub HolesInTheMillimetreRangeBecomeHoleFeaturesWithTheirThread()
        Dim Holes As XElement() = _Run("espUnitMilliMeter", 6.8, 120)
        Assert.Equal({"6.8"}, Holes.Select(Function(H) H.@Diameter).ToArray())
        Assert.Equal({"ThreadName=M8x1.25", "ThreadSize=8", "ThreadPitch=1.25"}, _Thread(Holes(0)))
    End Sub

    <Fact>
    Public Sub InAnInchDocumentTheRangeIsZeroToFourAndUnmappedHolesGetNoThread()
        Dim Holes As XElement() = _Run("espUnitInch", 0.201, 3.5, 5)
        Assert.Equal({"0.201", "3.5"}, Holes.Select(Function(H) H.@Diameter).ToArray())
        Assert.Equal({"ThreadName=1/4-20 UNC", "ThreadSize=0.25", "ThreadPitch=0.05"}, _Thread(Holes(0)))
        Assert.Empty(_Thread(Holes(1)))
    End Sub

    <Fact>
    Public Sub ASelectedCylindricalFaceLimitsRecognitionToItsFeatureAndPattern()
        Dim Holes As XElement() = _Run("espUnitMilliMeter", {
            <CadFeature Diameter="5" Depth="10" X="0" Pattern="A">
                <Faces><SolidFace Key="F1"><SolidSurface SurfaceType="geoSurfaceCylinder"/></SolidFace></Faces>
            </CadFeature>,
            <CadFeature Diameter="5" Depth="10" X="10" Pattern="A"/>,
            <CadFeature Diameter="5" Depth="10" X="20"/>}, "--select", "F1")
        Assert.Equal(2, Holes.Length)
        Assert.Equal({"ThreadName=M6x1", "ThreadSize=6", "ThreadPitch=1"}, _Thread(Holes(1)))
    End Sub

End Class
