''' <summary>
''' Base of a simulation service: handles the current document's simulation events through
''' _Simulation (OnBegin, OnSimulateTool) and keeps _Document and _Simulation current as documents
''' open and close.
''' </summary>
Public MustInherit Class ISimulationService

    Protected _Connect As IConnect
    Protected _Document As Esprit.Document
    Protected WithEvents _Application As Esprit.Application
    Protected WithEvents _Simulation As Esprit.Simulation

    Public Sub New(ByRef Connect As IConnect)
        _Connect = Connect
        _Application = Connect.Application
        _SetDocument()
    End Sub

    Protected Sub _Application_AfterDocumentOpen(ByVal FileName As String) Handles _Application.AfterDocumentOpen
        _SetDocument()
    End Sub

    Protected Sub _Application_AfterNewDocumentOpen() Handles _Application.AfterNewDocumentOpen
        _SetDocument()
    End Sub

    Protected Sub _Application_AfterTemplateOpen(ByVal FileName As String) Handles _Application.AfterTemplateOpen
        _SetDocument()
    End Sub

    Protected Sub _Application_AfterDocumentClose() Handles _Application.AfterDocumentClose
        _SetDocument()
    End Sub

    Private Sub _SetDocument()
        If _Application Is Nothing Then
            _Document = Nothing
        Else
            _Document = _Application.Document
        End If
        If _Document Is Nothing Then
            _Simulation = Nothing
        ElseIf _Simulation IsNot _Document.Simulation Then
            _Simulation = _Document.Simulation
        End If
    End Sub

    ''' <summary>
    ''' Lets go of the host's objects (the add-in disconnects).
    ''' </summary>
    Friend Sub Remove()
        _Simulation = Nothing
        _Application = Nothing
        _Document = Nothing
    End Sub

End Class
