Imports System.Windows.Forms

''' <summary>
''' HoleSplit run by the host stand-in on its example document (hole feature 2 of four points);
''' its modeless form is driven through its own controls and closed, after RunCommand or while
''' the host's message loop runs.
''' </summary>
Public Class HoleSplitTests

    Private Const CommandName As String = "Hole Split"

    ''' <summary>
    ''' Runs the command with these picks queued; Drive works the form it shows, which is closed after.
    ''' </summary>
    Private Shared Function _Run(ByVal Drive As Action(Of HoleSplit), ParamArray Picks() As String) As Esprit.Document
        Dim Host As New EspritHost.Host()
        Assert.True(Host.ConnectAddIn("MS.ESP.Cmds.HoleSplit.Connect"))
        ' The example is opened from the program folder. Keys such as "2" refer to its objects.
        Dim Document As Esprit.Document = Host.Application.OpenDocument(Path.Combine(EspritHost.Host.ProgramFolder, "HoleSplit.xml"))
        For Each Key As String In Picks
            ' Queued picks answer the command's prompts in order. With none queued, the pick is
            ' cancelled.
            Host.Application.QueuePick(Key)
        Next
        ' The form is modeless, so RunCommand returns while it is still open. Single fails if the
        ' command showed no form or more than one.
        Assert.True(Host.RunCommand(CommandName))
        Dim Form As HoleSplit = Application.OpenForms.OfType(Of HoleSplit)().Single()
        Try
            Drive(Form)
        Finally
            ' The form is closed with its own button, even when Drive fails. The next line checks
            ' that this button really removes it.
            Form.cmdClose.PerformClick()
        End Try
        Assert.Empty(Application.OpenForms.OfType(Of HoleSplit)())
        Return Document
    End Function

    Private Shared Function _Points(ByVal PTop As Esprit.FeaturePtop) As String()
        Return PTop.Points.Select(Function(P) P.X & " " & P.Y).ToArray()
    End Function

    <Fact>
    Public Sub SplitsTheFeatureTwoAndTwo()
        Dim Document As Esprit.Document = _Run(Sub(Form)
                                                   ' The list holds the feature's 1-based point
                                                   ' numbers, 1 to 4.
                                                   Assert.Equal({1, 2, 3, 4}, Form.LstSet1.Items.Cast(Of Integer)().ToArray())
                                                   ' PerformClick does nothing on a disabled button, so
                                                   ' the later split only happens because moving points
                                                   ' enabled it.
                                                   Assert.False(Form.cmdSplit.Enabled)
                                                   ' SetSelected takes zero-based indices, so 2 and 3
                                                   ' select points 3 and 4.
                                                   Form.LstSet1.SetSelected(2, True)
                                                   Form.LstSet1.SetSelected(3, True)
                                                   Form.cmdToSet2.PerformClick()
                                                   Assert.Equal({3, 4}, Form.LstSet2.Items.Cast(Of Integer)().ToArray())
                                                   Form.cmdSplit.PerformClick()
                                                   ' The form lists what is left in the feature.
                                                   Assert.Equal({1, 2}, Form.LstSet1.Items.Cast(Of Integer)().ToArray())
                                               End Sub, "2")
        Assert.Equal(2, Document.FeaturePtops.Count)
        Dim Original As Esprit.FeaturePtop = Document.FeaturePtops.Item(1)
        Dim Copy As Esprit.FeaturePtop = Document.FeaturePtops.Item(2)
        ' The original feature keeps Key 2 and the first two points. The copy takes points 3 and 4
        ' in their old order.
        Assert.Equal("2", Original.Key)
        Assert.Equal({"Holes", "Holes"}, {Original.Name, Copy.Name})
        Assert.Equal({"0 0", "10 0"}, _Points(Original))
        Assert.Equal({"10 10", "0 10"}, _Points(Copy))
        ' The copy shares the same plane and, below, the same work coordinate, rather than getting
        ' new ones.
        Assert.Same(Original.Plane, Copy.Plane)
        ' The second half is the same counterbored mill hole.
        Assert.Equal({"espFeatureTypeMill", "118", "90", "4", "11"}, {Copy.Type.ToString(), CStr(Copy.BottomAngle), CStr(Copy.ChamferAngle), CStr(Copy.CounterBoreDepth), CStr(Copy.CounterBoreDiameter)})
        Assert.Same(Original.WorkCoordinate, Copy.WorkCoordinate)
    End Sub

    <Fact>
    Public Sub ACancelledPickListsNothingAndLeavesTheDocumentUnchanged()
        Dim Document As Esprit.Document = _Run(Sub(Form)
                                                   ' With the pick cancelled, the list is empty and
                                                   ' Split stays disabled.
                                                   Assert.Equal(0, Form.LstSet1.Items.Count)
                                                   Assert.False(Form.cmdSplit.Enabled)
                                               End Sub)
        Assert.Equal(1, Document.FeaturePtops.Count)
        ' The document still has the one feature with all four points.
        Assert.Equal(4, Document.FeaturePtops.Item(1).Count)
    End Sub

    <Fact>
    Public Sub TheHostRunsTheFormOfTheSelectedFeatureUntilItIsClosedAndSavesTheSplit()
        Dim Output As String = Path.Combine(Path.GetTempPath(), "HoleSplit" & Guid.NewGuid().ToString("N") & ".xml")
        ' The form is worked, as the user works it, while the host's message loop runs.
        Dim Driven As Boolean = False
        ' Idle keeps firing after the form closes. Driven makes the handler work the form only
        ' once.
        Dim Drive As EventHandler = Sub(sender, e)
                                        Dim Form As HoleSplit = Application.OpenForms.OfType(Of HoleSplit)().SingleOrDefault()
                                        ' On early Idle events the command hasn't shown the form
                                        ' yet, so the handler waits.
                                        If Driven OrElse Form Is Nothing Then Return
                                        Driven = True
                                        Form.LstSet1.SetSelected(2, True)
                                        Form.LstSet1.SetSelected(3, True)
                                        Form.cmdToSet2.PerformClick()
                                        Form.cmdSplit.PerformClick()
                                        Form.cmdClose.PerformClick()
                                    End Sub
        AddHandler Application.Idle, Drive
        Try
            ' "--select 2" preselects the feature, so no pick is queued. The save happens only
            ' after the form is closed.
            Assert.Equal(0, New EspritHost.Host().Run({"--addin", "MS.ESP.Cmds.HoleSplit.Connect", "--open", Path.Combine(EspritHost.Host.ProgramFolder, "HoleSplit.xml"),
                                                       "--select", "2", "--run", CommandName, "--save", Output}))
        Finally
            RemoveHandler Application.Idle, Drive
            ' Any form left open by a failure is closed, so it can't leak into the next test.
            For Each Form As HoleSplit In Application.OpenForms.OfType(Of HoleSplit)().ToList()
                Form.Close()
            Next
        End Try
        Assert.True(Driven)
        ' Each feature's points are joined with "|": the original keeps points 1 and 2, and the
        ' new feature has points 3 and 4.
        Assert.Equal({"0 0|10 0", "10 10|0 10"}, XElement.Load(Output).<FeaturePtop>.Select(Function(F) String.Join("|", F.<Points>.<Point>.Select(Function(P) P.@X & " " & P.@Y))).ToArray())
    End Sub

End Class
