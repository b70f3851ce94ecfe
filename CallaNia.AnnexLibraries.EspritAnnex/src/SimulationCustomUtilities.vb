' Shared helpers drive an ESPRIT simulation: they move linear and rotary axes, find axes and
' fixtures by key, hide tool parts, draw simulation profiles into a document and build a revolved
' copy of a jaw fixture. Every move helper follows the same steps: skip when no travel is needed,
' save the lock flag, unlock, set Position, optionally relock, optionally print through
' OutputAxisPosition, then optionally refresh the document. Rotary moves first pass their target
' through AngleTravelIsEvenPiMultiple, which rewrites it to the equivalent angle at most half a
' turn from the current one. Lookup helpers scan collections with 1-based indexes and hand found
' objects back through ByRef parameters, resetting them to Nothing when nothing matches.
Imports CallaNia.AnnexLibraries.MathAnnex
Imports System.Runtime.InteropServices

Public Class SimulationCustomUtilities

#Region "Simulation Extensions"

    ''' <summary>
    ''' Tells whether the travel from fromAngle1 to toAngle2 is a whole number of turns of 2π. The
    ''' difference is divided by 2π and rounded to the nearest integer, and the leftover fraction is
    ''' compared with the tolerance, so the tolerance is measured in turns, not in angle units.
    ''' Example: from 0 to 7 gives 7/6.2832 = 1.1141, which rounds to 1 and leaves 0.1141, so the
    ''' test is False.
    ''' </summary>
    Public Shared Function AngleTravelIsEvenPiMultiple(fromAngle1 As Double, ByRef toAngle2 As Double, Optional ByVal recalculateAngle2 As Boolean = Nothing, Optional ByVal tolerance As Nullable(Of Double) = Nothing) As Boolean
        Dim pi2 As Double = 2 * Math.PI
        Dim rawDiff As Double = toAngle2 - fromAngle1
        Dim divTimes As Double = rawDiff / pi2
        ' Math.Round rounds halves to even, so an exact half-turn difference leaves +0.5 or -0.5
        ' depending on the turn count: 0.5 turns rounds to 0 (fraction +0.5), while 1.5 turns
        ' rounds to 2 (fraction -0.5).
        Dim divRVal As Integer = Math.Round(divTimes) : Dim divRemainder As Double = divTimes - divRVal
        ' A missing tolerance falls back to the system default; recalculateAngle2 left at its
        ' default is False, so by default toAngle2 is only tested and never changed.
        If tolerance Is Nothing Then tolerance = SystemToleranceProvider.DefaultSystemTolerance.Value

        '(1) Test
        AngleTravelIsEvenPiMultiple = Math.Abs(divRemainder) < tolerance.Value

        '(2) Recalculate
        If recalculateAngle2 Then
            ' toAngle2 restarts from fromAngle1 and adds the leftover fraction times 2π, at most π
            ' either way, giving the nearest equivalent target; a whole-turn travel leaves it
            ' equal to fromAngle1. Example: from 6.0 to 0.5 gives -5.5/6.2832 = -0.8754, which
            ' rounds to -1 and leaves 0.1246, so the new target is 6.0 + 0.7832 = 6.7832.
            toAngle2 = fromAngle1 : If Not AngleTravelIsEvenPiMultiple Then toAngle2 += (divRemainder * pi2)
        End If

    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function MoveLinearAxis(ByVal document As Esprit.Document,
                                          ByVal axis As EspritSimulation.ISimuAxis,
                                          ByVal newPosition As Double,
                                          Optional ByVal displayPositionInOutputWindow As Boolean = False,
                                          Optional ByVal displayDescription As String = Nothing,
                                          Optional ByVal refreshDocument As Boolean = True,
                                          Optional ByVal relockAxisIfLocked As Boolean = True) As Boolean
        With axis
            ' The check is exact equality; when the axis is already there nothing is changed,
            ' printed or refreshed, and Nothing returns False.
            If newPosition = .Position Then Return Nothing
            ' Nothing assigned to a Boolean is False, so the axis is always unlocked before
            ' Position is written, whatever its earlier lock state.
            Dim wasLocked As Boolean = .Locked : .Locked = Nothing : .Position = newPosition
            ' With relockAxisIfLocked False the axis stays unlocked after the move even if it
            ' started locked.
            If relockAxisIfLocked Then .Locked = wasLocked
            If displayPositionInOutputWindow Then OutputAxisPosition(document, displayDescription, .Key, .Position)
            If refreshDocument Then document.Refresh()
            ' True only when the read-back Position equals newPosition exactly, so any adjustment
            ' of the written value by the axis yields False.
            Return .Position = newPosition
        End With
    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function MoveRotaryAxis(ByVal document As Esprit.Document,
                                          ByVal axis As EspritSimulation.ISimuAxis,
                                          ByVal newPosition As Double,
                                          Optional ByVal displayPositionInOutputWindow As Boolean = False,
                                          Optional ByVal displayDescription As String = Nothing,
                                          Optional ByVal refreshDocument As Boolean = True,
                                          Optional ByVal relockAxisIfLocked As Boolean = True) As Boolean
        With axis
            ' newPosition is passed ByRef and rewritten to the equivalent angle at most half a
            ' turn from the current one; when the travel is a whole number of turns within
            ' tolerance, the axis is left as it is and False is returned.
            If AngleTravelIsEvenPiMultiple(.Position, newPosition, True) Then Return Nothing
            Dim wasLocked As Boolean = .Locked : .Locked = Nothing : .Position = newPosition
            If relockAxisIfLocked Then .Locked = wasLocked
            ' Only the printed value goes through TrigonometryUtilities.R2D; Position itself keeps
            ' the units used by AngleTravelIsEvenPiMultiple.
            If displayPositionInOutputWindow then OutputAxisPosition(document, displayDescription, .Key, TrigonometryUtilities.R2D(.Position))
            If refreshDocument Then document.Refresh()
            ' The comparison uses the rewritten newPosition, not the value the caller passed.
            Return .Position = newPosition
        End With
    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function MoveRotaryAxisAtLinearAxisLocation(ByVal document As Esprit.Document,
                                                              ByVal axis As EspritSimulation.ISimuAxis,
                                                              ByVal newPosition As Double,
                                                              ByVal onLinearAxis As EspritSimulation.ISimuAxis,
                                                              ByVal atLinearAxisLocation As Double,
                                                              Optional ByVal displayPositionInOutputWindow As Boolean = False,
                                                              Optional ByVal displayDescription As String = Nothing,
                                                              Optional ByVal refreshDocument As Boolean = True,
                                                              Optional ByVal relockAxisIfLocked As Boolean = True) As Boolean

        With axis
            ' The rotary check comes first, so when no rotary travel is needed the linear axis is
            ' not moved either and False is returned.
            If AngleTravelIsEvenPiMultiple(.Position, newPosition, True) Then Return Nothing
            ' The linear axis moves first with the same print, refresh and relock options, so with
            ' refreshDocument True the document refreshes twice; its result is ignored and the
            ' return value reflects only the rotary axis.
            MoveLinearAxis(document, onLinearAxis, atLinearAxisLocation, displayPositionInOutputWindow, displayDescription, refreshDocument, relockAxisIfLocked)
            Dim wasLocked As Boolean = .Locked : .Locked = Nothing : .Position = newPosition
            If relockAxisIfLocked Then .Locked = wasLocked
            If displayPositionInOutputWindow then OutputAxisPosition(document, displayDescription, .Key, TrigonometryUtilities.R2D(.Position))
            If refreshDocument Then document.Refresh()
            Return .Position = newPosition

        End With


    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Sub OutputAxisPosition(ByVal document As Esprit.Document, ByVal description As String, ByVal axisKey As String, ByVal position As Double)
        ' Writes "description: key=value" with the value rounded to
        ' OutputWindowUtilities.roundDigits decimals; a Nothing description concatenates as an
        ' empty string.
        OutputWindowUtilities.WriteLine(document.Application, description & ": " & axisKey & "=" & Math.Round(position, OutputWindowUtilities.roundDigits))
    End Sub

#End Region

#Region "Locate and Find"

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function LinearAxisExists(ByVal fullSimu As EspritSimulation.FullSimu, ByVal axisKey As String, Optional ByRef returnAxis As EspritSimulation.ISimuAxis = Nothing) As Boolean
        ' Visits every axis of every assembly in index order and returns True for the first one
        ' whose Key matches and which is linear; a rotary axis with the same key is passed over.
        With fullSimu

            With .Assemblies
                For assemblyOn As Integer = 1 To .Count
                    With .Item(assemblyOn).Axes
                        For axisOn As Integer = 1 To .Count
                            returnAxis = .Item(axisOn)
                            If returnAxis.Key = axisKey AndAlso IsLinearAxis(returnAxis) Then Return True
                        Next
                    End With
                Next
            End With

        End With

        ' returnAxis was overwritten with each axis visited, so it is reset here; the function
        ' then returns its default, False.
        returnAxis = Nothing

    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function RotaryAxisExists(ByVal fullSimu As EspritSimulation.FullSimu, ByVal axisKey As String, Optional ByRef returnAxis As EspritSimulation.ISimuAxis = Nothing) As Boolean
        ' Same scan as LinearAxisExists, accepting only rotary axes.
        With fullSimu

            With .Assemblies
                For assemblyOn As Integer = 1 To .Count
                    With .Item(assemblyOn).Axes
                        For axisOn As Integer = 1 To .Count
                            returnAxis = .Item(axisOn)
                            If returnAxis.Key = axisKey AndAlso IsRotaryAxis(returnAxis) Then Return True
                        Next
                    End With
                Next
            End With

        End With

        ' Clears the last axis visited so a failed search never hands one back.
        returnAxis = Nothing

    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function IsSimuFixture(ByVal simuSolid As Object, Optional ByRef returnSimuFixture As EspritSimulation.SimuFixture = Nothing) As Boolean
        ' TryCast yields Nothing for Nothing or for any object of another type, so the ByRef
        ' result and the return value always agree; IsSimuClamp and IsSimuStock work the same way.
        returnSimuFixture = TryCast(simuSolid, EspritSimulation.SimuFixture)
        Return Not returnSimuFixture Is Nothing
    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function IsSimuClamp(ByVal simuSolid As Object, Optional ByRef returnSimuClamp As EspritSimulation.SimuClamp = Nothing) As Boolean
        returnSimuClamp = TryCast(simuSolid, EspritSimulation.SimuClamp)
        Return Not returnSimuClamp Is Nothing
    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function IsSimuStock(ByVal simuSolid As Object, Optional ByRef returnSimuStock As EspritSimulation.SimuStock = Nothing) As Boolean
        returnSimuStock = TryCast(simuSolid, EspritSimulation.SimuStock)
        Return Not returnSimuStock Is Nothing
    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function IsLinearAxis(ByVal axis As EspritSimulation.ISimuAxis) As Boolean
        ' TypeOf is False for Nothing, so a missing axis counts as neither linear nor rotary.
        Return TypeOf axis Is EspritSimulation.ISimuLinearAxis
    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function IsRotaryAxis(ByVal axis As EspritSimulation.ISimuAxis) As Boolean
        Return TypeOf axis Is EspritSimulation.ISimuRotaryAxis
    End Function


#End Region

#Region "Axis Position, Lock/Unlock"

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function GetAxisPosition(ByVal axis As EspritSimulation.ISimuAxis) As Double
        ' For a Nothing axis the function falls through and returns 0, which cannot be told apart
        ' from an axis really at 0.
        If Not axis Is Nothing Then
            Return axis.Position
        End If
    End Function

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Sub LockAxis(ByVal axis As EspritSimulation.ISimuAxis)
        ' A Nothing axis is ignored without error, here and in UnlockAxis.
        If Not axis Is Nothing Then
            axis.Locked = True
        End If
    End Sub

    'Copied to SimulationCustomUtilitiesActive
    Public Shared Sub UnlockAxis(ByVal axis As EspritSimulation.ISimuAxis)
        If Not axis Is Nothing Then
            axis.Locked = False
        End If
    End Sub


#End Region


#Region "Simulation Solids"
    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function RemoveFixture(ByVal fromFixtures As EspritSimulation.ISimuFixtures, ByVal matchingKey As String) As Boolean
        With fromFixtures
            Dim fixtureCount As Integer = .Count
            ' Walks from the last index down and removes only the first match met, so among
            ' fixtures sharing a key the highest-indexed one is removed.
            For fixtureOn As Integer = fixtureCount To 1 Step - 1
                If CType(.Item(fixtureOn), EspritSimulation.ISimuFixture).Key = matchingKey Then
                    .Remove(fixtureOn)
                    ' True when the count fell by exactly one; with no matching key the loop ends
                    ' and the default False is returned.
                    Return .Count = (fixtureCount - 1)
                End If
            Next
        End With
    End Function
    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function FixtureExists(ByVal fixtureName As String, ByVal fixtures As EspritSimulation.ISimuFixtures, Optional ByRef returnFixture As EspritSimulation.SimuFixture = Nothing) As Boolean
        returnFixture = Nothing
        ' Lookup is by key through Item; any exception is swallowed and leaves returnFixture at
        ' Nothing, so the result is False.
        Try : returnFixture = fixtures.Item(fixtureName) : Catch subEx As Exception : End Try
        Return Not returnFixture Is Nothing
    End Function
    'Copied to SimulationCustomUtilitiesActive
    Public Shared Function FixtureExistsInAssemblies(ByVal fixtureName As String, ByVal assemblies As EspritSimulation.ISimuAssemblies, Optional ByRef returnFixture As EspritSimulation.SimuFixture = Nothing) As Boolean
        ' Assemblies are checked in enumeration order and the first one holding the name wins.
        For Each oneAssembly As EspritSimulation.SimuAssembly In assemblies
            If FixtureExists(fixtureName, oneAssembly.Fixtures, returnFixture) Then Return True
        Next
        ' Also covers an empty assemblies collection, where FixtureExists never ran.
        returnFixture = Nothing
    End Function
    ''' <summary>
    ''' Unlike FixtureExistsInAssemblies, collects every fixture across all assemblies whose Key
    ''' equals matchingName, duplicates included and in enumeration order; an empty array comes back
    ''' when none match.
    ''' </summary>
    Public Shared Function GetFixturesByName(ByVal matchingName As String, ByVal fromAssemblies As EspritSimulation.ISimuAssemblies) As EspritSimulation.SimuFixture()
        Dim oneAssembly As EspritSimulation.SimuAssembly
        Dim oneFixture As EspritSimulation.SimuFixture
        Dim matchingFixtures As New List(Of EspritSimulation.SimuFixture)
        For Each oneAssembly In fromAssemblies
            For Each oneFixture In oneAssembly.Fixtures
                If oneFixture.Key = matchingName Then matchingFixtures.Add(oneFixture)
            Next
        Next
        Return matchingFixtures.ToArray
    End Function
#End Region
#Region "Tool Shapes"
    'Copied to SimulationCustomUtilitiesActive
    Public Shared Sub DisableSimuTool(ByVal iSimuTool As EspritSimulation.ISimuTool)
        ' Active and Enabled are written only when currently True; Transparency 100 and Visible
        ' False are always set, and the tool's holders and shanks are then hidden the same way.
        With iSimuTool
            If .Active Then .Active = Nothing
            If .Enabled Then .Enabled = Nothing
            .Transparency = 100
            .Visible = Nothing
            DisableToolHolders(.ToolHolders)
            DisableToolShanks(.ToolShanks)
        End With
    End Sub
    'Copied to SimulationCustomUtilitiesActive
    Public Shared Sub DisableToolHolders(ByVal toolHolders As EspritSimulation.ISimuToolHolders)
        With toolHolders
            For toolHolderOn As Integer = 1 To .Count
                With .Item(toolHolderOn)
                    If .Enabled Then .Enabled = Nothing
                    .Transparency = 100
                    .Visible = Nothing
                End With
            Next
        End With
    End Sub
    'Copied to SimulationCustomUtilitiesActive
    Public Shared Sub DisableToolShanks(ByVal toolShanks As EspritSimulation.ISimuToolShanks)
        With toolShanks
            For toolShankOn As Integer = 1 To .Count
                With .Item(toolShankOn)
                    If .Enabled Then .Enabled = Nothing
                    .Transparency = 100
                    .Visible = Nothing
                End With
            Next
        End With
    End Sub
#End Region
#Region "Draw Simuation Objects"

    'Copied to SimulationCustomUtilitiesActive
    ''' <summary>
    ''' Adds the curves of a simulation profile to the document's graphics.
    ''' </summary>
    Public Shared Function PlotSimuProfile(ByVal simuProfile As EspritSimulation.SimuProfile, ByVal document As Esprit.Document) As Esprit.GraphicObject()
        With simuProfile
            ' Sized Count - 1 to hold a 0-based copy of the 1-based profile items; an empty
            ' profile gives an empty array and the loop is skipped.
            Dim espritGeoBases(.Count - 1) As EspritGeometryBase.ComGeoBase
            For curveOn As Integer = 1 To .Count
                espritGeoBases(curveOn - 1) = .Item(curveOn)
            Next
            ' The array is handed to AddElements as an Object; each returned element is cast to
            ' GraphicObject, which throws if one is of another type, and the array passes through
            ' AttributesUtilities.CheckAttributes before being returned.
            Dim espritGeoBases2 As Object = espritGeoBases
            Return AttributesUtilities.CheckAttributes(Of Esprit.GraphicObject)(CType(document.GraphicsCollection.AddElements(espritGeoBases2), IEnumerable).Cast(Of Esprit.GraphicObject).ToArray)
        End With
    End Function
#End Region
#Region "Fixtures"
    Public Shared Function CreateSpinningJaws(ByVal staticJaw As EspritSimulation.SimuFixture, Optional jawTransparencyRatio As Double = 0.5, Optional fixtureTolerance As Double = 0.00001) As EspritSimulation.SimuFixture
        ' A profile of the static jaw, made by rotating it about the Z vector through the origin,
        ' is revolved about that same axis into a new fixture; the static jaw is disabled before
        ' returning, so the call also changes staticJaw.
        Dim axis As EspritSimulation.SimuProfile = staticJaw.GenerateRotatedProfile(ComGeometryUtilities.ComOrigin, ComGeometryUtilities.ComZVector, fixtureTolerance)
        CreateSpinningJaws = New EspritSimulation.SimuFixture
        With CreateSpinningJaws
            .CreateRevolved(axis, ComGeometryUtilities.ComOrigin, ComGeometryUtilities.ComZVector, fixtureTolerance)
            .Color = staticJaw.Color
            .Enabled = True
            .Key = staticJaw.Key & "(Spinning)"
            ' Blends the jaw's transparency toward 100 by jawTransparencyRatio and floors it:
            ' Transparency 20 with ratio 0.5 gives 20*0.5 + 100*0.5 = 60; ratio 0 keeps 20 and
            ' ratio 1 gives 100.
            .Transparency = Math.Floor(staticJaw.Transparency * (1 - jawTransparencyRatio) + (100.0R * jawTransparencyRatio))
            .Visible = True
        End With

        'Disable original fixture
        staticJaw.Enabled = Nothing

    End Function
#End Region
#Region "Machine Setup"
    Public Shared Function GetJawAssemblySolids(ByVal spindle As Esprit.Spindle) As Esprit.CustomMachineSolid()
        Dim jawSolids As New List(Of Esprit.CustomMachineSolid)
        ' Suppressed solids are skipped; the rest are kept in collection order only when their
        ' SpindleLocation is one of the ten top- or bottom-chuck jaw locations listed.
        For Each aCustomMachineSolid As Esprit.CustomMachineSolid In CType(CType(spindle.CustomSpindleDefinition, Esprit.CustomSpindle).CustomMachineSolids, Esprit.CustomMachineSolids)
            If Not aCustomMachineSolid.Suppress Then
                Select Case aCustomMachineSolid.SpindleLocation
                    Case EspritConstants.espSpindleLocationType.espTopChuckJaws _
               , EspritConstants.espSpindleLocationType.espTopChuckJawJaws _
               , EspritConstants.espSpindleLocationType.espTopChuckJawders _
               , EspritConstants.espSpindleLocationType.espTopChuckJawShims _
               , EspritConstants.espSpindleLocationType.espTopChuckJawBacks _
               , EspritConstants.espSpindleLocationType.espBottomChuckJaws _
               , EspritConstants.espSpindleLocationType.espBottomChuckJawJaws _
               , EspritConstants.espSpindleLocationType.espBottomChuckJawders _
               , EspritConstants.espSpindleLocationType.espBottomChuckJawShims _
               , EspritConstants.espSpindleLocationType.espBottomChuckJawBacks
                        jawSolids.Add(aCustomMachineSolid)
                End Select
            End If
        Next
        Return jawSolids.ToArray
    End Function
#End Region
End Class
