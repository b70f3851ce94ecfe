' Links host simulation events to the machine model. When a simulation begins, it rebuilds
' _Machine from the document, takes the custom simulation object as FullSimu, and assigns
' simulation tools up front for every tool on turret heads. Tools on other heads are set one at a
' time, when the host reports that a tool is being simulated. Both handlers catch and discard all
' errors, so a failure leaves the simulation running without those tool models.
Imports EspritConstants
Imports EspritSimulation

Imports MS.ESP.Templates
Imports MS.ESP.Utils.ExMachineDefinition

Public Class SimulationService
    Inherits ISimulationService

#Region "Variable"
    ''' <summary>
    ''' Set only in _Simulation_OnBegin; if that handler fails early, the later lookups in
    ''' _Simulation_OnSimulateTool throw, and the error is swallowed there.
    ''' </summary>
    Protected _Machine As IMachine
    Protected _FullSimu As FullSimu
    ''' <summary>
    ''' The tool ID the host gives when no tool is selected (the same value as 003's
    ''' ToolUtilities.UnselectedToolId).
    ''' </summary>
    Protected Const UnselectedTool As String = "--??????--"
#End Region

#Region "Constructor"
    Public Sub New(ByRef Connect As IConnect)
        MyBase.New(Connect)
    End Sub
#End Region

#Region "Function"
    Private Sub _Simulation_OnBegin() Handles _Simulation.OnBegin
        Try
            _Machine = IMachine.Create(_Document)
            _FullSimu = CType(_Simulation.CustomSimulationObject, FullSimu)
            _SetTurretTools()
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub _SetTurretTools()
        Try
            ' Heads that are not turrets are skipped here and handled per tool in
            ' _Simulation_OnSimulateTool.
            For Each item As IHead In _Machine.Heads.Values
                If Not item.IsTurret Then Continue For
                For Each Station As IStation In item.Stations.Values
                    For Each Tool As ITool In Station.Tools.Values
                        Tool.SetSimuTool(_FullSimu)
                    Next
                Next
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub _Simulation_OnSimulateTool(ByVal toolObj As Object) Handles _Simulation.OnSimulateTool
        Try
            Dim ToolID As String = CType(toolObj, EspritTechnology.Tool).ToolID

            ' With no tool selected there is nothing to look up in the document.
            If (ToolID = UnselectedTool) Then Return
            Dim EspritTechTool As EspritTechnology.Tool = CType(_Document.Tools(ToolID), EspritTechnology.Tool)
            If EspritTechTool Is Nothing Then Return
            Dim Head As IHead = _Machine.GetHead(EspritTechTool.ToolID)
            If Head Is Nothing Then Return
            ' A turret head's tools were already given FullSimu in _SetTurretTools, so they are
            ' not set again.
            If Head.IsTurret Then Return
            Dim Tool As ITool = _Machine.GetTool(EspritTechTool.ToolID)
            If Tool Is Nothing Then Return
            Tool.SetSimuTool(_FullSimu)
        Catch ex As System.Exception

        End Try
    End Sub

#End Region


End Class
