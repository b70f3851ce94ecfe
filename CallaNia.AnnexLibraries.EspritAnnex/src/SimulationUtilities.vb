' Small helpers cast an object to ISimuSolid and check whether a document holds a custom
' simulation object.
Imports CallaNia.AnnexLibraries.MathAnnex

Public class SimulationUtilities
    Public Shared Function CSimuSolid(ByVal iSimuSolid As Object) As EspritSimulation.ISimuSolid
        ' Nothing when the object is not an ISimuSolid.
        Return TryCast(iSimuSolid, EspritSimulation.ISimuSolid)
    End Function
    ''' <summary>
    ''' True if the document has a custom simulation object.
    ''' </summary>
    Public Shared Function SimulationIsRunning(ByVal document As Esprit.Document) As Boolean
        ' Any exception while reading the simulation counts as not running and returns False.
        Try
            SimulationIsRunning = Not (document.Simulation.CustomSimulationObject Is Nothing)
        Catch ex As Exception
            SimulationIsRunning = Nothing
        End Try
    End Function
End Class
