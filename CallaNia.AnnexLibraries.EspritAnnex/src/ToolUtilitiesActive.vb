''' <summary>This class provides utility methods for working with ESPRIT tools. Methods in this class access ESPRIT directly.</summary>
Public Class ToolUtilitiesActive
    Inherits ToolUtilities

    ''' <summary>
    ''' Needs an open document, since a Nothing ActiveDocument throws NullReferenceException.
    ''' </summary>
    Public Shared Function GetTools() As EspritTools.Tools
        Return DocumentManagerBase.ActiveDocument.Tools
    End Function

    ''' <summary>Return the ATC assignments.</summary>
    Public Shared Function GetAutoToolChangerSettings() As Boolean()()
        Return ToolUtilities.GetAutoToolChangerSettings(DocumentManagerBase.ActiveDocument)
    End Function

    ''' <summary>Determines if a turret and station has an auto tool changer.</summary>
    ''' <param name="stationID">The station to check.</param>
    ''' <param name="turretID">The turret to check.</param>
    ''' <returns>True if the station has an auto tool changer; otherwise, false.</returns>
    ''' <remarks><see cref="ESPRIT.DocumentProperties.UseATC"/> must be true and positive integers must be passed in stationID and turretID parameters.</remarks>
    Public Shared Function HasAutoToolChanger(ByVal stationID As Integer, Optional ByVal turretID As Integer = 1) As Boolean
        Return ToolUtilities.HasAutoToolChanger(DocumentManagerBase.ActiveDocument, stationID, turretID)
    End Function

    ''' <summary>
    ''' Determines if the currently active document station has an ATC.
    ''' Takes into account that the user could set up a machine that has functionality similar to DMU 80, where a station holds two turrets, but only a single turret has an ATC. For a given ATC station, it will determine if an ATC exists for any single turret.
    ''' </summary>
    ''' <returns>True if the station has an auto tool changer; otherwise, false.</returns>
    ''' <remarks><see cref="ESPRIT.DocumentProperties.UseATC"/> must be true.</remarks>
    Public Shared Function HasAutoToolChangerStationAnyTurret() As Boolean
        Return ToolUtilities.HasAutoToolChangerStationAnyTurret(DocumentManagerBase.ActiveDocument)
    End Function

    ''' <summary>Checks the active document to determine if a free station is avaiable. If a free station is found, the returnStationID and returnTurretID parameters are set to the ID's of the free station. Supports all machine/configuration modes.</summary>
    ''' <param name="turretID">In the case of machines using the module concept, if a turret is passed, then only one turret is checked. If 0 is passed, then all turrets are checked sequentially until a free station is found.</param>
    ''' <param name="returnStationID">The first 'free' station found.</param>
    ''' <returns>True if a free station is found.</returns>
    Public Shared Function HasAvailableStation(Optional ByRef turretID As Integer = Nothing, Optional ByRef returnStationID As Integer = Nothing) As Boolean
        Return ToolUtilities.HasAvailableStation(DocumentManagerBase.ActiveDocument, turretID, returnStationID)
    End Function

    ''' <summary>Checks the active document to determine if a free station is avaiable. If a free station is found, the returnStationID and returnTurretID parameters are set to the ID's of the free station. Supports all machine/configuration modes.</summary>
    ''' <param name="stationSearchOrder">The order in which to search for an available station. A station is considered free if it's status is espFree. If this parameter is set to espSortOrderDefined, HasAvailableStation is called with the turretID and returnStationID arguments. If this parameter is set to espSortOrderAscending, the lowest numbered free station is returned.</param>
    ''' <param name="turretID">In the case of machines using the module concept, if a turret is passed, then only one turret is checked. If 0 is passed, then all turrets are checked sequentially until a free station is found.</param>
    ''' <param name="returnStationID">The free station.</param>
    ''' <returns>True if a free station is found.</returns>
    Public Shared Function HasAvailableStation(ByVal stationSearchOrder As EspritConstants.espSortOrder, Optional ByRef turretID As Integer = Nothing, Optional ByRef returnStationID As Integer = Nothing) As Boolean
        ' Any order other than espSortOrderAscending goes through the two-argument overload;
        ' espSortOrderAscending is passed on to ToolUtilities.HasAvailableStation.
        If stationSearchOrder <> EspritConstants.espSortOrder.espSortOrderAscending Then Return HasAvailableStation(turretID, returnStationID) Else Return ToolUtilities.HasAvailableStation(DocumentManagerBase.ActiveDocument, stationSearchOrder, turretID, returnStationID)
    End Function

    ''' <summary>Determines if a tool was found for technology's primary tool ID parameter.</summary>
    ''' <param name="technology"> A technology: milling, profile, or rework.</param>
    ''' <param name="returnToolTech">A tool or a cloned technology where properties for that tool were found.</param>
    ''' <returns>A boolean value indicating whether a primary tool was found.</returns>
    Public Shared Function HasPrimaryTool(ByVal technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, ToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>Determines if a tool was found for technology's finish tool ID (Tool1OrFinishToolIDParameterName) parameter.</summary>
    ''' <param name="technology"> A technology: milling, profile, or rework.</param>
    ''' <param name="returnToolTech">A tool or a cloned technology where properties for that tool were found.</param>
    ''' <returns>A boolean value indicating whether the finish tool was found.</returns>
    Public Shared Function HasFinishTool(ByVal technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, FinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>Determines if a tool was found for technology's finish tool ID (FloorFinishToolIDParameterName) parameter.</summary>
    ''' <param name="technology"> A technology: milling, profile, or rework.</param>
    ''' <param name="returnToolTech">A tool or a cloned technology where properties for that tool were found.</param>
    ''' <returns>A boolean value indicating whether the floor finish tool was found.</returns>
    Public Shared Function HasFloorFinishTool(ByVal technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, FloorFinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>Determines if a tool was found for technology's trailing tool ID parameter.</summary>
    ''' <param name="technology"> A technology: milling, profile, or rework.</param>
    ''' <param name="returnToolTech">A tool or a cloned technology to where properties for that tool were found.</param>
    ''' <returns>A boolean value indicating whether a trailing tool was found.</returns>
    Public Shared Function HasTrailingTool(ByVal technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, TrailingToolToolIDParameterName, returnToolTech)
    End Function

    Private Shared Function HasToolByParameterName(ByVal technology As EspritTechnology.ITechnology, ByVal parameterName As String, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        ' Cleared first, so a missing parameter or a failed lookup always leaves returnToolTech as
        ' Nothing.
        returnToolTech = Nothing
        ' The parameter value is read as a string tool ID. Because returnToolTech is a Technology,
        ' this calls the Technology overload of ToolExists. Without the parameter the function
        ' falls off the end and returns False.
        If TechnologyParameterUtilities.HasParameter(technology, parameterName) Then Return ToolExists(technology(parameterName).Value.ToString, returnToolTech)
    End Function

    ''' <summary>Plots a custom geometry.</summary>
    ''' <param name="customGeometry">The geometry to plot.</param>
    ''' <returns>An array of graphic objects.</returns>
    Public Shared Function PlotCustomGeometry(ByVal customGeometry As EspritTechnology.IGeometry) As Esprit.GraphicObject()
        ' Elements are 1-based, from 1 to Count. A Count of 0 sends an empty array to AddElements.
        If customGeometry Is Nothing Then Throw New ArgumentNullException("customGeometry")

        Dim geometryElements As New List(Of EspritGeometryBase.ComGeoBase)
        ' Held as Object so the array reaches the COM AddElements call as one Variant argument.
        Dim elements As Object

        For index As Integer = 1 To customGeometry.Count
            geometryElements.Add(CType(customGeometry(index), EspritGeometryBase.ComGeoBase))
        Next

        elements = geometryElements.ToArray
        ' Cast throws InvalidCastException if AddElements returns an item that is not a
        ' GraphicObject.
        Return AttributesUtilitiesActive.CheckAttributes(CType(DocumentManager.ActiveGraphicsCollection.AddElements(elements), IEnumerable).Cast(Of Esprit.GraphicObject).ToArray)
    End Function

    ''' <summary>
    ''' Same flow as PlotCustomGeometry, except that each feature element is unwrapped through
    ''' ElementObject before plotting.
    ''' </summary>
    Private Shared Function PlotProfile(ByVal profile As EspritFeatures.IComDraftConicFeature) As Esprit.GraphicObject()
        If profile Is Nothing Then Throw New ArgumentNullException("profile")

        Dim geometryElements As New List(Of EspritGeometryBase.ComGeoBase)
        Dim elements As Object

        For index As Integer = 1 To profile.Count
            geometryElements.Add(CType(CType(profile(index), EspritFeatures.IComFeatureElement).ElementObject, EspritGeometryBase.ComGeoBase))
        Next

        elements = geometryElements.ToArray
        Return AttributesUtilitiesActive.CheckAttributes(CType(DocumentManager.ActiveGraphicsCollection.AddElements(elements), IEnumerable).Cast(Of Esprit.GraphicObject).ToArray)
    End Function

    ''' <summary>Plots a cutter profile.</summary>
    ''' <param name="tool">The tool whose tip is to be defined.</param>
    ''' <returns>An array of graphic objects.</returns>
    Public Shared Function PlotCutterProfile(ByVal tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim cutterProfile As EspritFeatures.IComDraftConicFeature = Nothing

        Try
            ' Any failure here, including tool being Nothing, is swallowed. The profile stays
            ' Nothing and PlotProfile then throws ArgumentNullException for "profile", so callers
            ' see that exception for every creation failure.
            cutterProfile = DocumentManagerBase.ActiveDocument.CreateCutterProfile(tool.ToolID)
        Catch ex As Exception
        End Try

        Return PlotProfile(cutterProfile)
    End Function

    ''' <summary>Gets the holder profile of a tool.</summary>
    ''' <param name="tool">The tool whose holder will be exported.</param>
    ''' <returns>An array of graphic objects.</returns>
    Public Shared Function PlotHolderProfile(ByVal tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim holderProfile As EspritFeatures.IComDraftConicFeature = Nothing

        Try
            ' Same failure path as PlotCutterProfile: a failed holder profile surfaces as
            ' ArgumentNullException from PlotProfile.
            holderProfile = DocumentManagerBase.ActiveDocument.CreateHolderProfile(tool.ToolID)
        Catch ex As Exception
        End Try

        Return PlotProfile(holderProfile)
    End Function

    ''' <summary>Gets the shank profile of a tool.</summary>
    ''' <param name="tool">The tool whose shank is to be defined.</param>
    ''' <returns>An array of graphic objects.</returns>
    Public Shared Function PlotShankProfile(ByVal tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim shankProfile As EspritFeatures.IComDraftConicFeature = Nothing

        Try
            ' Same failure path as PlotCutterProfile: a failed shank profile surfaces as
            ' ArgumentNullException from PlotProfile.
            shankProfile = DocumentManagerBase.ActiveDocument.CreateShankProfile(tool.ToolID)
        Catch ex As Exception
        End Try

        Return PlotProfile(shankProfile)
    End Function

    ''' <summary>Gets the tool profile of a given tool.</summary>
    ''' <param name="tool">The tool whose profile is to be created.</param>
    ''' <returns>An array of graphic objects.</returns>
    Public Shared Function PlotToolProfile(ByVal tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim toolProfile As EspritFeatures.IComDraftConicFeature = Nothing

        Try
            ' Same failure path as PlotCutterProfile: a failed tool profile surfaces as
            ' ArgumentNullException from PlotProfile.
            toolProfile = DocumentManagerBase.ActiveDocument.CreateToolProfile(tool.ToolID)
        Catch ex As Exception
        End Try

        Return PlotProfile(toolProfile)
    End Function

    ''' <summary>Finds out whether a position in the Tool Management is occupied by a tool or not.</summary>
    ''' <param name="turretID"> Turret ID (0 for standard turrets).</param>
    ''' <param name="stationID"> Station/Pot ID.</param>
    ''' <param name="returnTool"> The tool in the position.</param>
    ''' <returns>True if the station contains a tool; otherwise, false.</returns>
    Public Shared Function StationContainsTool(ByVal turretID As Integer, ByVal stationID As Integer, Optional ByRef returnTool As EspritTechnology.Tool = Nothing) As Boolean
        ' The loop variable is the ByRef returnTool itself, so on a match it already holds that
        ' tool. Both turret and station must match.
        For Each returnTool In GetTools()
            With DocumentManagerBase.ActiveDocument.ToolAssemblies
                ' AndAlso skips GetStation when the turret differs. Both lookups run once per
                ' tool, so the cost grows with the tool count.
                If .GetTurret(returnTool.ToolID).TurretID = turretID AndAlso .GetStation(returnTool.ToolID).StationID = stationID Then Return True
            End With
        Next

        ' Reached only without a match. Clears the last tool the loop left in returnTool.
        returnTool = Nothing

        Return False
    End Function

    ''' <summary>Finds out whether the station is empty.</summary>
    ''' <param name="turretID"> Turret ID (0 for standard turrets).</param>
    ''' <param name="stationID"> Station/Pot ID.</param>
    ''' <returns>True if the station is empty; otherwise, false.</returns>
    Public Shared Function StationIsEmpty(ByVal turretID As Integer, ByVal stationID As Integer) As Boolean
        ' Exact negation: a station counts as empty only when no tool reports that turret and
        ' station.
        Return Not StationContainsTool(turretID, stationID)
    End Function

    Public Shared Shadows Function TechnologyFromTool(ByVal tool As EspritTechnology.Tool) As EspritTechnology.Technology
        ' Shadows hides the base member of the same name. DirectCast throws InvalidCastException,
        ' instead of returning Nothing, when the object is not a Technology.
        Return DirectCast(tool, EspritTechnology.Technology)
    End Function

    ''' <summary>Checks whether the tool exists in the current Tool Library.</summary>
    ''' <param name="toolID">The tool ID.</param>
    ''' <param name="returnTool">The tool (returns Nothing (VB) or null (C#) if it doesn't find the tool).</param>
    ''' <returns>True if the tool exists; otherwise, false.</returns>
    Public Shared Function ToolExists(ByVal toolID As String, Optional ByRef returnTool As EspritTechnology.Tool = Nothing) As Boolean
        ' Cleared first, so any exception below, from a missing ID or a failed cast, leaves
        ' Nothing and returns False.
        returnTool = Nothing

        Try
            ' Looks the tool up by its ID string through the Tools indexer.
            returnTool = DirectCast(GetTools()(toolID), EspritTechnology.Tool)
        Catch ex As Exception
        End Try

        Return returnTool IsNot Nothing
    End Function

    ''' <summary>Checks whether the tool exists in the current Tool Library.</summary>
    ''' <param name="toolID">The tool ID.</param>
    ''' <param name="returnTechnology">A default technology of type milling, profile or rework (returns Nothing (VB) or null (C#) if it doesn't find the tool).</param>
    ''' <returns>True if the tool exists; otherwise, false.</returns>
    Public Shared Function ToolExists(ByVal toolID As String, ByRef returnTechnology As EspritTechnology.Technology) As Boolean
        ' Same contract as the Tool overload, but the result is typed as Technology.
        returnTechnology = Nothing

        Try
            returnTechnology = DirectCast(GetTools()(toolID), EspritTechnology.Technology)
        Catch ex As Exception
        End Try

        Return returnTechnology IsNot Nothing
    End Function

    Public Shared Function TryGetTool1(ByVal technology As EspritTechnology.ITechnology, ByRef returnTool1 As EspritTechnology.Tool) As Boolean
        returnTool1 = Nothing
        With technology
            ' Presence is tested with ToolIDCLCodes.Tool1, but the value is read by
            ' Tool1CLCodeStr, so the two must name the same CL code. Without it the function falls
            ' off the end and returns False.
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool1) Then
                ' returnTool1 is a Tool, so this calls the Tool overload of ToolExists.
                Return ToolExists(.Item(Tool1CLCodeStr).Value.ToString, returnTool1)
            End If
        End With
    End Function

    Public Shared Function TryGetTool2(ByVal technology As EspritTechnology.ITechnology, ByRef returnTool2 As EspritTechnology.Tool) As Boolean
        returnTool2 = Nothing
        With technology
            ' The same pairing applies here: ToolIDCLCodes.Tool2 and Tool2CLCodeStr must name the
            ' same CL code. Without it the function returns False.
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool2) Then
                Return ToolExists(.Item(Tool2CLCodeStr).Value.ToString, returnTool2)
            End If
        End With
    End Function

    Public Shared Function TryGetTool3(ByVal technology As EspritTechnology.ITechnology, ByRef returnTool3 As EspritTechnology.Tool) As Boolean
        returnTool3 = Nothing
        With technology
            ' The same pairing applies here: ToolIDCLCodes.Tool3 and Tool3CLCodeStr must name the
            ' same CL code. Without it the function returns False.
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool3) Then
                Return ToolExists(.Item(Tool3CLCodeStr).Value.ToString, returnTool3)
            End If
        End With
    End Function

End Class
