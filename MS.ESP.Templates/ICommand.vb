Imports EspritConstants

''' <summary>
''' Base of every command. New calls each Set*/Is* hook, registers the command with the host's
''' add-in commands under the add-in's cookie, its UserID and its name, and keeps _Document and the
''' per-document objects current as documents open and close. When the host asks, SetEnabled
''' computes _IsEnabled; when the host raises the command, OnCommand runs if it is enabled.
''' </summary>
Public MustInherit Class ICommand

    Protected _Connect As IConnect
    Protected _UserID As Integer

    Protected _Name As String = ""
    Protected _ScreenTip As String = ""
    Protected _HelpString As String = ""
    ''' <summary>
    ''' Full path of the 16x16 bitmap; an empty name means the default icon.
    ''' </summary>
    Protected _SmallBitmapFileName As String = ""
    ''' <summary>
    ''' Full path of the 32x32 bitmap; an empty name means the default icon.
    ''' </summary>
    Protected _LargeBitmapFileName As String = ""

    Protected _IsDisableWithoutDocument As Boolean = False
    Protected _IsEnabledOnLatheMachining As Boolean = True
    Protected _IsEnabledOnMillMachining As Boolean = True
    Protected _IsDisabledOnSimulation As Boolean = False
    Protected _IsDisabledWithoutZaldaNoMachineSetup As Boolean = False
    Protected _IsEnabled As Boolean = False

    Protected _Document As Esprit.Document
    Protected _LatheMachineSetup As Esprit.LatheMachineSetup
    Protected WithEvents _Application As Esprit.Application
    Protected WithEvents _Operations As Esprit.Operations
    Private WithEvents _AddIn As EspritCommands.AddIn

    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        _Connect = Connect
        _UserID = UserID
        _Application = Connect.Application

        SetName()
        SetScreenTip()
        SetHelpString()
        SetSmallBitmapFileName()
        SetLargeBitmapFileName()
        IsDisableWithoutDocument()
        IsEnabledOnLatheMachining()
        IsEnabledOnMillMachining()
        IsDisabledOnSimulation()
        IsDisabledWithoutZaldaNoMachineSetup()

        _SetDocument()

        _AddIn = _Application.AddIn
        _AddIn.AddCommand(_Connect.Cookie, _UserID, _Name, _ScreenTip, _HelpString, _SmallBitmapFileName, _LargeBitmapFileName)
    End Sub

    Public ReadOnly Property UserID() As Integer
        Get
            Return _UserID
        End Get
    End Property

#Region " Hooks "

    Protected Overridable Sub SetName()
    End Sub

    Protected Overridable Sub SetScreenTip()
    End Sub

    Protected Overridable Sub SetHelpString()
    End Sub

    Protected Overridable Sub SetSmallBitmapFileName()
    End Sub

    Protected Overridable Sub SetLargeBitmapFileName()
    End Sub

    Protected Overridable Sub IsDisableWithoutDocument()
    End Sub

    Protected Overridable Sub IsEnabledOnLatheMachining()
    End Sub

    Protected Overridable Sub IsEnabledOnMillMachining()
    End Sub

    Protected Overridable Sub IsDisabledOnSimulation()
    End Sub

    Protected Overridable Sub IsDisabledWithoutZaldaNoMachineSetup()
    End Sub

    ''' <summary>
    ''' Computes _IsEnabled from the flags: without a document it is enabled only when not
    ''' _IsDisableWithoutDocument; with one, the document's machining type (lathe: turning
    ''' and turn-mill; mill: the others) must be enabled, a running simulation disables it
    ''' when _IsDisabledOnSimulation, and a machine setup that is no ZaldaNo setup disables it when
    ''' _IsDisabledWithoutZaldaNoMachineSetup.
    ''' </summary>
    Protected Overridable Sub SetEnabled()
        _IsEnabled = False
        If _Document Is Nothing Then
            _IsEnabled = Not _IsDisableWithoutDocument
            Return
        End If
        Select Case _Document.MachiningType
            Case espMachiningType.espTurn, espMachiningType.espTurnMillComplete
                If Not _IsEnabledOnLatheMachining Then Return
            Case Else
                If Not _IsEnabledOnMillMachining Then Return
        End Select
        If _IsDisabledOnSimulation AndAlso _Document.Simulation.CustomSimulationObject IsNot Nothing Then Return
        If _IsDisabledWithoutZaldaNoMachineSetup AndAlso Not MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities.IsZaldaNoMachineSetup(_Document) Then Return
        _IsEnabled = True
    End Sub

    ''' <summary>
    ''' Runs when the host raises the command while it is enabled.
    ''' </summary>
    Protected Overridable Sub OnCommand()
    End Sub

#End Region

#Region " Document "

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
    ''' Binds the per-document objects (and so the handlers on them) to the current document.
    ''' </summary>
    Protected Sub AddHandlers()
        _SetDocument()
    End Sub

    ' Takes the application's current document and what derives from it. Runs its work once per
    ' document, so a derived handler that calls MyBase beside this class's own handler does not
    ' repeat it.
    Private Sub _SetDocument()
        Dim Document As Esprit.Document = Nothing
        If _Application IsNot Nothing Then Document = _Application.Document
        If Document Is _Document AndAlso (Document Is Nothing OrElse _Operations IsNot Nothing) Then Return
        _Document = Document
        If _Document Is Nothing Then
            _Operations = Nothing
            _LatheMachineSetup = Nothing
        Else
            _Operations = _Document.Operations
            _LatheMachineSetup = _Document.LatheMachineSetup
        End If
    End Sub

#End Region

#Region " Host "

    Private Sub _AddIn_OnUpdateCommand(ByVal Cookie As Integer, ByVal UserId As Integer, ByRef Enabled As Boolean) Handles _AddIn.OnUpdateCommand
        If Cookie <> _Connect.Cookie OrElse UserId <> _UserID Then Return
        SetEnabled()
        Enabled = _IsEnabled
    End Sub

    Private Sub _AddIn_OnCommand(ByVal Cookie As Integer, ByVal UserId As Integer) Handles _AddIn.OnCommand
        If Cookie <> _Connect.Cookie OrElse UserId <> _UserID Then Return
        SetEnabled()
        If Not _IsEnabled Then Return
        OnCommand()
    End Sub

    ''' <summary>
    ''' Unregisters the command and lets go of the host's objects (the add-in disconnects).
    ''' </summary>
    Friend Sub Remove()
        If _AddIn IsNot Nothing Then _AddIn.RemoveCommand(_Connect.Cookie, _UserID)
        _AddIn = Nothing
        _Operations = Nothing
        _Application = Nothing
        _Document = Nothing
        _LatheMachineSetup = Nothing
    End Sub

#End Region

End Class
