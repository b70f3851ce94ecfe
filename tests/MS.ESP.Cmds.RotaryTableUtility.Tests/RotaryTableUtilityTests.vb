Imports System.Xml.Linq
Imports MS.ESP.Cmds.RotaryTableUtility

''' <summary>
''' The rotary table utility on mill documents of the host stand-in, with the example table and
''' center that its build puts in the host's data folder "RotaryTable".
''' </summary>
Public Class RotaryTableUtilityTests

    ''' <summary>
    ''' Path.Combine is nested so that only its two-argument form is used.
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = Path.Combine(Path.Combine(EspritHost.Host.ProgramFolder, "Data"), "RotaryTable")
    Private Shared ReadOnly Table As String = Path.Combine(DataFolder, "RotaryTable.xml")
    Private Shared ReadOnly Center As String = Path.Combine(DataFolder, "Center.xml")

    ''' <summary>
    ''' The command of a connected add-in on a new mill document, and the folder OnCommand makes.
    ''' </summary>
    Private Shared Function _Command(ByRef Document As Esprit.Document) As Command
        Dim Application As New Esprit.Application
        Dim Connect As New Connect
        Dim Custom As Array = New Object() {}
        Connect.OnConnection(Application, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, Connect, Custom)
        Document = Application.NewDocument()
        ' Makes the "Rotary Tables" temp folder that OnCommand would make. These tests call
        ' Command methods directly, without OnCommand.
        Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Rotary Tables"))
        Return CType(Connect.Commands(0), Command)
    End Function

    ''' <summary>
    ''' Drives the form once it shows; it is closed after in any case, so no test waits on it.
    ''' </summary>
    Private Shared Sub _WhenFormShows(ByVal Drive As Action(Of RotaryTableUtility))
        ' Handler is declared first so the lambda can refer to itself and remove itself from Idle.
        Dim Handler As EventHandler = Nothing
        Handler = Sub(sender, e)
                      Dim Form As RotaryTableUtility = System.Windows.Forms.Application.OpenForms.OfType(Of RotaryTableUtility)().FirstOrDefault(Function(F) F.Visible)
                      If Form Is Nothing Then Return
                      ' Removed before Drive runs, so the form is driven only once, even if Drive
                      ' throws.
                      RemoveHandler System.Windows.Forms.Application.Idle, Handler
                      Try
                          Drive(Form)
                      Finally
                          ' Closes the form if Drive left it open, so the host's run or Initialize
                          ' can return.
                          If Form.Visible Then Form.Close()
                      End Try
                  End Sub
        AddHandler System.Windows.Forms.Application.Idle, Handler
    End Sub

    <Fact>
    Public Sub TheCommandRunOnTheExampleDocumentAddsTheTableAndItsCenterInItsForm()
        Dim Output As String = Path.Combine(Path.GetTempPath(), "RotaryTable" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Enabled As Boolean() = Nothing
        _WhenFormShows(Sub(Form)
                           Form.txtFile.Text = Table
                           Form.cmdAddRotaryTable.PerformClick()
                           ' Captured after the table is added: Add Rotary Table is disabled,
                           ' while Add Center and Delete are enabled.
                           Enabled = {Form.cmdAddRotaryTable.Enabled, Form.cmdAddCenter.Enabled, Form.cmdDelete.Enabled}
                           Form.txtFile.Text = Center
                           Form.cmdAddCenter.PerformClick()
                           Form.cmdClose.PerformClick()
                       End Sub)
        Dim Args As String() = {"--addin", "MS.ESP.Cmds.RotaryTableUtility.Connect", "--open", Path.Combine(EspritHost.Host.ProgramFolder, "RotaryTableMill.xml"),
                                "--run", "Rotary Table Utility", "--save", Output}
        Assert.Equal(0, New EspritHost.Host().Run(Args))

        Assert.Equal({False, True, True}, Enabled)
        Dim CustomTable = XElement.Load(Output).<MillMachineSetup>.<CustomTableDefinition>
        Assert.Equal({"RT_Chuck", "RT_Faceplate", "RT_Center"}, CustomTable.<CustomMachineSolids>.<CustomMachineSolid>.Select(Function(S) S.@Name).ToArray())
        Assert.Equal({"A"}, CustomTable.<CustomMachineAxes>.<CustomMachineAxis>.Select(Function(A) A.@Label).ToArray())
        ' The folder is gone after the run, since closing the document removes it.
        Assert.False(Directory.Exists(Path.Combine(Path.GetTempPath(), "Rotary Tables")))
    End Sub

    <Fact>
    Public Sub TheTableIsAddedOnItsAxisAtItsPlaceAndTheFormDeletesIt()
        Dim Document As Esprit.Document = Nothing
        Dim Command As Command = _Command(Document)
        ' ReadXML loads the table definition that AddRotaryTable then places in the document, so
        ' the two calls must come in this order.
        Command.ReadXML(Table)
        Command.AddRotaryTable()

        Dim CustomTable As Esprit.CustomTable = Document.MillMachineSetup.CustomTableDefinition
        Dim Axis As Esprit.CustomMachineAxis = CustomTable.CustomMachineAxes.Item(1)
        ' Compared as strings: axis A at X -250 and Z 100, with direction Ux 1 and an upper travel
        ' limit of 360.
        Assert.Equal({"A", "-250", "100", "1", "360"}, {Axis.Label, CStr(Axis.X), CStr(Axis.Z), CStr(Axis.Ux), CStr(Axis.UpperTravelLimit)})
        Assert.Equal({"RT_Chuck", "RT_Faceplate"}, CustomTable.CustomMachineSolids.Select(Function(S) S.Name).ToArray())
        ' Every solid hangs on the one axis, and its STL file exists on disk.
        Assert.All(CustomTable.CustomMachineSolids, Sub(S)
                                                       Assert.Same(Axis, S.Axis)
                                                       Assert.True(File.Exists(S.StlFileName))
                                                   End Sub)
        ' The merged solids and their selection sets are gone from the document again.
        Assert.Equal(0, Document.GraphicsCollection.Count)
        Assert.Equal(0, Document.SelectionSets.Count)
        ' Exists reports true once the table is in the document.
        Assert.True(Command.Exists())

        ' Registered before Initialize, which shows the form; the handler clicks Delete and then
        ' closes the form.
        _WhenFormShows(Sub(Form) Form.cmdDelete.PerformClick())
        Call New RotaryTableUtility().Initialize(Command)
        ' Delete removes both solids and the axis, and Exists turns false.
        Assert.Equal(0, CustomTable.CustomMachineSolids.Count)
        Assert.Equal(0, CustomTable.CustomMachineAxes.Count)
        Assert.False(Command.Exists())
    End Sub

    ''' <summary>
    ''' The numbers of a text of numbers separated by spaces, or of an STL file's corners.
    ''' </summary>
    Private Shared Function _Numbers(ByVal Text As String) As Double()
        ' Splits on spaces, dropping empty entries, and parses with the invariant culture. For
        ' example, " 1  2.5 " gives {1, 2.5}.
        Return Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(S) Double.Parse(S, Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    Private Shared Function _Corners(ByVal StlFile As String) As Double()
        ' Keeps the trimmed lines that start with "vertex ", drops that 7-character prefix and
        ' joins them. "vertex 1 2 3" then yields 1, 2, 3 as one flat x, y, z list.
        Return _Numbers(String.Join(" ", File.ReadLines(StlFile).Select(Function(L) L.Trim()).Where(Function(L) L.StartsWith("vertex ")).Select(Function(L) L.Substring(7))))
    End Function

    <Fact>
    Public Sub TheSolidsAreSavedWithTheirTrianglesMovedToTheTableOnTheirAxis()
        Dim Saved As String = Path.Combine(Path.GetTempPath(), "RotaryTable" & Guid.NewGuid().ToString("N") & ".xml")
        ' ChangeExtension turns "RotaryTable….xml" into "RotaryTable….deleted.xml" next to the
        ' saved file.
        Dim Deleted As String = Path.ChangeExtension(Saved, ".deleted.xml")
        Dim Names As String() = {"Chuck", "Faceplate"}
        Dim Written As Double()() = Nothing
        _WhenFormShows(Sub(Form)
                           Form.txtFile.Text = Table
                           Form.cmdAddRotaryTable.PerformClick()
                           ' The STL files are read while the document is open: its close removes their folder.
                           Written = Names.Select(Function(N) _Corners(Directory.GetFiles(Path.Combine(Path.GetTempPath(), "Rotary Tables"), N & "_*.stl").Single())).ToArray()
                           Form.cmdClose.PerformClick()
                       End Sub)
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "MS.ESP.Cmds.RotaryTableUtility.Connect", "--open", Path.Combine(EspritHost.Host.ProgramFolder, "RotaryTableMill.xml"),
                                                   "--run", "Rotary Table Utility", "--save", Saved}))

        ' The table stands at X -250, Z 100.
        Dim Moved As Double()() = Names.Select(Function(N) _Corners(Path.Combine(DataFolder, N & ".stl")).Select(Function(V, I) V + {-250.0, 0.0, 100.0}(I Mod 3)).ToArray()).ToArray()
        ' The STL files written during the session hold the data folder's solids moved by the
        ' table's place.
        Assert.Equal(Moved, Written)
        Dim Solids = XElement.Load(Saved).<MillMachineSetup>.<CustomTableDefinition>.<CustomMachineSolids>.<CustomMachineSolid>
        Assert.Equal(Moved, Solids.Select(Function(S) _Numbers(S.@Triangles)).ToArray())

        ' A second session on the saved document deletes the table: its solids and the axis that carried them.
        _WhenFormShows(Sub(Form) Form.cmdDelete.PerformClick())
        ' The second run opens the document saved by the first, so the deletion works on a table
        ' read back from the file.
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "MS.ESP.Cmds.RotaryTableUtility.Connect", "--open", Saved, "--run", "Rotary Table Utility", "--save", Deleted}))
        Dim CustomTable = XElement.Load(Deleted).<MillMachineSetup>.<CustomTableDefinition>
        Assert.Empty(CustomTable.<CustomMachineSolids>.<CustomMachineSolid>)
        Assert.Empty(CustomTable.<CustomMachineAxes>.<CustomMachineAxis>)
    End Sub

    <Fact>
    Public Sub AMissingFileIsReportedAndReadsNothing()
        Dim Document As Esprit.Document = Nothing
        Dim Command As Command = _Command(Document)
        Dim Missing As String = Path.Combine(DataFolder, "Missing.xml")
        ' Both readers throw with the same message for a file that does not exist.
        Assert.Equal("File is not existing", Assert.ThrowsAny(Of Exception)(Sub() Command.ReadXML(Missing)).Message)
        Assert.Equal("File is not existing", Assert.ThrowsAny(Of Exception)(Sub() Command.ReadCenterXML(Missing)).Message)
        ' AddRotaryTable after only failed reads leaves no table, as Exists shows.
        Command.AddRotaryTable()
        Assert.False(Command.Exists())
    End Sub

End Class
