Imports Extensibility

''' <summary>
''' The add-in the host loads. A part's Connect inherits it, carries the part's ProgId and creates
''' the part's commands and services in CreateCommands; on connection the add-in takes the
''' application and a cookie for its commands, on disconnection it removes them.
''' </summary>
Public MustInherit Class IConnect
    Implements IDTExtensibility2

    Protected _Application As Esprit.Application
    Protected _Cookie As Integer
    Protected _Commands As New List(Of ICommand)
    ''' <summary>
    ''' The technology and simulation services (ITechnologyService, ISimulationService).
    ''' </summary>
    Protected _Services As New List(Of Object)

    Public ReadOnly Property Application() As Esprit.Application
        Get
            Return _Application
        End Get
    End Property

    ''' <summary>
    ''' Identifies this add-in's commands to the host.
    ''' </summary>
    Public ReadOnly Property Cookie() As Integer
        Get
            Return _Cookie
        End Get
    End Property

    Public ReadOnly Property Commands() As List(Of ICommand)
        Get
            Return _Commands
        End Get
    End Property

    ''' <summary>
    ''' Creates the part's commands (each with its UserID) and services into _Commands and _Services.
    ''' </summary>
    Protected MustOverride Sub CreateCommands()

    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As Array) Implements IDTExtensibility2.OnConnection
        _Application = CType(Application, Esprit.Application)
        _Cookie = _Application.AddIn.GetCookie()
        CreateCommands()
    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As ext_DisconnectMode, ByRef custom As Array) Implements IDTExtensibility2.OnDisconnection
        For Each Command As ICommand In _Commands
            Command.Remove()
        Next
        _Commands.Clear()
        For Each Service As Object In _Services
            If TypeOf Service Is ITechnologyService Then CType(Service, ITechnologyService).Remove()
            If TypeOf Service Is ISimulationService Then CType(Service, ISimulationService).Remove()
        Next
        _Services.Clear()
        _Application = Nothing
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As Array) Implements IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnStartupComplete(ByRef custom As Array) Implements IDTExtensibility2.OnStartupComplete
    End Sub

    Public Sub OnBeginShutdown(ByRef custom As Array) Implements IDTExtensibility2.OnBeginShutdown
    End Sub

End Class
