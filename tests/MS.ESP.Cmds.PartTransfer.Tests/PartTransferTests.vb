''' <summary>
''' The workpiece transfer on the example lathe document, with the example templates that its build
''' puts in the host's data folder "Technology\Part Transfer\TwinSpindleLathe".
''' </summary>
Public Class PartTransferTests

    ''' <summary>
    ''' Every test opens this same example document from the host's program folder, so each one
    ''' starts from the same operations, planes and spindles.
    ''' </summary>
    Private Shared ReadOnly Example As String = Path.Combine(EspritHost.Host.ProgramFolder, "PartTransfer.xml")

    ''' <summary>
    ''' The command of a connected add-in, on the example document.
    ''' </summary>
    Private Shared Function _Command(ByRef Document As Esprit.Document) As Command
        EspritHost.Host.SetInstallFolder()
        Dim Application As New Esprit.Application
        Dim Connect As New Connect
        Dim Custom As Array = New Object() {}
        ' Connects the add-in the way the host does after startup, with an empty custom array;
        ' Commands is filled by this call, so it must come before Commands(0) is read.
        Connect.OnConnection(Application, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, Connect, Custom)
        ' The opened document goes back through ByRef, so the test can inspect the document that
        ' the command changes.
        Document = Application.OpenDocument(Example)
        Return CType(Connect.Commands(0), Command)
    End Function

    Private Shared Function _Value(ByVal Operation As Esprit.Operation, ByVal Name As String) As Object
        ' Returns the named technology parameter's value as Object; the tests compare it with
        ' Double values.
        Return Operation.Technology.Item(Name).Value
    End Function

    <Fact>
    Public Sub TheCommandRunOnTheExampleDocumentAppliesTheTemplateChosenInItsForm()
        ' A new GUID in the name keeps repeated or parallel runs from writing to the same file.
        Dim Output As String = Path.Combine(Path.GetTempPath(), "PartTransfer" & Guid.NewGuid().ToString("N") & ".xml")
        Dim MachineType As String = Nothing, Listed As String() = Nothing, Width As String = Nothing
        Dim Handler As EventHandler = Nothing
        ' Runs on each Idle until a visible PartTransfer form exists; it removes itself before
        ' driving the form, so it drives it only once.
        Handler = Sub(sender, e)
                      Dim Form As PartTransfer = System.Windows.Forms.Application.OpenForms.OfType(Of PartTransfer)().FirstOrDefault(Function(F) F.Visible)
                      If Form Is Nothing Then Return
                      RemoveHandler System.Windows.Forms.Application.Idle, Handler
                      Try
                          MachineType = CStr(Form.cboMachineType.SelectedItem)
                          Listed = Form.lstTemplates.Items.Cast(Of String)().ToArray()
                          ' Picks "Last" before Add is clicked, so the saved document holds only
                          ' that template's operations.
                          Form.lstTemplates.SelectedItem = "Last"
                          Width = Form.txtCutOffWidth.Text
                          Form.cmdAdd.PerformClick()
                      Finally
                          ' Closes the form even if a step above throws, so the host's Run can
                          ' return instead of waiting on the form.
                          If Form.Visible Then Form.Close()
                      End Try
                  End Sub
        AddHandler System.Windows.Forms.Application.Idle, Handler
        Dim Args As String() = {"--addin", "MS.ESP.Cmds.PartTransfer.Connect", "--open", Example, "--run", "Workpiece Transfer", "--save", Output}
        ' Run opens the example, runs the command and saves to Output, and returns 0 when all of
        ' these succeed.
        Assert.Equal(0, New EspritHost.Host().Run(Args))

        Assert.Equal("TwinSpindleLathe", MachineType)
        Assert.Equal({"First", "Last"}, Listed)
        Assert.Equal("3", Width)
        Dim Saved As XElement = XElement.Load(Output)
        Assert.Equal({"Park T2", "Cut Off CUT OFF"}, Saved.<Operation>.Select(Function(O) O.@Name).ToArray())
        Assert.Equal({"G54", "G55"}, Saved.<WorkCoordinate>.Select(Function(W) W.@Name).ToArray())
        ' The G55 plane sits at X -120, the same value as the cut-off's PositionZ in the next
        ' test.
        Assert.Equal("-120", Saved.<Plane>.Single(Function(P) P.@Name = "G55").@X)
    End Sub

    <Fact>
    Public Sub FirstAndLastAddTheirOperationsAndWorkCoordinatesOnce()
        Dim Document As Esprit.Document = Nothing
        Dim Command As Command = _Command(Document)
        Dim MachineTypes As List(Of String) = Nothing
        Command.GetMachineTypeList(MachineTypes)
        Assert.Equal({"TwinSpindleLathe"}, MachineTypes)
        ' The templates are loaded for the document's machine type before either Add, which picks
        ' a template by name from them.
        Command.SetTemplates(Command.GetMachineType())
        Command.Add("First")
        ' After "First", G54 is the active work coordinate; "Last" then makes G55 the active one.
        Assert.Same(Document.WorkCoordinates.Item("G54"), Document.ActiveWorkCoordinate)
        Command.Add("Last")

        Dim Operations As Esprit.Operation() = Document.Operations.ToArray()
        ' Both templates start with "Park T2", so four operations follow from two adds: First adds
        ' the bar feed and Last adds the cut-off.
        Assert.Equal({"Park T2", "Bar Feed BAR STOP", "Park T2", "Cut Off CUT OFF"}, Operations.Select(Function(O) O.Name).ToArray())
        Assert.Equal({2.0, 120.0}, {_Value(Operations(1), "PositionZ"), _Value(Operations(1), "FeedLength")})
        Assert.Equal({-120.0, 3.0, 0.2}, {_Value(Operations(3), "PositionZ"), _Value(Operations(3), "InsertWidth"), _Value(Operations(3), "CornerRadius")})
        ' Each plane appears only once after the two adds, as the test's name states.
        Assert.Equal({"G54", "G55"}, Document.Planes.Cast(Of Esprit.Plane)().Select(Function(P) P.Name).ToArray())
        Dim G55 As Esprit.WorkCoordinate = Document.WorkCoordinates.Item("G55")
        ' Gives a count of 2 work coordinates, number 55 for G55, and -120 for its plane's X.
        Assert.Equal({2, 55, -120}, {Document.WorkCoordinates.Count, G55.NumberStandard, CInt(G55.Plane.X)})
        Assert.Same(G55, Document.ActiveWorkCoordinate)
    End Sub

    <Fact>
    Public Sub TheCommandIsDisabledWithoutASubSpindle()
        Dim Host As New EspritHost.Host()
        EspritHost.Host.SetInstallFolder()
        Assert.True(Host.ConnectAddIn("MS.ESP.Cmds.PartTransfer.Connect"))
        Dim Setup As Esprit.LatheMachineSetup = Host.Application.OpenDocument(Example).LatheMachineSetup
        Assert.True(Host.Application.AddIn.IsCommandEnabled(Host.Application.AddIn.FindCommand("Workpiece Transfer")))
        ' Removing spindle 2 takes away the sub-spindle. The command was enabled just before, so
        ' RunCommand now returns False.
        Setup.Spindles.Remove(2)
        Assert.False(Host.RunCommand("Workpiece Transfer"))
    End Sub

End Class
