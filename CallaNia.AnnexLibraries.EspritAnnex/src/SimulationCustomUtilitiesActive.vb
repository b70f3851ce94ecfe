' Versions of the axis-move, output and plotting helpers act on the active document instead of a
' passed-in one: refresh goes through DocumentManagerBase.ActiveDocument, output through
' OutputWindowUtilitiesActive, and drawing through DocumentManager.ActiveGraphicsCollection
' checked by AttributesUtilitiesActive. The class inherits SimulationCustomUtilities, so
' AngleTravelIsEvenPiMultiple and the lookup, lock and tool helpers come from the base. The
' Shadows move methods keep the base's order of steps: skip, unlock, set, relock, print, refresh.
Imports CallaNia.AnnexLibraries.MathAnnex
Imports System.Runtime.InteropServices

Public class SimulationCustomUtilitiesActive
    Inherits SimulationCustomUtilities
    'Modeless interactions
    'Copied From SimulationCustomUtilities
    Public Shared Shadows Function MoveLinearAxis(ByVal axis As EspritSimulation.ISimuAxis,
                                          ByVal newPosition As Double,
                                          Optional ByVal displayPositionInOutputWindow As Boolean = False,
                                          Optional ByVal displayDescription As String = Nothing,
                                          Optional ByVal refreshDocument As Boolean = True,
                                          Optional ByVal relockAxisIfLocked As Boolean = True) As Boolean
        With axis
            ' As in the base version, an exact match returns False without touching the axis.
            If newPosition = .Position Then Return Nothing
            Dim wasLocked As Boolean = .Locked : .Locked = Nothing : .Position = newPosition
            If relockAxisIfLocked Then .Locked = wasLocked
            If displayPositionInOutputWindow Then OutputAxisPosition(displayDescription, .Key, .Position)
            ' Refreshes whichever document is active at call time rather than one chosen by the
            ' caller.
            If refreshDocument Then DocumentManagerBase.ActiveDocument.Refresh()
            Return .Position = newPosition
        End With
    End Function

    'Copied From SimulationCustomUtilities
    Public Shared Shadows Function MoveRotaryAxis(ByVal axis As EspritSimulation.ISimuAxis,
                                          ByVal newPosition As Double,
                                          Optional ByVal displayPositionInOutputWindow As Boolean = False,
                                          Optional ByVal displayDescription As String = Nothing,
                                          Optional ByVal refreshDocument As Boolean = True,
                                          Optional ByVal relockAxisIfLocked As Boolean = True) As Boolean
        With axis
            ' newPosition is rewritten ByRef to the equivalent angle at most half a turn away;
            ' whole-turn travel returns False and moves nothing.
            If AngleTravelIsEvenPiMultiple(.Position, newPosition, True) Then Return Nothing
            Dim wasLocked As Boolean = .Locked : .Locked = Nothing : .Position = newPosition
            If relockAxisIfLocked Then .Locked = wasLocked
            If displayPositionInOutputWindow then OutputAxisPosition(displayDescription, .Key, TrigonometryUtilities.R2D(.Position))
            If refreshDocument Then DocumentManagerBase.ActiveDocument.Refresh()
            Return .Position = newPosition
        End With
    End Function

    'Copied From SimulationCustomUtilities
    Public Shared Shadows Function MoveRotaryAxisAtLinearAxisLocation(ByVal axis As EspritSimulation.ISimuAxis,
                                                              ByVal newPosition As Double,
                                                              ByVal onLinearAxis As EspritSimulation.ISimuAxis,
                                                              ByVal atLinearAxisLocation As Double,
                                                              Optional ByVal displayPositionInOutputWindow As Boolean = False,
                                                              Optional ByVal displayDescription As String = Nothing,
                                                              Optional ByVal refreshDocument As Boolean = True,
                                                              Optional ByVal relockAxisIfLocked As Boolean = True) As Boolean

        With axis
            If AngleTravelIsEvenPiMultiple(.Position, newPosition, True) Then Return Nothing
            ' Resolves to this class's MoveLinearAxis, so the linear move also prints and
            ' refreshes through the active document; its result is ignored.
            MoveLinearAxis(onLinearAxis, atLinearAxisLocation, displayPositionInOutputWindow, displayDescription, refreshDocument, relockAxisIfLocked)
            Dim wasLocked As Boolean = .Locked : .Locked = Nothing : .Position = newPosition
            If relockAxisIfLocked Then .Locked = wasLocked
            If displayPositionInOutputWindow then OutputAxisPosition(displayDescription, .Key, TrigonometryUtilities.R2D(.Position))
            If refreshDocument Then DocumentManagerBase.ActiveDocument.Refresh()
            Return .Position = newPosition

        End With


    End Function
    'Different from SimulationCustomUtilities
    Public Shared Shadows Sub OutputAxisPosition(ByVal description As String, ByVal axisKey As String, ByVal position As Double)
        ' Same text and rounding as the base version, written through OutputWindowUtilitiesActive
        ' with no document argument.
        OutputWindowUtilitiesActive.WriteLine(description & ": " & axisKey & "=" & Math.Round(position, OutputWindowUtilities.roundDigits))
    End Sub
    'Different from SimulationCustomUtilities
    Public Shared Function PlotSimuProfile(ByVal simuProfile As EspritSimulation.SimuProfile) As Esprit.GraphicObject()
        With simuProfile
            Dim espritGeoBases(.Count - 1) As EspritGeometryBase.ComGeoBase
            For curveOn As Integer = 1 To .Count
                espritGeoBases(curveOn - 1) = .Item(curveOn)
            Next
            Dim espritGeoBases2 As Object = espritGeoBases
            ' Same 0-based copy and element cast as the base version, but the elements go into the
            ' active graphics collection and attributes are checked by AttributesUtilitiesActive.
            Return AttributesUtilitiesActive.CheckAttributes(Of Esprit.GraphicObject)(CType(DocumentManager.ActiveGraphicsCollection.AddElements(espritGeoBases2), IEnumerable).Cast(Of Esprit.GraphicObject).ToArray)
        End With
    End Function
End Class
