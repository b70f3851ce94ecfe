''' <summary>
''' Utility methods to work with NC Tools.
''' </summary>
Public Class ToolUtilities
#Region "Constants & Methods that use them"
    ''' <summary> String value of the CLCode for the primary tool ID, which is the CLCode string value for <see cref="ToolIDCLCodes.Tool1">ToolIDCLCode.Tool1 (498)</see>, "498".</summary>
    Public Const Tool1CLCodeStr As String = "498"
    ''' <summary> String value of the CLCode for the ID of the second available tool, which is the CLCode string value for <see cref="ToolIDCLCodes.Tool2">ToolIDCLCode.Tool2 (711)</see>, "711".</summary>
    Public Const Tool2CLCodeStr As String = "711"
    ''' <summary> String value of the CLCode for the ID of the third available tool, which is the CLCode string value for <see cref="ToolIDCLCodes.Tool3">ToolIDCLCode.Tool3 (1707)</see>, "1707".</summary>
    Public Const Tool3CLCodeStr As String = "1707"

    ''' <summary> The name of the Tool Parameter that contains the ID of the tool.</summary>
    Public Const ToolIDParameterName As String = "ToolID"
    ''' <summary> The name of the Parameter that contains the ID of the finish tool.</summary>
    Public Const FinishToolIDParameterName As String = "FinishToolID"
    ''' <summary> The name of the Parameter that contains the ID of the floor finish tool.</summary>
    Public Const FloorFinishToolIDParameterName As String = "FloorFinishToolID"
    ''' <summary> The name of the Parameter that contains the ID of the trailing tool.</summary>
    Public Const TrailingToolToolIDParameterName As String = "TrailingToolID"

    ''' <summary> The value assigned to parameters such as "Tool Name" when no value is selected.</summary>
    Public Const UnselectedToolId As String = "--??????--"

    ''' <summary>
    ''' Shared by every station range check, so all of them report the same valid range.
    ''' </summary>
    Protected Const StationIDOutOfRange As String = "StationID must be from 1 to the Stations.Count for that Turret."
    ''' <summary>
    ''' Shared by every turret range check, including the zero and negative cases.
    ''' </summary>
    Protected Const TurretIDOutOfRange As String = "TurretID must be from 1 to Turrets.Count."

    ''' <summary> Helper so I don't need to declare variables just to cast inline.</summary>
    Public Shared Function CTool(tool As Object) As EspritTechnology.Tool
        ' TryCast returns Nothing instead of throwing when the object is not a Tool.
        Return TryCast(tool, EspritTechnology.Tool)
    End Function

    ''' <summary> Get the array of booleans that correspond to stations 1 to Stations.Count inclusive. Corrects zero-indexed collection to be 1-indexed. The first value will be false.</summary>
    ''' <param name="stations">The Collection of Stations for a Turret.</param>
    ''' <returns>An array of values from stations 1 to Stations.Count inclusive. The first (0) value in the array will be <c>False</c>.</returns>
    Public Shared Function GetAutoToolChangerSettings(stations As Esprit.Stations) As Boolean()
        With stations
            ' The bound in Dim is the upper index, not the length, so Count stations give Count +
            ' 1 slots. With 4 stations the array has 5 entries, values(1) to values(4) hold the
            ' stations, and values(0) is unused, so values(n) matches station n.
            Dim values(.Count) As Boolean ' Index 0 will default to false.
            ' Stations are read by their one-based ID from 1 to Count.
            For i = 1 To .Count
                values(i) = .Item(i).AutomaticToolChange
            Next
            Return values
        End With
    End Function

    ''' <summary> Get the array of booleans that correspond to stations 1 to Stations.Count inclusive for each Turret (1 to Turrets.Count inclusive). Corrects zero-indexed collection to be 1-indexed. The first value will be false.</summary>
    ''' <returns>An array with one array of station values per Turret, in Turret order. The first (0) value of each station array will be <c>False</c>.</returns>
    Public Shared Function GetAutoToolChangerSettings() As Boolean()()
        Dim values As New List(Of Boolean())
        With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            For turretID = 1 To .Count
                ' The outer array is zero-based while each inner array is one-based. Turret 1's
                ' station 3 is therefore values(0)(3), not values(1)(3).
                values.Add(GetAutoToolChangerSettings(.Item(turretID).Stations))
            Next
        End With
        Return values.ToArray()
    End Function

    ''' <summary>
    ''' Get the bounding box of the bounded elements of the geometry.
    ''' </summary>
    ''' <param name="geometry">The geometry containing ComGeoBounded objects.</param>
    ''' <returns>An array of two <see cref="EspritGeometry.ComPoint">points</see>, 
    ''' the first is the minimum corner and the second the maximum corner of the box.</returns>
    Public Shared Function GetBoundingBox(geometry As EspritTechnology.IGeometry) As EspritGeometry.ComPoint()
        ' Non-bounded elements are ignored here, unlike PlotCustomGeometry, which requires every
        ' element to be a ComGeoBase.
        Dim items = CType(geometry, IEnumerable).OfType(Of EspritGeometryBase.ComGeoBounded)()
        Dim box(1) As EspritGeometryBase.IComPoint
        ' First throws InvalidOperationException when the geometry holds no ComGeoBounded element.
        ' Elements of any other type are dropped by OfType and never affect the box.
        items.First().Box(box(0), box(1))
        Dim xmin, ymin, zmin As Double
        ' The extremes are seeded from the first element's own box, not from zero. Starting at
        ' zero would stretch the box to the origin for geometry that lies entirely away from it.
        box(0).GetXyz(xmin, ymin, zmin)
        Dim xmax, ymax, zmax As Double
        box(1).GetXyz(xmax, ymax, zmax)
        For Each obj In items.Skip(1)
            ' The same two-point array is reused for every element, so box(0) and box(1) hold only
            ' the current element's corners. The running result is kept in the six Doubles.
            obj.Box(box(0), box(1))
            ' Minimums are compared only against corner 0 and maximums only against corner 1.
            ' Example: boxes (0,0,0)-(2,1,1) and (-1,0,0)-(1,3,1) combine to (-1,0,0)-(2,3,1).
            If box(0).X < xmin Then xmin = box(0).X
            If box(0).Y < ymin Then ymin = box(0).Y
            If box(0).Z < zmin Then zmin = box(0).Z
            If box(1).X > xmax Then xmax = box(1).X
            If box(1).Y > ymax Then ymax = box(1).Y
            If box(1).Z > zmax Then zmax = box(1).Z
        Next
        ' New points are built from the accumulated Doubles, so the result does not depend on the
        ' reused box array.
        Return {ComGeometryUtilities.GetComPoint(xmin, ymin, zmin), ComGeometryUtilities.GetComPoint(xmax, ymax, zmax)}
    End Function

    ''' <summary> Get the path of the Tools folder.</summary>
    ''' <returns>A path as <see cref="String"/></returns>
    Public Shared Function GetToolFolder() As String
        Return EspritManager.Configuration.GetFileDirectory(EspritConstants.espFileType.espFileNCTools)
    End Function

    ''' <summary> Calls <see cref="GetToolIDs(EspritTechnology.ITechnology)"/> using the <see cref="Esprit.PartOperation"/>'s 
    ''' <see cref="Esprit.PartOperation.Technology">Technology</see> object.</summary>
    ''' <returns>A list of the IDs of the tools that are set for this operation.</returns>
    ''' <seealso cref="GetToolIDs(EspritTechnology.ITechnology)"/>
    Public Shared Function GetToolIDs(operation As Esprit.PartOperation) As List(Of String)
        Return GetToolIDs(operation.Technology)
    End Function

    ''' <summary> Helper to access CLCodes "498", "711", and "1707" values together that normally represent the three <see cref="EspritTechnology.Tool">Tool</see> IDs.</summary>
    ''' <param name="technology">The technology object from the desired operation.</param>
    ''' <returns>A <see cref="List(Of String)"/> of tool IDs.</returns>
    Public Shared Function GetToolIDs(ByVal technology As EspritTechnology.ITechnology) As List(Of String)
        Dim returnList As New List(Of String)
        With technology
            ' Codes that are absent are skipped, so a list position does not identify the CLCode.
            ' If only "711" and "1707" are present, item 0 is the "711" value. Values are not
            ' compared with UnselectedToolId, so "--??????--" can appear in the list.
            If .HasClCode(ToolIDCLCodes.Tool1) Then returnList.Add(.Item(Tool1CLCodeStr).Value.ToString)
            If .HasClCode(ToolIDCLCodes.Tool2) Then returnList.Add(.Item(Tool2CLCodeStr).Value.ToString)
            If .HasClCode(ToolIDCLCodes.Tool3) Then returnList.Add(.Item(Tool3CLCodeStr).Value.ToString)
        End With
        Return returnList
    End Function

    ''' <summary> Get the Tools from the document.</summary>
    ''' <returns>A collection of <see cref="EspritTechnology.Tool">Tools</see>.</returns>
    Public Shared Function GetTools() As EspritTools.Tools
        ' Reads the document's tool collection on every call. ToolExists and StationContainsTool
        ' call this once per lookup.
        Return EspritManager.Tools
    End Function

    ''' <summary> Calls <see cref="GetTools(EspritTechnology.ITechnology)"/> using the <see cref="Esprit.PartOperation"/>'s 
    ''' <see cref="Esprit.PartOperation.Technology">Technology</see> object.</summary>
    ''' <param name="operation">An NC <see cref="Esprit.PartOperation">Operation</see>.</param>
    ''' <returns>A <see cref="Dictionary(Of Integer, EspritTechnology.Tool)"/> of <see cref="EspritTechnology.Tool">Tools</see> according to the operation's parameters.</returns>
    Public Shared Function GetTools(ByVal operation As Esprit.PartOperation) As Dictionary(Of Integer, EspritTechnology.Tool)
        Return GetTools(operation.Technology)
    End Function

    ''' <summary> Get a collection of keypair values from the CLCode of the parameter as an integer, like for "Primary Tool". Only contains existing Tools.</summary>
    ''' <param name="technology">An NC <see cref="EspritTechnology.Technology">Technology</see>.</param>
    ''' <returns>A collection of actual <see cref="EspritTechnology.Tool">Tools</see>.</returns>
    ''' <remarks>CLCodes are skipped if the technology does not have them or their tool does not exist.</remarks>
    Public Shared Function GetTools(technology As EspritTechnology.ITechnology) As Dictionary(Of Integer, EspritTechnology.Tool)
        ' Keyed by the CLCode, so a tool is found by its role, not by its position. A missing or
        ' unresolved code simply has no key. The three keys are distinct, so Add cannot hit a
        ' duplicate.
        Dim returnDic As New Dictionary(Of Integer, EspritTechnology.Tool)
        ' One variable is shared by all three lookups. This works because ToolExists sets it to
        ' Nothing before each lookup, so a failed lookup cannot carry over the previous tool.
        Dim tool As EspritTechnology.Tool = Nothing
        With technology
            If .HasClCode(ToolIDCLCodes.Tool1) AndAlso ToolExists(.Item(Tool1CLCodeStr).Value.ToString, tool) Then returnDic.Add(ToolIDCLCodes.Tool1, tool)
            If .HasClCode(ToolIDCLCodes.Tool2) AndAlso ToolExists(.Item(Tool2CLCodeStr).Value.ToString, tool) Then returnDic.Add(ToolIDCLCodes.Tool2, tool)
            If .HasClCode(ToolIDCLCodes.Tool3) AndAlso ToolExists(.Item(Tool3CLCodeStr).Value.ToString, tool) Then returnDic.Add(ToolIDCLCodes.Tool3, tool)
        End With
        Return returnDic
    End Function

    ''' <summary> Get whether a Station on a Turret has an automatic tool changer.</summary>
    ''' <param name="stationID">The ID of the Station to check.</param>
    ''' <param name="turretID">The ID of the turret to check in. Default = 1.</param>
    ''' <returns>True if Station <paramref name="stationID"/> has AutomaticToolChange = True.</returns>
    Public Shared Function HasAutoToolChanger(ByVal stationID As Integer, Optional ByVal turretID As Integer = 1) As Boolean
        ' Lower bounds are checked before the document is touched. Upper bounds depend on the
        ' machine, so they are checked against the actual counts below.
        If 1 > stationID Then Throw New ArgumentOutOfRangeException("stationID", StationIDOutOfRange)
        If 1 > turretID Then Throw New ArgumentOutOfRangeException("TurretID", TurretIDOutOfRange)
        With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            ' The turret is validated before its Stations collection is read, so a turret ID that
            ' is too high reports the turret error, not the station error.
            If turretID <= .Count Then
                With .Item(turretID).Stations
                    If stationID <= .Count Then Return .Item(stationID).AutomaticToolChange
                    ' Reached only when stationID is above that turret's station count.
                    Throw New ArgumentOutOfRangeException("StationID", StationIDOutOfRange)
                End With
            End If
            Throw New ArgumentOutOfRangeException("TurretID", TurretIDOutOfRange)
        End With
    End Function

    ''' <summary> Get whether any of the given Stations has an automatic tool changer.</summary>
    ''' <param name="stations">The collection of <see cref="Esprit.Station">Stations</see> on a <see cref="Esprit.Turret">Turret</see> to check.</param>
    ''' <returns>True if any Station has AutomaticToolChange = True.</returns>
    Public Shared Function HasAutoToolChangerAnyStation(ByVal stations As Esprit.Stations) As Boolean
        ' An empty Stations collection skips the loop and the function returns False.
        For Each station As Esprit.Station In stations
            If station.AutomaticToolChange Then Return True
        Next
    End Function

    ''' <summary> Get whether any Station of any Turret has an automatic tool changer.</summary>
    ''' <returns>True if any station has AutomaticToolChange = True.</returns>
    Public Shared Function HasAutoToolChangerStationAnyTurret() As Boolean
        ' A machine with no turrets returns False.
        For Each turret As Esprit.Turret In EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            If HasAutoToolChangerAnyStation(turret.Stations) Then Return True
        Next
    End Function

    ''' <summary> Get the first available station in the machine.</summary>
    ''' <param name="turretID">Optional. 0 (default) checks all turrets and returns the turret in which an empty station was found.</param>
    ''' <param name="returnStationID">Returns the ID of the empty station.</param>
    ''' <returns>True if there is an empty station.</returns>
    Public Shared Function HasAvailableStation(Optional ByRef turretID As Integer = 0, Optional ByRef returnStationID As Integer = 0) As Boolean
        With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            Select Case turretID
                Case 0 ' Check all turrets
                    For twID = 1 To .Count
                        ' The ByRef returnStationID is the loop counter itself, so returning
                        ' inside the loop hands the found station straight back to the caller.
                        ' When False is returned it holds whatever the last loop left, which is
                        ' not a valid station ID.
                        For returnStationID = 1 To .Item(twID).Stations.Count
                            ' Each StationIsEmpty call walks every tool in the document. The cost
                            ' of this search grows with stations multiplied by tools.
                            If StationIsEmpty(twID, returnStationID) Then
                                ' turretID is written only when a station is found. After a False
                                ' result in the all-turrets case it stays 0.
                                turretID = twID
                                Return True
                            End If
                        Next
                    Next
                ' Count is read when the Case runs, so the valid range follows the current machine
                ' definition. Negative values and values above Count reach Case Else.
                Case 1 To .Count
                    For returnStationID = 1 To .Item(turretID).Stations.Count
                        If StationIsEmpty(turretID, returnStationID) Then Return True
                    Next
                Case Else
                    Throw New ArgumentOutOfRangeException("turretID", TurretIDOutOfRange)
            End Select
        End With
        Return False
    End Function

    ''' <summary> Get the first available station in the machine.</summary>
    ''' <param name="stationSearchOrder">The order in which to search for an empty <see cref="Esprit.Station"/>.</param>
    ''' <param name="turretID">Optional. 0 (default) checks all turrets and returns the turret in which an empty station was found.</param>
    ''' <param name="returnStationID">Returns the ID of the empty station.</param>
    ''' <returns>True if there is an empty station.</returns>
    Public Shared Function HasAvailableStation(ByVal stationSearchOrder As EspritConstants.espSortOrder, Optional ByRef turretID As Integer = 0, Optional ByRef returnStationID As Integer = 0) As Boolean
        ' Only espLastStationFirst changes the order. Every other sort order falls through to the
        ' first-to-last search.
        If stationSearchOrder = EspritConstants.espSortOrder.espLastStationFirst Then
            With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
                Select Case turretID
                    Case 0 ' Check all turrets
                        For twID = 1 To .Count
                            ' Turrets are still searched from 1 upward; only the stations within
                            ' each turret are searched from last to first.
                            For returnStationID = .Item(twID).Stations.Count To 1 Step -1
                                If StationIsEmpty(twID, returnStationID) Then
                                    turretID = twID
                                    Return True
                                End If
                            Next
                        Next
                    Case 1 To .Count
                        For returnStationID = .Item(turretID).Stations.Count To 1 Step -1
                            If StationIsEmpty(turretID, returnStationID) Then Return True
                        Next
                    Case Else
                        Throw New ArgumentOutOfRangeException("turretID", TurretIDOutOfRange)
                End Select
            End With
        Else
            ' turretID and returnStationID are passed ByRef again, so the found turret and station
            ' reach this method's caller.
            Return HasAvailableStation(turretID, returnStationID)
        End If
    End Function

    ''' <summary> Get the <see cref="EspritConstants.espToolMillShankType">ShankType</see> from the <see cref="EspritTechnology.Tool">Tool</see>. </summary>
    ''' <param name="tool">The Tool from which to get the ShankType.</param>
    ''' <returns>The <see cref="EspritConstants.espToolMillShankType">espToolMillShankType</see> of the <paramref name="tool"/>.<para>No ShankType if the return is Nothing.</para></returns>
    Public Shared Function GetShankType(ByVal tool As EspritTechnology.Tool) As Nullable(Of EspritConstants.espToolMillShankType)
        ' A Tool is passed as its Technology, so both overloads read the same CLCode. A tool of
        ' Nothing fails when HasClCode is called on it.
        Return GetShankType(CType(tool, EspritTechnology.Technology))
    End Function

    ''' <summary> Get the <see cref="EspritConstants.espToolMillShankType">ShankType</see> from the <see cref="EspritTechnology.Tool">Tool</see>. This method relies
    ''' upon the CLCode value "2520".</summary>
    ''' <param name="toolTech">The Tool's Technology from which to get the ShankType.</param>
    ''' <returns>The <see cref="EspritConstants.espToolMillShankType">espToolMillShankType</see> of the <paramref name="toolTech"/>.<para>No ShankType if the return is Nothing.</para></returns>
    Public Shared Function GetShankType(ByVal toolTech As EspritTechnology.Technology) As Nullable(Of EspritConstants.espToolMillShankType)
        ' Without this CLCode the function ends without Return, so it yields Nothing, meaning a
        ' Nullable with HasValue = False.
        If toolTech.HasClCode(CLCodes.CL.ShankType) Then
            Return CType(toolTech("2520").Value, EspritConstants.espToolMillShankType)
        End If
    End Function

    ''' <summary> Get whether the <see cref="EspritTechnology.Tool">Tool</see> has a Custom Shank.</summary>
    ''' <param name="tool">The Tool to check.</param>
    ''' <returns>True if the Shank Type is espToolMillShankType.espCustomShank. Otherwise False.</returns>
    Public Shared Function HasCustomShank(ByVal tool As EspritTechnology.Tool) As Boolean
        ' Equals on a Nullable with no value returns False for any enum value. A tool without the
        ' shank CLCode therefore reports no custom shank instead of throwing.
        Return GetShankType(tool).Equals(EspritConstants.espToolMillShankType.espCustomShank)
    End Function

    ''' <summary> Get whether the <see cref="EspritTechnology.Tool">Tool</see> Technology has a Custom Shank.</summary>
    ''' <param name="toolTech">The Tool Technology to check.</param>
    ''' <returns>True if the Shank Type is espToolMillShankType.espCustomShank. Otherwise False.</returns>
    Public Shared Function HasCustomShank(ByVal toolTech As EspritTechnology.Technology) As Boolean
        Return GetShankType(toolTech).Equals(EspritConstants.espToolMillShankType.espCustomShank)
    End Function

    ''' <summary> Checks Shank Type and retrieves its geometry.</summary>
    ''' <param name="tool">The Tool to check.</param>
    ''' <param name="returnCustomShank">Returns the Custom Shank's Geometry.</param>
    ''' <returns>True if the Shank Type is espToolMillShankType.espCustomShank. Otherwise False.</returns>
    Public Shared Function HasCustomShank(ByVal tool As EspritTechnology.Tool, ByRef returnCustomShank As EspritTechnology.IGeometry) As Boolean
        ' Delegates to the Technology overload, so the ByRef geometry follows the same rules
        ' there.
        Return HasCustomShank(CType(tool, EspritTechnology.Technology), returnCustomShank)
    End Function

    ''' <summary> Checks Shank Type and retrieves its geometry.</summary>
    ''' <param name="toolTech">The Technology that corresponds to the current Tool.</param>
    ''' <param name="returnCustomShank">Returns the Custom Shank's Geometry (CLCode "2546").</param>
    ''' <returns>True if the Shank Type is espToolMillShankType.espCustomShank. Otherwise False.</returns>
    Public Shared Function HasCustomShank(ByVal toolTech As EspritTechnology.Technology, ByRef returnCustomShank As EspritTechnology.IGeometry) As Boolean
        ' When the shank is not custom, returnCustomShank is not assigned and keeps the value the
        ' caller passed in.
        If GetShankType(toolTech).Equals(EspritConstants.espToolMillShankType.espCustomShank) Then
            returnCustomShank = CType(toolTech("2546").Value, EspritTechnology.IGeometry)
            Return True
        End If
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="ToolIDParameterName"/>.</summary>
    ''' <param name="operation">An NC <see cref="Esprit.PartOperation">Operation</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Primary tool exists.</returns>
    Public Shared Function HasPrimaryTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(operation, ToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="ToolIDParameterName"/>.</summary>
    ''' <param name="technology">An NC <see cref="EspritTechnology.Technology">Technology</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Primary tool exists.</returns>
    Public Shared Function HasPrimaryTool(technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, ToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="FinishToolIDParameterName"/>.</summary>
    ''' <param name="operation">An NC <see cref="Esprit.PartOperation">Operation</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Finish tool exists.</returns>
    Public Shared Function HasFinishTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(operation, FinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="FinishToolIDParameterName"/>.</summary>
    ''' <param name="technology">An NC <see cref="EspritTechnology.Technology">Technology</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Finish tool exists.</returns>
    Public Shared Function HasFinishTool(technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, FinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="FloorFinishToolIDParameterName"/>.</summary>
    ''' <param name="operation">An NC <see cref="Esprit.PartOperation">Operation</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Floor Finish tool exists.</returns>
    Public Shared Function HasFloorFinishTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(operation, FloorFinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="FloorFinishToolIDParameterName"/>.</summary>
    ''' <param name="technology">An NC <see cref="EspritTechnology.Technology">Technology</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Floor Finish tool exists.</returns>
    Public Shared Function HasFloorFinishTool(ByVal technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, FloorFinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="TrailingToolToolIDParameterName"/>.</summary>
    ''' <param name="operation">An NC <see cref="Esprit.PartOperation">Operation</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Trailing tool exists.</returns>
    Public Shared Function HasTrailingTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(operation, TrailingToolToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName"/>, passing <see cref="TrailingToolToolIDParameterName"/>.</summary>
    ''' <param name="technology">An NC <see cref="EspritTechnology.Technology">Technology</see>.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.
    ''' <para>This parameter gets passed directly to <see cref="HasToolByParameterName"/>.</para></param>
    ''' <returns>True if the Trailing tool exists.</returns>
    Public Shared Function HasTrailingTool(ByVal technology As EspritTechnology.ITechnology, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(technology, TrailingToolToolIDParameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="HasToolByParameterName(EspritTechnology.ITechnology, String, ByRef EspritTechnology.Technology)"/> with the operation's Technology.</summary>
    ''' <param name="operation">An NC <see cref="Esprit.PartOperation">Operation</see>.</param>
    ''' <param name="parameterName">The name of the <see cref="EspritTechnology.Technology">Technology</see>'s Parameter that holds the tool ID.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.</param>
    ''' <returns>True if the parameter exists and its tool exists.</returns>
    Private Shared Function HasToolByParameterName(ByVal operation As Esprit.PartOperation, ByVal parameterName As String, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        Return HasToolByParameterName(operation.Technology, parameterName, returnToolTech)
    End Function

    ''' <summary> Calls <see cref="ToolExists"/> with the value of the named Parameter, if the Technology has that Parameter.</summary>
    ''' <param name="technology">An NC <see cref="EspritTechnology.Technology">Technology</see>.</param>
    ''' <param name="parameterName">The name of the <see cref="EspritTechnology.Technology">Technology</see>'s Parameter that holds the tool ID.</param>
    ''' <param name="returnToolTech">A reference to a <see cref="EspritTechnology.Technology">Technology</see> object for the tool.<para>This parameter gets passed directly to <see cref="ToolExists"/>.</para></param>
    ''' <returns>True if the parameter exists and its tool exists.</returns>
    Private Shared Function HasToolByParameterName(technology As EspritTechnology.ITechnology, ByVal parameterName As String, ByRef returnToolTech As EspritTechnology.Technology) As Boolean
        ' Cleared first so that a missing parameter leaves Nothing. Without a Return on that path
        ' the function yields False.
        returnToolTech = Nothing
        Dim parameter As EspritTechnology.Parameter = Nothing
        If TechnologyParameterUtilities.HasParameter(technology, parameterName, parameter) Then
            ' The parameter value is converted with ToString, so numeric and string IDs are looked
            ' up the same way.
            Return ToolExists(parameter.Value.ToString(), returnToolTech)
        End If
    End Function

    ''' <summary> Helper to compare the tool's style to the custom and additive tool styles.</summary>
    ''' <param name="tool">The tool to be tested for Custom Tool.</param>
    ''' <returns>True if the tool is a Custom tool or an Additive tool.</returns>
    Public Shared Function IsCustomTool(tool As EspritTechnology.Tool) As Boolean
        ' Rotational, non-rotational and additive styles all count as custom. Any other style
        ' reaches the end of the function and returns False.
        Select Case tool.ToolStyle
            Case EspritConstants.espToolType.espToolRotational,
                 EspritConstants.espToolType.espToolNonRotational
                Return True
            Case EspritConstants.espToolType.espToolAdditive ' 27
                Return True
        End Select
    End Function

    ''' <summary> Helper to compare the tool's style to the additive tool style.</summary>
    ''' <param name="tool">The tool to be tested for Additive tool.</param>
    ''' <returns>True if the tool is an Additive tool (27).</returns>
    Public Shared Function IsAdditiveTool(tool As EspritTechnology.Tool) As Boolean
        Return IsAdditiveTool(tool.ToolStyle)
    End Function

    ''' <summary> Helper to compare a tool style to the additive tool style.</summary>
    ''' <param name="toolStyle">The style of tool.</param>
    ''' <returns>True if the style is an Additive tool.</returns>
    Public Shared Function IsAdditiveTool(toolStyle As EspritConstants.espToolType) As Boolean
        ' Any style other than additive reaches the end of the function and returns False.
        Select Case toolStyle
            Case EspritConstants.espToolType.espToolAdditive ' 27
                Return True
        End Select
    End Function

    ''' <summary> Helper to compare the tool's style to the milling tool styles.</summary>
    ''' <param name="tool">The tool to be tested for Milling tool.</param>
    ''' <returns>True if the tool is a Milling tool.</returns>
    Public Shared Function IsMillTool(tool As EspritTechnology.Tool) As Boolean
        Return IsMillTool(tool.ToolStyle)
    End Function

    ''' <summary> Helper to compare a tool style to the milling tool styles.</summary>
    ''' <param name="toolStyle">The style of tool.</param>
    ''' <returns>True if the style is a Milling tool.</returns>
    Public Shared Function IsMillTool(toolStyle As EspritConstants.espToolType) As Boolean
        Select Case toolStyle
            ' The numeric range depends on the enum's underlying values 1 to 14. Renumbering the
            ' enum would change which styles count as milling.
            Case 1 To 14, EspritConstants.espToolType.espToolCrownMill,
                          EspritConstants.espToolType.espToolJockeyHobMill,
                          EspritConstants.espToolType.espToolCustomMillingCutter
                Return True
        End Select
    End Function

    ''' <summary> Helper to compare the tool's style to the turning tool styles.</summary>
    ''' <param name="tool">The tool to be tested for Turning tool.</param>
    ''' <returns>True if the tool is a Turning tool.</returns>
    Public Shared Function IsTurningTool(tool As EspritTechnology.Tool) As Boolean
        Return IsTurningTool(tool.ToolStyle)
    End Function

    ''' <summary> Helper to compare a tool style to the turning tool styles.</summary>
    ''' <param name="toolStyle">The style of tool.</param>
    ''' <returns>True if the style is a Turning tool.</returns>
    Public Shared Function IsTurningTool(toolStyle As EspritConstants.espToolType) As Boolean
        Select Case toolStyle
            ' Only underlying values 15 to 19 and 21 to 24 match; 20 falls in neither range and
            ' returns False.
            Case 15 To 19, 21 To 24
                Return True
        End Select
    End Function

    ''' <summary> Create <see cref="Esprit.GraphicObject">graphics</see> from the <see cref="EspritTechnology.IGeometry">custom Geometry</see>.</summary>
    ''' <param name="customGeometry">The geometry whose elements are plotted.</param>
    ''' <exception cref="ArgumentNullException">If <paramref name="customGeometry"/> is Nothing.</exception>
    Public Shared Function PlotCustomGeometry(customGeometry As EspritTechnology.IGeometry) As Esprit.GraphicObject()
        If customGeometry Is Nothing Then Throw New ArgumentNullException(NameOf(customGeometry))
        ' Cast, unlike OfType, throws InvalidCastException if any element is not a ComGeoBase, so
        ' nothing is plotted for mixed geometry.
        Return PlotElements(CType(customGeometry, IEnumerable).Cast(Of EspritGeometryBase.ComGeoBase))
    End Function

    ''' <summary> Create <see cref="Esprit.GraphicObject">graphics</see> from the elements, add them to Esprit's GraphicsCollection and check their attributes.</summary>
    ''' <param name="elements">The GeoBase elements to use when creating <see cref="Esprit.GraphicObject">graphics</see>.</param>
    ''' <returns>An array of the created <see cref="Esprit.GraphicObject">graphics</see>.</returns>
    Private Shared Function PlotElements(elements As IEnumerable(Of EspritGeometryBase.ComGeoBase)) As Esprit.GraphicObject()
        Dim graphicsCollection As Esprit.GraphicsCollection = EspritManager.GraphicsCollection
        Dim elementsVar As Object = elements.ToArray
        ' ToArray runs the Cast at once, so an element that is not a GraphicObject fails here
        ' rather than later in the caller.
        Dim graphics As Esprit.GraphicObject() = CType(graphicsCollection.AddElements(elementsVar), IEnumerable).Cast(Of Esprit.GraphicObject).ToArray
        Return AttributesUtilities.CheckAttributes(graphics)
    End Function

    ''' <summary> Create <see cref="Esprit.GraphicObject">graphics</see> from the elements of the profile object and add them to Esprit's GraphicsCollection.</summary>
    ''' <param name="profile">A profile feature.</param>
    ''' <returns>An array of the created <see cref="Esprit.GraphicObject">graphics</see>.</returns>
    ''' <remarks>For more information: <seealso cref="PlotElements"/>.</remarks>
    ''' <exception cref="ArgumentNullException">If <paramref name="profile"/> is Nothing.</exception>
    Private Shared Function PlotProfile(profile As EspritFeatures.IComDraftConicFeature) As Esprit.GraphicObject()
        If profile Is Nothing Then Throw New ArgumentNullException(NameOf(profile))
        ' Each feature element is unwrapped to its ElementObject, so the geometry is plotted
        ' rather than the feature wrappers.
        Return PlotElements(CType(profile, IEnumerable).Cast(Of EspritFeatures.ComFeatureElement).Select(Function(item) item.ElementObject).Cast(Of EspritGeometryBase.ComGeoBase))
    End Function

    ''' <summary>Create <see cref="Esprit.GraphicObject">graphics</see> from the cutter profile object and add them to Esprit's GraphicsCollection.</summary>
    ''' <param name="tool">A <see cref="EspritTechnology.Tool">Tool</see> defining the cutter.</param>
    ''' <returns>An array of the created <see cref="Esprit.GraphicObject">graphics</see>.</returns>
    ''' <remarks>For more information: <seealso cref="PlotProfile"/>.</remarks>
    Public Shared Function PlotCutterProfile(tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim cutterProfile As EspritFeatures.IComDraftConicFeature = Nothing
        Try
            ' If creation throws, cutterProfile stays Nothing and PlotProfile raises
            ' ArgumentNullException. The exception from CreateCutterProfile is not passed on.
            cutterProfile = EspritManager.Document.CreateCutterProfile(tool.ToolID)
        Catch ex As Exception
            'just don't try to plot.
        End Try
        Return PlotProfile(cutterProfile)
    End Function

    ''' <summary>Create <see cref="Esprit.GraphicObject">graphics</see> from the holder profile object and add them to Esprit's GraphicsCollection.</summary>
    ''' <param name="tool">A <see cref="EspritTechnology.Tool">Tool</see> defining the holder.</param>
    ''' <returns>An array of the created <see cref="Esprit.GraphicObject">graphics</see>.</returns>
    ''' <remarks>For more information: <seealso cref="PlotProfile"/>.</remarks>
    Public Shared Function PlotHolderProfile(tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim cutterProfile As EspritFeatures.IComDraftConicFeature = Nothing
        Try
            ' If creation throws, cutterProfile stays Nothing and PlotProfile raises
            ' ArgumentNullException. The exception from CreateHolderProfile is not passed on.
            cutterProfile = EspritManager.Document.CreateHolderProfile(tool.ToolID)
        Catch ex As Exception
            'just don't try to plot.
        End Try
        Return PlotProfile(cutterProfile)
    End Function

    ''' <summary>Create <see cref="Esprit.GraphicObject">graphics</see> from the shank profile object and add them to Esprit's GraphicsCollection.</summary>
    ''' <param name="tool">A <see cref="EspritTechnology.Tool">Tool</see> defining the shank.</param>
    ''' <returns>An array of the created <see cref="Esprit.GraphicObject">graphics</see>.</returns>
    ''' <remarks>For more information: <seealso cref="PlotProfile"/>.</remarks>
    Public Shared Function PlotShankProfile(tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim cutterProfile As EspritFeatures.IComDraftConicFeature = Nothing
        Try
            ' If creation throws, cutterProfile stays Nothing and PlotProfile raises
            ' ArgumentNullException. The exception from CreateShankProfile is not passed on.
            cutterProfile = EspritManager.Document.CreateShankProfile(tool.ToolID)
        Catch ex As Exception
            'just don't try to plot.
        End Try
        Return PlotProfile(cutterProfile)
    End Function

    ''' <summary>Create <see cref="Esprit.GraphicObject">graphics</see> from the tool profile object and add them to Esprit's GraphicsCollection.</summary>
    ''' <param name="tool">A <see cref="EspritTechnology.Tool">Tool</see> defining the tool.</param>
    ''' <returns>An array of the created <see cref="Esprit.GraphicObject">graphics</see>.</returns>
    ''' <remarks>For more information: <seealso cref="PlotProfile"/>.</remarks>
    Public Shared Function PlotToolProfile(tool As EspritTechnology.Tool) As Esprit.GraphicObject()
        Dim cutterProfile As EspritFeatures.IComDraftConicFeature = Nothing
        Try
            ' If creation throws, cutterProfile stays Nothing and PlotProfile raises
            ' ArgumentNullException. The exception from CreateToolProfile is not passed on.
            cutterProfile = EspritManager.Document.CreateToolProfile(tool.ToolID)
        Catch ex As Exception
        End Try
        Return PlotProfile(cutterProfile)
    End Function

    ''' <summary> Get whether the given Station of the given Turret holds a Tool.</summary>
    ''' <param name="turretID">The ID of the Turret to check.</param>
    ''' <param name="stationID">The ID of the Station on Turret <paramref name="turretID"/> to check.</param>
    ''' <param name="returnTool">Returns the <see cref="EspritTechnology.Tool">Tool</see> in the Station, or <c>Nothing</c>.</param>
    ''' <returns>True if the Station contains a Tool.</returns>
    Public Shared Function StationContainsTool(turretID As Integer, stationID As Integer, Optional ByRef returnTool As EspritTechnology.Tool = Nothing) As Boolean
        ' returnTool doubles as the loop variable, so on a match the ByRef argument already holds
        ' the matching tool. Only the first matching tool in collection order is returned.
        For Each returnTool In GetTools()
            With EspritManager.Document.ToolAssemblies
                ' AndAlso skips the station lookup when the turret differs. Both lookups use the
                ' tool's ID against the document's tool assemblies.
                If .GetTurret(returnTool.ToolID).TurretID = turretID AndAlso .GetStation(returnTool.ToolID).StationID = stationID Then Return True
            End With
        Next
        ' Reset so that a False result always comes with Nothing and not the last tool the loop
        ' visited.
        returnTool = Nothing
    End Function

    ''' <summary> Get whether the given Station of the given Turret is empty.</summary>
    ''' <param name="turretID">The ID of the Turret to check.</param>
    ''' <param name="stationID">The ID of the Station on Turret <paramref name="turretID"/> to check.</param>
    ''' <returns>True if the Station contains no Tool.</returns>
    Public Shared Function StationIsEmpty(turretID As Integer, stationID As Integer) As Boolean
        Return Not StationContainsTool(turretID, stationID)
    End Function

    ''' <summary> Access the <see cref="EspritTechnology.Technology">Technology</see> object of the <see cref="EspritTechnology.Tool">Tool</see>.</summary>
    ''' <param name="tool">A Tool.</param>
    ''' <returns>The Tool as a <see cref="EspritTechnology.Technology">Technology</see>.</returns>
    Public Shared Function TechnologyFromTool(tool As EspritTechnology.Tool) As EspritTechnology.Technology
        ' A Tool converts to Technology implicitly, so the same object is returned without
        ' copying.
        Return tool
    End Function

    ''' <summary> Get the Tool with the given ID without raising an error if there is none.</summary>
    ''' <param name="toolID">The ID of the Tool to access.</param>
    ''' <param name="returnTool">Returns the Tool, or <c>Nothing</c>.</param>
    ''' <returns>True if the tool object is returned. Otherwise False, i.e. the ID is not assigned or not a tool in the document.</returns>
    Public Shared Function ToolExists(ByVal toolID As String, Optional ByRef returnTool As EspritTechnology.Tool = Nothing) As Boolean
        ' Cleared first so that any False result leaves Nothing, including when the lookup below
        ' throws partway through.
        returnTool = Nothing ' Clear the return value.
        Try
            ' The sentinel is checked before the lookup, so the unselected value is never used as
            ' a key. Equals on the constant also tolerates a toolID of Nothing.
            If UnselectedToolId.Equals(toolID) Then Return False
            ' Any failure of the indexer, such as an ID with no tool, is swallowed. returnTool
            ' then stays Nothing and the function returns False.
            returnTool = GetTools()(toolID)
        Catch ex As Exception

        End Try
        Return returnTool IsNot Nothing
    End Function

    ''' <summary> Get the Tool Technology with the given ID without raising an error if there is none.</summary>
    ''' <param name="toolID">The ID of the Tool to access.</param>
    ''' <param name="returnTechnology">Returns the Tool Technology, or <c>Nothing</c>.</param>
    ''' <returns>True if the tool object is returned. Otherwise False, i.e. the ID is not assigned or not a tool in the document.</returns>
    Public Shared Function ToolExists(ByVal toolID As String, ByRef returnTechnology As EspritTechnology.Technology) As Boolean
        ' This overload is selected when the ByRef argument is declared as Technology. The other
        ' overload handles Tool variables and calls with no second argument.
        returnTechnology = Nothing ' Clear the return value.
        Try
            If UnselectedToolId.Equals(toolID) Then Return False
            returnTechnology = GetTools()(toolID)
        Catch ex As Exception

        End Try
        Return returnTechnology IsNot Nothing
    End Function

    ''' <summary> Try to retrieve the first tool through CLCode "498" of the operation's Technology.</summary>
    ''' <param name="operation">The <see cref="Esprit.PartOperation">Operation</see> to check.</param>
    ''' <param name="returnTool1">Returns the first tool as a Technology.</param>
    ''' <returns>True if the tool exists.</returns>
    Public Shared Function TryGetTool1(operation As Esprit.PartOperation, ByRef returnTool1 As EspritTechnology.Technology) As Boolean
        Return TryGetTool1(operation.Technology, returnTool1)
    End Function

    ''' <summary> Try to retrieve the first tool through CLCode "498" of the operation's Technology.</summary>
    ''' <param name="operation">The <see cref="Esprit.PartOperation">Operation</see> to check.</param>
    ''' <param name="returnTool1">Returns the first tool as a <see cref="EspritTechnology.Tool">Tool</see>.</param>
    ''' <returns>True if the tool exists.</returns>
    Public Shared Function TryGetTool1(operation As Esprit.PartOperation, ByRef returnTool1 As EspritTechnology.Tool) As Boolean
        Return TryGetTool1(operation.Technology, returnTool1)
    End Function

    ''' <summary> Try to retrieve the second tool through CLCode "711" of the operation's Technology.</summary>
    ''' <param name="operation">The <see cref="Esprit.PartOperation">Operation</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool2CLCodeStr">CLCode "711"</see> exists.</returns>
    Public Shared Function TryGetTool2(operation As Esprit.PartOperation, ByRef returnTool2 As EspritTechnology.Tool) As Boolean
        Return TryGetTool2(operation.Technology, returnTool2)
    End Function

    ''' <summary> Try to retrieve the second tool through CLCode "711" of the operation's Technology.</summary>
    ''' <param name="operation">The <see cref="Esprit.PartOperation">Operation</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool2CLCodeStr">CLCode "711"</see> exists.</returns>
    Public Shared Function TryGetTool2(operation As Esprit.PartOperation, ByRef returnTool2 As EspritTechnology.Technology) As Boolean
        Return TryGetTool2(operation.Technology, returnTool2)
    End Function

    ''' <summary> Try to retrieve the third tool through CLCode "1707" of the operation's Technology.</summary>
    ''' <param name="operation">The <see cref="Esprit.PartOperation">Operation</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool3CLCodeStr">CLCode "1707"</see> exists.</returns>
    Public Shared Function TryGetTool3(operation As Esprit.PartOperation, ByRef returnTool3 As EspritTechnology.Technology) As Boolean
        Return TryGetTool3(operation.Technology, returnTool3)
    End Function

    ''' <summary> Try to retrieve the third tool through CLCode "1707" of the operation's Technology.</summary>
    ''' <param name="operation">The <see cref="Esprit.PartOperation">Operation</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool3CLCodeStr">CLCode "1707"</see> exists.</returns>
    Public Shared Function TryGetTool3(operation As Esprit.PartOperation, ByRef returnTool3 As EspritTechnology.Tool) As Boolean
        Return TryGetTool3(operation.Technology, returnTool3)
    End Function

    ''' <summary> Helper to access the CLCode "498". Try to retrieve the first tool.</summary>
    ''' <param name="technology">The <see cref="EspritTechnology.ITechnology">Technology</see> to check.</param>
    ''' <param name="returnTool1">Returns the first tool as a Technology.</param>
    ''' <returns>True if the tool from <see cref="Tool1CLCodeStr">CLCode "498"</see> exists.</returns>
    Public Shared Function TryGetTool1(technology As EspritTechnology.ITechnology, ByRef returnTool1 As EspritTechnology.Technology) As Boolean
        returnTool1 = Nothing ' Clear the return value.
        With technology
            If .HasClCode(ToolIDCLCodes.Tool1) Then
                ' Passing a Technology variable ByRef selects the Technology overload of
                ' ToolExists. The Tool overload of TryGetTool1 below selects the Tool overload.
                Return ToolExists(.Item(Tool1CLCodeStr).Value.ToString, returnTool1)
            End If
        End With
    End Function

    ''' <summary> Helper to access the CLCode "498". Try to retrieve the first tool.</summary>
    ''' <param name="technology">The <see cref="EspritTechnology.ITechnology">Technology</see> to check.</param>
    ''' <param name="returnTool1">Returns the first tool as a <see cref="EspritTechnology.Tool">Tool</see>.</param>
    ''' <returns>True if the tool from <see cref="Tool1CLCodeStr">CLCode "498"</see> exists.</returns>
    Public Shared Function TryGetTool1(technology As EspritTechnology.ITechnology, ByRef returnTool1 As EspritTechnology.Tool) As Boolean
        returnTool1 = Nothing ' Clear the return value.
        With technology
            If .HasClCode(ToolIDCLCodes.Tool1) Then
                Return ToolExists(.Item(Tool1CLCodeStr).Value.ToString, returnTool1)
            End If
        End With
    End Function

    ''' <summary> Helper to access the CLCode "711". Try to retrieve the second tool.</summary>
    ''' <param name="technology">The <see cref="EspritTechnology.ITechnology">Technology</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool2CLCodeStr">CLCode "711"</see> exists.</returns>
    Public Shared Function TryGetTool2(technology As EspritTechnology.ITechnology, ByRef returnTool2 As EspritTechnology.Technology) As Boolean
        returnTool2 = Nothing ' Clear the return value.
        With technology
            If .HasClCode(ToolIDCLCodes.Tool2) Then
                Return ToolExists(.Item(Tool2CLCodeStr).Value.ToString, returnTool2)
            End If
        End With
    End Function

    ''' <summary> Helper to access the CLCode "711". Try to retrieve the second tool.</summary>
    ''' <param name="technology">The <see cref="EspritTechnology.ITechnology">Technology</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool2CLCodeStr">CLCode "711"</see> exists.</returns>
    Public Shared Function TryGetTool2(technology As EspritTechnology.ITechnology, ByRef returnTool2 As EspritTechnology.Tool) As Boolean
        returnTool2 = Nothing ' Clear the return value.
        With technology
            If .HasClCode(ToolIDCLCodes.Tool2) Then
                Return ToolExists(.Item(Tool2CLCodeStr).Value.ToString, returnTool2)
            End If
        End With
    End Function

    ''' <summary> Helper to access the CLCode "1707". Try to retrieve the third tool.</summary>
    ''' <param name="technology">The <see cref="EspritTechnology.ITechnology">Technology</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool3CLCodeStr">CLCode "1707"</see> exists.</returns>
    Public Shared Function TryGetTool3(technology As EspritTechnology.ITechnology, ByRef returnTool3 As EspritTechnology.Technology) As Boolean
        returnTool3 = Nothing ' Clear the return value.
        With technology
            If .HasClCode(ToolIDCLCodes.Tool3) Then
                Return ToolExists(.Item(Tool3CLCodeStr).Value.ToString, returnTool3)
            End If
        End With
    End Function

    ''' <summary> Helper to access the CLCode "1707". Try to retrieve the third tool.</summary>
    ''' <param name="technology">The <see cref="EspritTechnology.ITechnology">Technology</see> to check.</param>
    ''' <returns>True if the tool from <see cref="Tool3CLCodeStr">CLCode "1707"</see> exists.</returns>
    Public Shared Function TryGetTool3(technology As EspritTechnology.ITechnology, ByRef returnTool3 As EspritTechnology.Tool) As Boolean
        returnTool3 = Nothing ' Clear the return value.
        With technology
            If .HasClCode(ToolIDCLCodes.Tool3) Then
                Return ToolExists(.Item(Tool3CLCodeStr).Value.ToString, returnTool3)
            End If
        End With
    End Function

    ''' <summary> Helper to access and simultaneously store a Technology object as a Tool, if it is one.</summary>
    ''' <param name="technology">A Technology to check.</param>
    ''' <param name="returnTool">A Tool to populate with the Technology object, if it is one.</param>
    ''' <returns>True if the Technology is a Tool.</returns>
    Public Shared Function TryGetToolFromTechnology(technology As EspritTechnology.Technology, ByRef returnTool As EspritTechnology.Tool) As Boolean
        returnTool = Nothing ' Clear the return value.
        ' The type check comes first so that the Technology is assigned to returnTool only when it
        ' is a tool type.
        If TechnologyUtilities.GetTechnologyUtility.IsTool(technology.TechnologyType) Then
            returnTool = technology
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' These values must stay equal to Tool1CLCodeStr, Tool2CLCodeStr and Tool3CLCodeStr. HasClCode
    ''' is checked with the enum and Item is read with the string, so if one changes alone, the
    ''' check and the read target different CLCodes.
    ''' </summary>
    Public Enum ToolIDCLCodes
        Tool1 = 498
        Tool2 = 711
        Tool3 = 1707
    End Enum
#End Region

#Region "Not everything needs to be enumerated/constant"
    ''' <summary> The CLCode values as an enumerated list for <see cref="Tool1CLCodeStr"/>, <see cref="Tool2CLCodeStr"/>, and <see cref="Tool3CLCodeStr"/></summary>
    ''' <remarks>These include the "primary" (498), "second" (711), and "third" tools (1707) of the ToolIDCLCodes enum.</remarks>
    Public Shared ReadOnly ToolIDCLCodeValues As Integer() = {CInt(ToolIDCLCodes.Tool1),  ' 498
                                                              CInt(ToolIDCLCodes.Tool2),  ' 711
                                                              CInt(ToolIDCLCodes.Tool3)}  ' 1707

    ''' <summary> The string values of CLCodes from <see cref="ToolIDCLCodeValues"/>.</summary>
    Public Shared ReadOnly ToolIDCLCodesStr As String() = {Tool1CLCodeStr,  ' "498"
                                                           Tool2CLCodeStr,  ' "711"
                                                           Tool3CLCodeStr}  ' "1707"
#End Region

End Class
