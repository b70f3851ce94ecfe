''' <summary>
''' Base of a technology service: handles the host's technology editor events through
''' _TechnologyUtility (OnEdit) and keeps _Document current as documents open and close.
''' </summary>
Public MustInherit Class ITechnologyService

    Protected _Connect As IConnect
    Protected _Document As Esprit.Document
    Protected WithEvents _Application As Esprit.Application
    Protected WithEvents _TechnologyUtility As EspritTechnology.TechnologyUtility

    Public Sub New(ByRef Connect As IConnect)
        _Connect = Connect
        _Application = Connect.Application
        _TechnologyUtility = _Application.TechnologyUtility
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

    ''' <summary>
    ''' Binds the service's objects (and so the handlers on them) to the current document.
    ''' </summary>
    Protected Sub AddHandlers()
        _SetDocument()
    End Sub

    Private Sub _SetDocument()
        If _Application Is Nothing Then
            _Document = Nothing
        Else
            _Document = _Application.Document
        End If
    End Sub

    ''' <summary>
    ''' Lets go of the host's objects (the add-in disconnects).
    ''' </summary>
    Friend Sub Remove()
        _TechnologyUtility = Nothing
        _Application = Nothing
        _Document = Nothing
    End Sub

End Class
