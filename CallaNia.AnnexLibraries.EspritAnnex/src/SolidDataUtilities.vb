Option Explicit On
Option Strict On

Imports CallaNia.AnnexLibraries.EspritAnnex.CommonData.SystemUtilities
Imports EspritAddInAssistant
Imports ESPRIT.TechPageGUI.AddIn.Library

''' <summary>
''' Shared helpers that sample revolved solid faces and derive their axis, plane and arcs.
''' </summary>
Public Class SolidDataUtilities

#Region "Retrieve axis"

    ''' <summary>
    ''' Determines whether all arcs are valid and their normals are parallel.
    ''' </summary>
    ''' <param name="comArcs">A collection of <see cref="EspritGeometry.ComArc">arc</see> objects.</param>
    ''' <returns>True if every arc is valid and all arc normals are parallel; otherwise, false.</returns>
    Private Shared Function AreAllParallel(comArcs As IEnumerable(Of EspritGeometry.ComArc)) As Boolean
        ' Any null arc fails the check; an empty or single-item collection returns True
        ' because no pair is compared.
        If Not comArcs.All(Function(item) item IsNot Nothing) Then Return False

        Dim arcNormals As IEnumerable(Of EspritGeometryBase.IComVector) = comArcs.Select(Function(item) ComGeometryUtilities.GetNormal(item))
        ' Each normal is compared only with its predecessor. arcNormals is a deferred query,
        ' so Count and every ElementAtOrDefault re-run GetNormal over the arcs.
        For index As Integer = 1 To arcNormals.Count - 1
            If Not ComGeometryUtilities.AreParallel(arcNormals.ElementAtOrDefault(index - 1), arcNormals.ElementAtOrDefault(index)) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Retrieves the axis plane.
    ''' </summary>
    ''' <remarks>The z-axis is the reversed axis segment direction, the y-axis is the cross-product of the z-axis and the primary y-axis (or the primary x-axis if it is parallel to the z-axis), and the x-axis is the cross-product of the y- and z-axes.</remarks>
    Public Shared Function GetAxisPlane(document As Esprit.Document, axisSegment As EspritGeometryBase.IComSegment, planeName As String, Optional withView As Boolean = False) As Esprit.Plane
        '-- Initialize the axis direction to be reversed (the header will be placed at the "end" of the axis segment.
        Dim axisVector As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(axisSegment, True)
        ' The z-axis of the returned plane points from the segment end toward its start.
        axisVector.Reverse()

        '-- Determine the coincident plane vectors.
        Dim referenceVector As EspritGeometry.ComVector = ComGeometryUtilities.ComYVector
        ' A cross product with a parallel vector has zero length, so the x-axis is used
        ' instead.
        If ComGeometryUtilities.AreParallel(referenceVector, axisVector) Then referenceVector = ComGeometryUtilities.ComXVector
        Dim yVector As EspritGeometryBase.IComVector = ComGeometryUtilities.CrossProduct(axisVector, referenceVector, True)
        ' y is perpendicular to z, so y × z completes a right-handed frame.
        Dim xVector As EspritGeometryBase.IComVector = ComGeometryUtilities.CrossProduct(yVector, axisVector, True)

        Dim returnPlane As Esprit.Plane = PlaneUtilities.GetPlane(planeName, False)
        PlaneUtilities.SetOriginAndVectors(returnPlane, axisSegment.StartPoint, xVector, yVector, axisVector)
        Return returnPlane
    End Function
    ''' <summary>
    ''' Retrieves the average radius from a collection of valid arcs.
    ''' </summary>
    ''' <param name="comArcs">A collection of <see cref="EspritGeometry.ComArc">arc</see> objects.</param>
    ''' <returns>The average radius if the collection is not empty; otherwise, a null value.</returns>
    Public Shared Function GetRadiusAverage(comArcs As IEnumerable(Of EspritGeometry.ComArc)) As Double?
        ' Stays null when no non-null arcs exist, including empty input; for example, radii 2,
        ' 4 and 9 average to 5.
        Dim returnAverage As Double?

        Dim validRadii = From item In comArcs Where item IsNot Nothing
        If validRadii.Any Then returnAverage = (From item In validRadii Select item.Radius).Average
        Return returnAverage
    End Function
    ''' <summary>
    ''' Retrieves the valid radii of the specified arcs, sorted from smallest to largest value.
    ''' </summary>
    ''' <param name="comArcs">A collection of <see cref="EspritGeometry.ComArc">arc</see> objects.</param>
    ''' <returns>The valid radii sorted from smallest to largest value.</returns>
    Public Shared Function GetRadiiSorted(comArcs As IEnumerable(Of EspritGeometry.ComArc)) As IEnumerable(Of Double)
        Dim returnRadiiSorted As IEnumerable(Of Double)

        Dim validRadii = From item In comArcs Where item IsNot Nothing
        If validRadii.Any Then
            ' Deferred query: radii are read from the arcs each time the result is enumerated.
            ' For example, 5, 2 and 3 yield 2, 3 and 5.
            returnRadiiSorted = (From item In validRadii Select item.Radius Order By Radius)
        Else
            ' Returns null rather than an empty sequence, so callers must check for Nothing.
            returnRadiiSorted = Nothing
        End If
        Return returnRadiiSorted
    End Function
    ''' <summary>
    ''' Retrieves a segment describing the axis of a cylindrical, conical, or spherical solid face.
    ''' </summary>
    ''' <param name="axisMatrix">The originating axis transformation matrix that defines the axis direction.</param>
    ''' <param name="referenceMatrix">The transformation matrix to which the returned segment will be orientated.</param>
    ''' <returns>A segment when successful, or null (Nothing in Visual Basic) on failure.</returns>
    Private Shared Function GetAxisSegment(axisMatrix As EspritGeometryBase.IComMatrix, solidFace As EspritSolids.SolidFace, referenceMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComSegment
        '-- Retrieve a bounding box of the solid-face.
        Dim boundingPoints As EspritGeometryBase.IComPoint()
        Dim basePoint As EspritGeometryBase.IComPoint = axisMatrix.P
        ' Index 0 is treated as the low corner and index 1 as the high corner of the box in
        ' the axis matrix's local coordinates.
        boundingPoints = SolidEntityUtilities.GetBoundingBox(New SolidEntityUtilities.BoxDelegate(AddressOf solidFace.Box), axisMatrix)

        '-- Extend the segment to include the origin.
        Dim startPoint As EspritGeometryBase.IComPoint = If(boundingPoints(0).Z < 0, ComGeometryUtilities.GetComPoint(basePoint, axisMatrix.W, boundingPoints(0).Z), basePoint)
        ' The segment is built from the high-Z point to the low-Z point, so it starts at the
        ' top of the face along W.
        Dim returnSegment As EspritGeometry.ComSegment = ComGeometryUtilities.GetComSegment(If(boundingPoints(1).Z > 0, ComGeometryUtilities.GetComPoint(basePoint, axisMatrix.W, boundingPoints(1).Z), basePoint), startPoint)
        Dim localZs() As Double = {ComGeometryUtilities.LocalZ(returnSegment.StartPoint, referenceMatrix), ComGeometryUtilities.LocalZ(returnSegment.EndPoint, referenceMatrix)}
        ' After this, StartPoint is at or above EndPoint in the reference Z; the comparison
        ' uses the untransformed points, so it must come before the manipulation below.
        If localZs(0) < localZs(1) Then returnSegment.Reverse()

        '-- Orientate the solid-face's axis to the specified reference transformation matrix.
        ManipulationUtilities.ManipulateByMatrix(returnSegment, referenceMatrix.Inverse, False)
        Return returnSegment
    End Function
    ''' <summary>
    ''' Retrieves the surface type name of the solid face.
    ''' </summary>
    ''' <returns>The name of the solid face surface type without its "geoSurface" prefix.</returns>
    Public Shared Function GetSurfaceTypeName(solidFace As EspritSolids.SolidFace) As String
        ' Replace with Nothing removes every occurrence of the prefix; a name without it is
        ' returned unchanged.
        Return solidFace.SolidSurface.SurfaceType.ToString.Replace("geoSurface", Nothing)
    End Function
    ''' <summary>
    ''' Retrieves a collection of current solid body entity tags.
    ''' </summary>
    ''' <param name="entities">A collection of <see cref="EspritSolids.ISolidEntity">solid body entities</see>.</param>
    Public Shared Function GetTags(Of T As {EspritSolids.ISolidEntity, Class})(entities As IEnumerable(Of T)) As List(Of Integer)
        ' Keeps input order and duplicate tags.
        Return (From entity In entities Select entity.Tag).ToList
    End Function
    ''' <summary>
    ''' Sorts a collection of solid body entities by tag.
    ''' </summary>
    ''' <param name="entities">A collection of <see cref="EspritSolids.ISolidEntity">solid body entities</see>.</param>
    Public Shared Function SortTags(Of T As {EspritSolids.ISolidEntity, Class}) _
        (entities As IEnumerable(Of T)) As List(Of Integer)

        Dim returnTagList As List(Of Integer) = (From entity In entities Select entity.Tag).ToList
        ' Ascending order; duplicates are kept.
        returnTagList.Sort()
        Return returnTagList
    End Function
    ''' <summary>
    ''' Retrieves a segment describing the axis of a cylindrical or conical solid face.
    ''' </summary>
    ''' <param name="solidFace">The solid face for which the axis will be retrieved.</param>
    ''' <param name="referenceMatrix">The transformation matrix to which the returned segment will be orientated.</param>
    ''' <param name="returnCenterAxisSegment">The segment describing the solid face's axis and orientated relative to the specified reference transformation matrix.</param>
    ''' <param name="solidFaceLimits">The solid face dimensional limits and extremities, initialized if null (Nothing in Visual Basic).</param>
    ''' <returns>True on success, or false on failure.</returns>
    Public Shared Function TryGetRevolvedFaceAxis _
        (solidFace As EspritSolids.SolidFace, referenceMatrix As EspritGeometryBase.IComMatrix, _
         ByRef returnCenterAxisSegment As EspritGeometry.ComSegment, ByRef returnLatitudeArcs As EspritGeometry.ComArc(), _
         ByRef returnLongitudinalArcs As EspritGeometry.ComArc(), _
         Optional ByRef solidFaceLimits As FaceLimits = Nothing) As Boolean

        ' Calls the full overload with both arc directions requested and no extremity arcs.
        Return TryGetRevolvedFaceAxis(solidFace, referenceMatrix, returnCenterAxisSegment, solidFaceLimits, _
                                      returnLatitudeArcs, False, True, returnLongitudinalArcs, False)
    End Function
    ''' <summary>
    ''' Retrieves a segment describing the axis of a cylindrical or conical solid face.
    ''' </summary>
    ''' <param name="solidFace">The solid face for which the axis will be retrieved.</param>
    ''' <param name="referenceMatrix">The transformation matrix to which the returned segment will be orientated.</param>
    ''' <param name="returnCenterAxisSegment">The segment describing the solid face's axis and orientated relative to the specified reference transformation matrix.</param>
    ''' <param name="solidFaceLimits">The solid face dimensional limits and extremities, initialized if null (Nothing in Visual Basic).</param>
    ''' <param name="createArcsAtLatitudeExtremes">Specify whether latitude arcs will be created at the extremities of the U-axis.</param>
    ''' <param name="createArcsBothDirections">Specify whether both latitude arcs and longitude arcs will be created.</param>
    ''' <param name="createArcsAtLongitudeExtremes">Specify whether longitude arcs will be created at the extremities of the V-axis.</param>
    ''' <returns>True on success, or false on failure.</returns>
    Public Shared Function TryGetRevolvedFaceAxis _
        (solidFace As EspritSolids.SolidFace, referenceMatrix As EspritGeometryBase.IComMatrix, _
         ByRef returnCenterAxisSegment As EspritGeometry.ComSegment, Optional ByRef solidFaceLimits As FaceLimits = Nothing, _
         Optional ByRef returnLatitudeArcs As EspritGeometry.ComArc() = Nothing, _
         Optional createArcsAtLatitudeExtremes As Boolean = False, Optional createArcsBothDirections As Boolean = False, _
         Optional ByRef returnLongitudinalArcs As EspritGeometry.ComArc() = Nothing, _
         Optional createArcsAtLongitudeExtremes As Boolean = False) As Boolean

        ' The 3×3 grid is indexed with arcCount and vertexCount interchangeably (rows by U,
        ' columns by V, arcs by either), so these two constants must stay equal or the arrays
        ' will be indexed out of range.
        Const arcCount As Integer = 3    '-- The minimum number of required arcs for valid data is 3.
        Const vertexCount As Integer = 3

        '-- Initialize.
        returnLatitudeArcs = Nothing
        returnLongitudinalArcs = Nothing

        '-- Use the solid-face surface to extract dimensional data.
        Dim solidSurface As EspritSolids.SolidSurface = solidFace.SolidSurface
        ' A newly created FaceLimits is handed back through the ByRef parameter so callers can
        ' reuse it.
        If solidFaceLimits Is Nothing Then solidFaceLimits = New FaceLimits(solidFace)
        With solidFaceLimits

            '-- Initialize the surface-points.
            Dim extremeUs() As Double = .U.Extremities
            ' At least three third-posts and two extremities per axis are indexed below.
            Dim thirdVsUs() As Double = .U.ThirdPosts
            Dim extremeVs() As Double = .V.Extremities
            Dim thirdVsVs() As Double = .V.ThirdPosts

            '-- Initialize latitude, longitude, and surface-point entities.
            Dim latitudeArcs(arcCount - 1) As EspritGeometry.ComArc
            Dim longitudeArcs(arcCount - 1) As EspritGeometry.ComArc
            Dim surfacePoints(arcCount - 1, vertexCount - 1) As EspritGeometryBase.IComPoint

            Try
                '-- Retrieve the latitude arcs at the valid U-axis limits regardless whether specified.
                Dim areLatitudeArcsParallel As Boolean
                Dim areLongitudeArcsParallel As Boolean
                For indexU As Integer = 0 To arcCount - 1
                    For indexV As Integer = 0 To vertexCount - 1
                        ' Builds a 3×3 grid of surface points at the U third-posts × V
                        ' third-posts; each row shares one U value and each column shares one
                        ' V value.
                        surfacePoints(indexU, indexV) = solidSurface.PointAlong(thirdVsUs(indexU), thirdVsVs(indexV))
                    Next
                    latitudeArcs(indexU) = ComGeometryUtilities.Arc3(surfacePoints(indexU, 0), surfacePoints(indexU, 1), surfacePoints(indexU, 2))
                Next
                ' Rows whose arc normals are all parallel are latitude circles about one
                ' common axis; a null arc in any row makes this False.
                areLatitudeArcsParallel = AreAllParallel(latitudeArcs)
                If areLatitudeArcsParallel Then
                    returnLatitudeArcs = latitudeArcs
                ElseIf createArcsBothDirections Then
                    ' Non-parallel rows are kept as longitudinal arcs only when both
                    ' directions are requested; otherwise they are dropped.
                    returnLongitudinalArcs = latitudeArcs
                End If

                '-- Retrieve any longitude arcs at the valid V-axis limits regardless whether specified.
                If createArcsBothDirections OrElse (returnLatitudeArcs Is Nothing) Then
                    For indexV As Integer = 0 To vertexCount - 1
                        longitudeArcs(indexV) = ComGeometryUtilities.Arc3(surfacePoints(0, indexV), surfacePoints(1, indexV), surfacePoints(2, indexV))
                    Next
                    ' Columns replace rows as latitude arcs only when the rows failed;
                    ' areLongitudeArcsParallel is set only in that case, and later steps use
                    ' it to tell which direction supplied the latitude arcs.
                    If (returnLatitudeArcs Is Nothing) AndAlso AreAllParallel(longitudeArcs) Then
                        areLongitudeArcsParallel = True
                        returnLatitudeArcs = longitudeArcs
                    ElseIf createArcsBothDirections Then
                        returnLongitudinalArcs = longitudeArcs
                    End If
                End If

                '-- Determine whether the solid surface has arcs defining an axis.
                If returnLatitudeArcs IsNot Nothing Then
                    Dim axisVector As EspritGeometryBase.IComVector = Nothing
                    ' When no axis is found, returnCenterAxisSegment is not assigned and keeps
                    ' whatever value the caller passed in.
                    If TryGetAxis(returnLatitudeArcs, axisVector) Then
                        With returnLatitudeArcs(1)
                            ' The middle arc supplies the centre point and the reference
                            ' direction; the axis becomes the matrix W direction.
                            Dim latitudeMatrix As EspritGeometry.ComMatrix = ComGeometryUtilities.GetComMatrix(.CenterPoint, axisVector, .U)
                            returnCenterAxisSegment = GetAxisSegment(latitudeMatrix, solidFace, referenceMatrix)
                        End With
                    End If

                    '-- Retrieve any latitude arcs at the extremes of the U-axis.
                    If createArcsAtLatitudeExtremes Then
                        ' returnLatitudeArcs refers to the same array as latitudeArcs or
                        ' longitudeArcs, so these assignments overwrite those entries in
                        ' place.
                        If areLatitudeArcsParallel Then
                            ' Step 2 visits indices 0 and 2 only, so indexE becomes 0 and 1
                            ' for the two extremities; the middle arc stays at its third-post,
                            ' giving arcs at low extreme, middle and high extreme.
                            For indexU As Integer = 0 To vertexCount - 1 Step 2
                                Dim indexE As Integer = indexU \ 2
                                For indexV As Integer = 0 To vertexCount - 1
                                    surfacePoints(indexU, indexV) = solidSurface.PointAlong(extremeUs(indexE), thirdVsVs(indexV))
                                Next
                                returnLatitudeArcs(indexU) = ComGeometryUtilities.Arc3(surfacePoints(indexU, 0), surfacePoints(indexU, 1), surfacePoints(indexU, 2))
                            Next
                        ElseIf areLongitudeArcsParallel Then
                            ' Here the latitude arcs came from grid columns, so columns 0 and
                            ' 2 are moved to the V extremities instead of rows.
                            For indexV As Integer = 0 To vertexCount - 1 Step 2
                                Dim indexE As Integer = indexV \ 2
                                For indexU As Integer = 0 To vertexCount - 1
                                    surfacePoints(indexU, indexV) = solidSurface.PointAlong(thirdVsUs(indexU), extremeVs(indexE))
                                Next
                                returnLatitudeArcs(indexV) = ComGeometryUtilities.Arc3(surfacePoints(0, indexV), surfacePoints(1, indexV), surfacePoints(2, indexV))
                            Next
                        End If
                    End If

                    '-- Retrieve any longitude arcs at the extremes of the V-axis.
                    If createArcsAtLongitudeExtremes AndAlso (returnLongitudinalArcs IsNot Nothing) Then
                        ' With columns serving as latitude arcs, the longitudinal arcs are the
                        ' grid rows, so rows 0 and 2 are moved to the U extremities.
                        If areLongitudeArcsParallel Then
                            For indexU As Integer = 0 To vertexCount - 1 Step 2
                                Dim indexE As Integer = indexU \ 2
                                For indexV As Integer = 0 To vertexCount - 1
                                    surfacePoints(indexU, indexV) = solidSurface.PointAlong(extremeUs(indexE), thirdVsVs(indexV))
                                Next
                                returnLongitudinalArcs(indexU) = ComGeometryUtilities.Arc3(surfacePoints(indexU, 0), surfacePoints(indexU, 1), surfacePoints(indexU, 2))
                            Next
                        ElseIf areLatitudeArcsParallel Then
                            For indexV As Integer = 0 To vertexCount - 1 Step 2
                                Dim indexE As Integer = indexV \ 2
                                For indexU As Integer = 0 To vertexCount - 1
                                    ' Each extreme arc resamples its own three points just
                                    ' before use, so earlier overwrites of the shared grid
                                    ' cannot leak into it.
                                    surfacePoints(indexU, indexV) = solidSurface.PointAlong(thirdVsUs(indexU), extremeVs(indexE))
                                Next
                                returnLongitudinalArcs(indexV) = ComGeometryUtilities.Arc3(surfacePoints(0, indexV), surfacePoints(1, indexV), surfacePoints(2, indexV))
                            Next
                        End If
                    End If
                    ' Any is true for any non-empty array, so once latitude arcs exist the
                    ' result is True whether or not TryGetAxis produced an axis segment.
                    Return returnLatitudeArcs.Any
                End If
                ' Reached only when neither rows nor columns give parallel arcs.
                My.Application.Log.WriteEntry("Dimensions are not consistent with a " & GetSurfaceTypeName(solidFace) & _
                                              " surface; face " & solidFace.Identity)
            Catch ex As Exception
                ' Exceptions from sampling or arc construction are logged and False is
                ' returned, but ByRef arc outputs may already have been assigned.
                My.Application.Log.WriteException(ex, TraceEventType.Error, "Unable to determine " & GetSurfaceTypeName(solidFace) & _
                                                  " dimensions for face " & solidFace.Identity)
            End Try
        End With
        Return False
    End Function
    ''' <summary>
    ''' Retrieves the axis from a collection of arcs.
    ''' </summary>
    ''' <param name="axisArcs">An array of axis <see cref="EspritGeometryBase.IComArc">arc</see> objects (3 is the minimum).</param>
    ''' <param name="returnAxisVector">The return axis <see cref="EspritGeometryBase.IComVector">vector</see>.</param>
    ''' <returns>True on success, or false on failure.</returns>
    Private Shared Function TryGetAxis(axisArcs As EspritGeometryBase.IComArc(), ByRef returnAxisVector As EspritGeometryBase.IComVector) As Boolean
        Const arcCount = 3
        Const halfCount = arcCount \ 2

        ' halfCount is 1, so this VB array has upper bound 1 and holds two vectors.
        Dim axisVectors(halfCount) As EspritGeometryBase.IComVector
        ' Only the first and last arcs are used; the middle arc does not affect the axis.
        axisVectors(0) = ComGeometryUtilities.CrossProduct(axisArcs(0).U, axisArcs(arcCount - 1).V, True)
        axisVectors(1) = ComGeometryUtilities.CrossProduct(axisArcs(arcCount - 1).U, axisArcs(0).V, True)
        ' Exact match is used as is, a near match within system tolerance is averaged by
        ' bisector, and a merely parallel pair (possibly opposite) keeps the first vector.
        If axisVectors(0).IsSame(axisVectors(1)) Then
            returnAxisVector = axisVectors(0)
        ElseIf axisVectors(0).IsSameTolerance(axisVectors(1), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            returnAxisVector = ComGeometryUtilities.GetBisector(axisVectors(0), axisVectors(1))
        ElseIf ComGeometryUtilities.AreParallel(axisVectors(0), axisVectors(1)) Then
            returnAxisVector = axisVectors(0)
        Else
            returnAxisVector = Nothing
        End If
        If returnAxisVector IsNot Nothing Then
            ' Normalized in every accepted case, so callers receive a unit vector.
            returnAxisVector.Normalize()
            Return True
        End If
        Return False
    End Function

#End Region

End Class
''' <summary>
''' Binds the SolidUtilities lookups to DocumentManagerBase.ActiveDocument.
''' </summary>
Public Class SolidUtilitiesActive
    Inherits SolidUtilities

#Region "Retrieve solids"

    ''' <summary>
    ''' Retrieves the solid for the corresponding solid body.
    ''' </summary>
    ''' <param name="solidBody">A <see cref="EspritSolids.SolidBody">solid body</see> object.</param>
    ''' <returns>The <see cref="Esprit.Solid">solid</see>  object corresponding to the specified solid body.</returns>
    Public Shared Shadows Function GetSolid(solidBody As EspritSolids.ISolidBody) As Esprit.Solid
        Return SolidUtilities.GetSolid(solidBody)
    End Function
    ''' <summary>
    ''' Retrieves the key for the corresponding solid.
    ''' </summary>
    ''' <param name="solidBody">A solid body object.</param>
    ''' <returns>A string containing the solid key.</returns>
    Public Shared Function GetSolidKey(solidBody As EspritSolids.ISolidBody) As String
        ' Like the ISolidEntity overload, a missing solid gives an empty string.
        Return SolidUtilities.GetSolidKey(solidBody)
    End Function
    ''' <summary>
    ''' Retrieves the key for the corresponding solid body.
    ''' </summary>
    ''' <param name="solidEntity">A solid body entity object.</param>
    ''' <returns>A string containing the solid body key when successful, or an empty string on failure.</returns>
    Public Shared Function GetSolidKey(solidEntity As EspritSolids.ISolidEntity) As String
        Dim returnSolid As Esprit.Solid = Nothing
        If TryGetSolid(solidEntity, returnSolid) Then
            Return returnSolid.Key
        Else
            ' An empty string marks an entity without a matching solid.
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Retrieves the solid for the corresponding solid body entity.
    ''' </summary>
    ''' <param name="solidEntity">A solid body entity object.</param>
    ''' <param name="returnSolid">The return solid object, set to nothing (null) if not found.</param>
    ''' <returns>True if found, or false if not found.</returns>
    Public Shared Function TryGetSolid(solidEntity As EspritSolids.ISolidEntity, ByRef returnSolid As Esprit.Solid) As Boolean
        returnSolid = Nothing
        Dim parentSolidBody As EspritSolids.SolidBody = Nothing
        ' Only an entity with a solid body parent can yield a solid; otherwise returnSolid
        ' stays Nothing.
        If SolidEntityUtilities.HasSolidBodyParent(solidEntity, parentSolidBody) Then returnSolid = GetSolid(parentSolidBody)
        Return returnSolid IsNot Nothing
    End Function

#End Region

End Class
''' <summary>
''' Binds the SyncUtilities node search to the active document.
''' </summary>
Public Class SyncUtilitiesActive
    Inherits SyncUtilities

#Region "Nodes"

    ''' <summary>
    ''' Determines whether a specified synchronization node already exists within a machining block.
    ''' </summary>
    ''' <param name="checkNode">The <see cref="Esprit.ESPSYNCNODE">synchronization node</see> to check.</param>
    ''' <param name="returnLowestElementIndex">The return lowest element index in which the specified node exists, or 0 is none.</param>
    ''' <param name="returnHighestElementIndex">The return highest element index in which the specified node exists, or 0 is none.</param>
    ''' <returns>True is the node exists in one or more elements, or false if not.</returns>
    Public Shared Function IdenticalNodeExists(checkNode As Esprit.ESPSYNCNODE, Optional ByRef returnLowestElementIndex As Integer = 0, _
                                               Optional ByRef returnHighestElementIndex As Integer = 0) As Boolean

        Return SyncUtilities.IdenticalNodeExists(checkNode, DocumentManagerBase.ActiveDocument, returnLowestElementIndex, returnHighestElementIndex)
    End Function

#End Region

End Class
''' <summary>
''' Creates technology objects using the active document's unit when one is open.
''' </summary>
Public Class TechnologyUtilitiesActive
    Inherits TechnologyUtilities

#Region "ESPRIT technology"

    ''' <summary>
    ''' Creates a default <see cref="EspritTechnology.ITechnology">technology</see> object.
    ''' </summary>
    ''' <param name="technologyType">The <see cref="EspritConstants.espTechnologyType">technology type</see> to be returned.</param>
    ''' <returns>The <see cref="EspritTechnology.Technology">technology</see> object </returns>
    ''' <remarks>The system unit of the active document is used to create the object.</remarks>
    Public Shared Shadows Function CreateDefaultTechnology(ByVal technologyType As EspritConstants.espTechnologyType) As EspritTechnology.Technology
        ' Reads SystemUnit from ActiveDocument directly, so with no open document this throws,
        ' even though GetTechnologyUtility can work without one.
        Return CType(GetTechnologyUtility.CreateTechnology(technologyType, DocumentManagerBase.ActiveDocument.SystemUnit), EspritTechnology.Technology)
    End Function
    ''' <summary>
    ''' Extracts the default draft feature recognition technology object.
    ''' </summary>
    ''' <param name="partType">The type of part type to use.</param>
    ''' <param name="priority">The part priority to use.</param>
    ''' <returns>The <see cref="EspritTechnology.DraftFeatureRecognition">draft feature recognition technology object</see>.</returns>
    Public Shared Function GetDraftFeatureRecognitionTechnology(partType As EspritConstants.espDraftFeatureType, _
                                                                priority As EspritConstants.espDraftFeaturePriority, _
                                                                Optional displayErrorMessages As Boolean = False) _
                                                                As EspritTechnology.DraftFeatureRecognition

        ' Only sets parameters on the technology object; nothing is recognized or created
        ' here.
        Dim returnTechnology As EspritTechnology.DraftFeatureRecognition = CType(CreateDefaultTechnology(EspritConstants.espTechnologyType.espDraftFeatureRecognition),  _
                                                                                 EspritTechnology.DraftFeatureRecognition)

        '-- Set Draft Feature Recognition parameters prior to creation.
        returnTechnology.DisplayErrorMessages = displayErrorMessages
        returnTechnology.PartType = partType
        returnTechnology.Priority = priority
        Return returnTechnology
    End Function
    ''' <summary>
    ''' Retrieves the technology utility based on whether a document is open.
    ''' </summary>
    ''' <returns>A <see cref="EspritTechnology.TechnologyUtility">technology utility</see> object.</returns>
    Public Shared Shadows Function GetTechnologyUtility() As EspritTechnology.TechnologyUtility
        ' Without an open document, a standalone TechnologyUtility is created instead.
        If DocumentManagerBase.ActiveDocument IsNot Nothing Then
            Return CType(DocumentManagerBase.ActiveDocument.TechnologyUtility, EspritTechnology.TechnologyUtility)
        Else
            Return New EspritTechnology.TechnologyUtility()
        End If
    End Function
    ''' <summary>
    ''' Creates a default <see cref="EspritTechnology.ITechnology">technology</see> object.
    ''' </summary>
    ''' <param name="technologyType">The <see cref="EspritConstants.espTechnologyType">technology type</see> to be returned.</param>
    ''' <param name="returnTechnology">The return <see cref="EspritTechnology.ITechnology">technology</see> object.</param>
    ''' <param name="unit">The optional <see cref="EspritConstants.espUnitType">unit</see>; the system linear unit is used if not specified.</param>
    ''' <returns>True on success, or false on failure.</returns>
    Public Shared Shadows Function TryCreateTechnology(technologyType As EspritConstants.espTechnologyType, _
                                                       ByRef returnTechnology As EspritTechnology.ITechnology, _
                                                       Optional unit As EspritConstants.espUnitType? = Nothing) As Boolean
        returnTechnology = Nothing
        Try
            ' With no open document and no unit given, this throws, and the method returns
            ' False.
            If Not unit.HasValue Then unit = DocumentManagerBase.ActiveDocument.SystemUnit
            returnTechnology = GetTechnologyUtility.CreateTechnology(technologyType, unit.Value)
        Catch ex As Exception
            Return False
        End Try
        Return (returnTechnology IsNot Nothing)
    End Function

#End Region

End Class
''' <summary>
''' Window operations that act only on the active document's windows.
''' </summary>
Public Class WindowUtilitiesActive

#Region "Window management"

    ''' <summary>
    ''' Fits the active window.
    ''' </summary>
    Public Shared Sub FitActiveWindow()
        Dim activeWindow As Esprit.Window = DocumentManagerBase.ActiveDocument.Windows.ActiveWindow
        activeWindow.Fit()
        activeWindow.Refresh()
    End Sub
    ''' <summary>
    ''' Fits and refreshes all windows.
    ''' </summary>
    Public Shared Sub FitAll()
        For Each window As Esprit.Window In DocumentManagerBase.ActiveDocument.Windows
            window.Fit()
            window.Refresh()
        Next
    End Sub
    ''' <summary>
    ''' Minimizes all windows.
    ''' </summary>
    Public Shared Sub MinimizeAll()
        For Each window As Esprit.Window In DocumentManagerBase.ActiveDocument.Windows
            window.WindowState = EspritConstants.espWindowState.espMinimized
        Next
    End Sub
    ''' <summary>
    ''' Refreshes all windows.
    ''' </summary>
    Public Shared Sub RefreshAll()
        For Each window As Esprit.Window In DocumentManagerBase.ActiveDocument.Windows
            window.Refresh()
        Next
    End Sub
    ''' <summary>
    ''' Sets the number of windows to the specified value.
    ''' </summary>
    ''' <param name="newCount">The new count of windows.</param>
    Public Shared Sub SetWindowsCount(newCount As Integer)
        Dim documentWindows As Esprit.Windows = DocumentManagerBase.ActiveDocument.Windows
        With documentWindows
            Dim winCount As Integer = .Count
            Select Case newCount
                Case Is > winCount
                    ' Windows are added with an empty caption.
                    For i As Integer = winCount + 1 To newCount
                        .Add(String.Empty)
                    Next
                Case Is < winCount
                    ' Removing from the highest index down keeps the lower indices valid; for
                    ' example, 5 windows with newCount 2 removes 5, 4 and then 3.
                    For index As Integer = winCount To newCount + 1 Step -1
                        .Remove(index)
                    Next
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Retrieves the specified window.
    ''' </summary>
    ''' <param name="caption">A string containing the window caption.</param>
    ''' <param name="returnWindow">The return window object, set to Nothing if not found.</param>
    ''' <returns>True if found, or false if not found.</returns>
    Public Shared Function TryGetWindow(caption As String, ByRef returnWindow As Esprit.Window) As Boolean
        ' The ByRef parameter is the loop variable, so it is cleared when no caption matches.
        For Each returnWindow In DocumentManagerBase.ActiveDocument.Windows
            ' The = comparison is case-sensitive under the default Option Compare Binary.
            If returnWindow.Caption = caption Then Return True
        Next
        returnWindow = Nothing
        Return False
    End Function
    ''' <summary>
    ''' Un-maximizes all windows.
    ''' </summary>
    Public Shared Sub UnMaximizeAll()
        For Each window As Esprit.Window In DocumentManagerBase.ActiveDocument.Windows
            ' Only maximized windows change; minimized windows are left as they are.
            If window.WindowState = EspritConstants.espWindowState.espMaximized Then window.WindowState = EspritConstants.espWindowState.espNormal
        Next
    End Sub

#End Region

End Class
