Imports Xunit
Imports CallaNia.AnnexLibraries.EspritAnnex

' The library keeps one host application and document for the process (EspritManager), so the
' test classes of this assembly run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Saved suppression configurations (ConfigurationManager) on a document the host opens, the
''' start renumbering of point features (FeatureUtilities.ChangeStartElement), reversible
''' feature chains, and the output window's font.
''' </summary>
Public Class ConfigurationAndFeatureTests

    ''' <summary>Opens a document with two operations (the second suppressed) through the host.</summary>
    Private Shared Function OpenDocumentWithTwoOperations() As Esprit.Document
        ' The same temp file is rewritten on every call, so each test starts from two fresh
        ' operations whatever an earlier test saved.
        Dim fileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "ConfigurationManagerTests.esp")
        Dim technology As String = "<Technology _type=""EspritTechnology.Technology"" />"
        ' Keys 11 and 12 with Suppress false and true give the first and second operations the
        ' states the tests compare against.
        IO.File.WriteAllText(fileName, "<Document><PartOperation Key=""11"" Suppress=""false"">" & technology & "</PartOperation>" &
                                       "<PartOperation Key=""12"" Suppress=""true"">" & technology & "</PartOperation></Document>")
        ' An application EspritManager already holds is reused; a new one is created only when
        ' there is none.
        Dim app As Esprit.Application = If(EspritManager.Application, New Esprit.Application())
        ' The returned manager is not kept; the call is made before the document is opened.
        EspritAnnexManager.GetEspritAnnexManager(app)
        Return app.OpenDocument(fileName)
    End Function

    <Fact>
    Public Sub SavedConfigurationIsListedAndRecalled()
        Dim document As Esprit.Document = OpenDocumentWithTwoOperations()
        ' PartOperations is indexed from 1, so index 1 is the operation with Key 11.
        Dim first As Esprit.PartOperation = document.PartOperations(1)
        Dim second As Esprit.PartOperation = document.PartOperations(2)

        ConfigurationManager.SaveConfiguration("Setup")
        Assert.Contains("Setup", ConfigurationManager.GetSavedConfigurationNames())
        Assert.True(ConfigurationManager.SavedConfigurationExists("Setup"))
        ' A second save under a name already taken, with True, gets the suffix 1, so both Setup
        ' and Setup1 are now saved.
        Assert.Equal("Setup1", ConfigurationManager.SaveConfiguration("Setup", True).Name)

        ' Both states are inverted so that activating can be seen restoring the saved pattern of
        ' unsuppressed first and suppressed second.
        first.Suppress = True
        second.Suppress = False
        ConfigurationManager.ActivateSavedConfiguration("Setup")
        Assert.False(first.Suppress)
        Assert.True(second.Suppress)

        ConfigurationManager.RemoveSavedConfiguration("Setup1")
        ' After removing Setup1, the name list holds exactly Setup.
        Assert.Equal({"Setup"}, ConfigurationManager.GetSavedConfigurationNames())
    End Sub

    <Fact>
    Public Sub SavedConfigurationNamesIgnoreCase()
        OpenDocumentWithTwoOperations()
        ConfigurationManager.SaveConfiguration("Setup")
        ' The existence check ignores letter case, so SETUP finds Setup.
        Assert.True(ConfigurationManager.SavedConfigurationExists("SETUP"))
        ' "setup" clashes with "Setup" regardless of case, so it gets the suffix but keeps the
        ' casing it was given.
        Assert.Equal("setup1", ConfigurationManager.SaveConfiguration("setup", True).Name)
        Assert.Equal({"Setup", "setup1"}, ConfigurationManager.GetSavedConfigurationNames())
    End Sub

    <Fact>
    Public Sub SavedConfigurationsBelongToTheOpenDocument()
        OpenDocumentWithTwoOperations()
        ConfigurationManager.SaveConfiguration("First")
        ' Opening the file again gives a new document, whose saved-configuration list is empty.
        OpenDocumentWithTwoOperations()
        Assert.Empty(ConfigurationManager.GetSavedConfigurationNames())
    End Sub

    <Theory>
    <InlineData(3, 3)>
    <InlineData(-1, 5)>
    Public Sub ChangeStartElementOfPointFeature(newStart As Integer, expectedFirstX As Integer)
        ' The points have X = 1 to 5, so each point's X equals its 1-based position.
        Dim featurePtop As New Esprit.FeaturePtop()
        For x As Integer = 1 To 5
            featurePtop.Add(New Esprit.Point(x, 0, 0))
        Next
        ' Start 3 gives the order 3,4,5,1,2; start -1 is expected to put the last point, 5, first,
        ' giving 5,1,2,3,4.
        FeatureUtilities.ChangeStartElement(featurePtop, newStart)
        Assert.Equal(5, featurePtop.Count)
        Assert.Equal(CDbl(expectedFirstX), featurePtop.Item(1).X)
        ' The last X follows from the rotation: first 3 gives (3+3) Mod 5 + 1 = 2, and first 5
        ' gives (5+3) Mod 5 + 1 = 4.
        Assert.Equal(CDbl((expectedFirstX + 3) Mod 5 + 1), featurePtop.Item(5).X)
    End Sub

    <Fact>
    Public Sub ChangeStartElementRejectsNumberBeyondCount()
        Dim featurePtop As New Esprit.FeaturePtop()
        featurePtop.Add(New Esprit.Point(1, 0, 0))
        ' With one point, start 2 is beyond Count and must throw rather than wrap around.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() FeatureUtilities.ChangeStartElement(featurePtop, 2))
    End Sub

    <Fact>
    Public Sub AFeatureChainIsReversible()
        Dim chain As New Esprit.FeatureChain()
        ' Even an empty chain is reported as reversible, and reversing it succeeds.
        Assert.True(GraphicObjectUtilities.Reversible(chain))
        Assert.True(GraphicObjectUtilities.TryReverse(chain))
    End Sub

    <Fact>
    Public Sub ChangeFontWithoutASizeKeepsTheSize()
        OpenDocumentWithTwoOperations()
        ' The size is set first so the test can see a change of family alone leave it at 12.
        EspritManager.OutputWindow.FontSize = 12
        OutputWindowUtilities.ChangeFont("Consolas")
        Assert.Equal("Consolas", EspritManager.OutputWindow.FontFamily)
        Assert.Equal(12.0, EspritManager.OutputWindow.FontSize)
        Dim manager As New ApplicationManager(EspritManager.Application)
        OutputWindowUtilitiesActive.ChangeFont("Arial")
        ' The Active variant likewise keeps size 12 when only the family is given.
        Assert.Equal(12.0, ApplicationManager.ActiveOutputWindow.FontSize)
    End Sub

End Class
