Imports Xunit
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>
''' An add-in of the tests that connects through the library's ConnectionManager and writes what
''' its hub raises, with the number of connected add-ins, to one shared log.
''' </summary>
Public MustInherit Class HubAddIn
    Inherits EspritAddIn

    ''' <summary>
    ''' One list is shared by both add-in classes; the test clears it before each run and reads it
    ''' in the order the events were raised.
    ''' </summary>
    Public Shared ReadOnly Log As New List(Of String)

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whatever manager is stored here.
    ''' </summary>
    Private WithEvents _ConnectionManager As IConnectionManager
    Private _ResourcesCulture As Globalization.CultureInfo

    Protected Overrides ReadOnly Property ConnectionManager() As IConnectionManager
        Get
            ' Created on first access, so each add-in instance has its own manager and its
            ' handlers are wired when it is assigned.
            If _ConnectionManager Is Nothing Then _ConnectionManager = New ConnectionManager()
            Return _ConnectionManager
        End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Hub test add-in"
        End Get
    End Property

    Public Overrides ReadOnly Property FriendlyName() As String
        Get
            Return Name
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The runtime type name is used, so the two sealed subclasses log as HubAddInA and
            ' HubAddInB.
            Return Me.GetType().Name
        End Get
    End Property

    Protected Overrides Property ResourcesCulture() As Globalization.CultureInfo
        Get
            Return _ResourcesCulture
        End Get
        Set(ByVal value As Globalization.CultureInfo)
            _ResourcesCulture = value
        End Set
    End Property

    Private Sub _ConnectionManager_AddInConnect(ByVal espritApplication As Esprit.Application) Handles _ConnectionManager.AddInConnect
        ' The count is read when the event fires: A logs before+1 and B logs before+2, once each
        ' has been counted.
        Log.Add(Name & " connect " & ConnectionsManager.ConnectionCount)
    End Sub

    Private Sub _ConnectionManager_DocumentInitialize(ByVal espritDocument As Esprit.Document, ByVal fileName As String) Handles _ConnectionManager.DocumentInitialize
        ' Only the file name is logged, so the expected entries do not depend on the temp path.
        Log.Add(Name & " initialize " & IO.Path.GetFileName(fileName))
    End Sub

    Private Sub _ConnectionManager_DocumentClosed(ByVal espritIsShuttingDown As Boolean) Handles _ConnectionManager.DocumentClosed
        Log.Add(Name & " closed" & If(espritIsShuttingDown, " at shutdown", ""))
    End Sub

    Private Sub _ConnectionManager_AddInDisconnect() Handles _ConnectionManager.AddInDisconnect
        Log.Add(Name & " disconnect " & ConnectionsManager.ConnectionCount)
    End Sub

    Private Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown
        Log.Add(Name & " shutdown")
    End Sub
End Class

''' <summary>
''' The host's --addin argument names the add-in by this ProgId.
''' </summary>
<Runtime.InteropServices.ProgId("HubTests.A")>
Public NotInheritable Class HubAddInA
    Inherits HubAddIn
End Class

<Runtime.InteropServices.ProgId("HubTests.B")>
Public NotInheritable Class HubAddInB
    Inherits HubAddIn
End Class

''' <summary>The connection hub (ConnectionManager, ConnectionsManager) as the host stand-in drives it.</summary>
Public Class ConnectionManagerTests

    <Fact>
    Public Sub TwoAddInsConnectFollowTheDocumentAndDisconnectAtShutdown()
        Dim fileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "Hub.xml")
        IO.File.WriteAllText(fileName, "<Document/>")
        ' Other tests may leave connections behind, so all expected counts are taken relative to
        ' this starting count.
        Dim before As Integer = ConnectionsManager.ConnectionCount
        HubAddIn.Log.Clear()

        ' The host loads A and then B, opens the file and shuts down; an exit code of 0 is
        ' expected.
        Assert.Equal(0, New EspritHost.Host().Run({"--addin", "HubTests.A", "--addin", "HubTests.B", "--open", fileName}))

        ' Connects follow load order and the document events reach A before B; at shutdown each
        ' add-in logs its disconnect and then its shutdown, A still seeing before+2 and B
        ' before+1, so the count drops between them.
        Assert.Equal({"HubAddInA connect " & before + 1, "HubAddInB connect " & before + 2,
                      "HubAddInA initialize Hub.xml", "HubAddInB initialize Hub.xml",
                      "HubAddInA closed at shutdown", "HubAddInB closed at shutdown",
                      "HubAddInA disconnect " & before + 2, "HubAddInA shutdown",
                      "HubAddInB disconnect " & before + 1, "HubAddInB shutdown"}, HubAddIn.Log)
        ' Every connection made by the run is released by its end.
        Assert.Equal(before, ConnectionsManager.ConnectionCount)
    End Sub

End Class
