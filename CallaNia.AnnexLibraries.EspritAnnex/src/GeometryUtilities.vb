''' <summary>
''' All members are Shared, and each call works on the document of the objects passed in, except
''' GetUVWPoint, which uses EspritManager.Document.
''' </summary>
Public Class GeometryUtilities

    ''' <summary>
    ''' Gets the solid modeling math util.
    ''' </summary>
    ''' <value>The solid modeling math util.</value>
    Public Shared ReadOnly Property GeoUtility As EspritGeometryRoutines.GeoUtility
        Get
            ' Each call returns the GeoUtility held by ComGeometryUtilities; this class stores no
            ' instance of its own.
            Return ComGeometryUtilities.GeoUtility
        End Get
    End Property

    ''' <summary>
    ''' Adds an arc to the active document with the same parameters as the supplied template arc.
    ''' </summary>
    ''' <param name="arc">The template arc.</param>
    ''' <returns>The new arc.</returns>
    Public Shared Function AddArc(arc As Esprit.Arc) As Esprit.Arc
        Dim result As Esprit.Arc
        With arc
            ' The arc is created in the template's own document, not necessarily the active one.
            result = AttributesUtilities.CheckAttributes(arc.Document.Arcs.Add(.CenterPoint, .Radius, .StartAngle, .EndAngle))
        End With
        ' Arcs.Add receives only the center, radius and angles, so the U and V vectors are copied
        ' afterwards. Without this step the new arc would not take the template's orientation, and
        ' the start and end angles are measured in that orientation.
        SetArcVectors(result, arc)
        Return result
    End Function

    ''' <summary>
    ''' Adds a point to the active document with the same location as the supplied template point.
    ''' </summary>
    ''' <param name="point">The template point.</param>
    ''' <returns>The new point.</returns>
    Public Shared Function AddPoint(point As Esprit.Point) As Esprit.Point
        With point
            ' The point is created in the template's document at the template's coordinates.
            Return AttributesUtilities.CheckAttributes(point.Document.Points.Add(.X, .Y, .Z))
        End With
    End Function

    ''' <summary>
    ''' Adds a segment to the active document with parameters matching the given template segment.
    ''' </summary>
    ''' <param name="segment">The template segment.</param>
    ''' <returns>The new segment.</returns>
    Public Shared Function AddSegment(segment As Esprit.Segment) As Esprit.Segment
        With segment
            ' The segment is created between the template's start and end extremities, in the
            ' template's document.
            Return AttributesUtilities.CheckAttributes(segment.Document.Segments.Add(.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)))
        End With
    End Function

    ''' <summary>
    ''' Create 3-point arc.
    ''' </summary>
    ''' <param name="point1">The first extremity point of the arc.</param>
    ''' <param name="point2">The second extremity point of the arc (not necessarily the center point).</param>
    ''' <param name="point3">The third extremity point of the arc.</param>
    ''' <param name="createVirtual">Create as a virtual object, default is False.</param>
    ''' <returns>A new arc.</returns>
    Public Shared Function Arc3Points(point1 As Esprit.Point, point2 As Esprit.Point, point3 As Esprit.Point, Optional createVirtual As Boolean = False) As Esprit.Arc
        Dim result As Esprit.Arc
        ' The three points are converted together, so comPoints keeps the order point1, point2,
        ' point3.
        Dim comPoints = ComConversionUtilities.ConvertToComPoints(New Esprit.Point() {point1, point2, point3})
        Dim comArc As EspritGeometryBase.IComArc = GeoUtility.Arc3(comPoints(0), comPoints(0), comPoints(1), comPoints(1), comPoints(2), comPoints(2))
        ' The virtual conversion is used when createVirtual is True. Otherwise the result comes
        ' from ConvertToArc.
        If createVirtual Then
            result = ComConversionUtilities.ConvertToVirtualArc(comArc)
        Else
            result = ComConversionUtilities.ConvertToArc(comArc)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Create 3-point circle.
    ''' </summary>
    ''' <param name="point1">The first point of the circle.</param>
    ''' <param name="point2">The second point of the circle (not necessarily the center).</param>
    ''' <param name="point3">The third point of the circle.</param>
    ''' <param name="createVirtual">Create as a virtual object, default is False.</param>
    ''' <returns>A new circle.</returns>
    Public Shared Function Circle3Points(point1 As Esprit.Point, point2 As Esprit.Point, point3 As Esprit.Point, Optional createVirtual As Boolean = False) As Esprit.Circle
        Dim result As Esprit.Circle
        Dim comPoints = ComConversionUtilities.ConvertToComPoints(New Esprit.Point() {point1, point2, point3})
        Dim comCircle As EspritGeometryBase.IComCircle = GeoUtility.Circle3(comPoints(0), comPoints(0), comPoints(1), comPoints(1), comPoints(2), comPoints(2))
        ' The virtual conversion is used when createVirtual is True. Otherwise the result comes
        ' from ConvertToCircle.
        If createVirtual Then
            result = ComConversionUtilities.ConvertToVirtualCircle(comCircle)
        Else
            result = ComConversionUtilities.ConvertToCircle(comCircle)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Creates the box using the Esprit ESPBOUNDINGBOX.
    ''' </summary>
    ''' <param name="boundingBox">The bounding box.</param>
    ''' <param name="referenceMatrix">The reference matrix.</param>
    ''' <param name="createSideCenters">if set to <c>true</c> [create side centers].</param>
    ''' <param name="createBoxCenter">if set to <c>true</c> [create box center].</param>
    ''' <param name="enableUndo">if set to <c>true</c> [enable undo].</param>
    ''' <returns>Esprit.GraphicObject().</returns>
    Public Shared Function CreateBox(boundingBox As Esprit.ESPBOUNDINGBOX, referenceMatrix As EspritGeometryBase.IComMatrix, Optional createSideCenters As Boolean = True, Optional createBoxCenter As Boolean = True, Optional enableUndo As Boolean = True) As Esprit.GraphicObject()
        ' The bounding box's six coordinates are turned into two COM points, and the work is
        ' handed to the point-based overload.
        Dim minPoint = ComGeometryUtilities.GetComPoint(boundingBox.MinPointx, boundingBox.MinPointy, boundingBox.MinPointz)
        Dim maxPoint = ComGeometryUtilities.GetComPoint(boundingBox.MaxPointx, boundingBox.MaxPointy, boundingBox.MaxPointz)
        Return CreateBox(minPoint, maxPoint, referenceMatrix, createSideCenters, createBoxCenter, enableUndo)
    End Function

    ''' <summary>
    ''' Creates box from a minimum point and maximum point in global (0,0,0) coordinate system.
    ''' </summary>
    ''' <param name="minPoint">The min point.</param>
    ''' <param name="maxPoint">The max point.</param>
    ''' <param name="referenceMatrix">The reference matrix.</param>
    ''' <param name="createSideCenters">if set to <c>true</c> [create side centers], default is True.</param>
    ''' <param name="createBoxCenter">if set to <c>true</c> [create box center], default is True.</param>
    ''' <param name="enableUndo">if set to <c>true</c> [enable undo], default is True.</param>
    ''' <returns>Array of <see cref="Esprit.GraphicObject"/></returns>
    Public Shared Function CreateBox(minPoint As EspritGeometryBase.IComPoint, maxPoint As EspritGeometryBase.IComPoint, referenceMatrix As EspritGeometryBase.IComMatrix, Optional createSideCenters As Boolean = True, Optional createBoxCenter As Boolean = True, Optional enableUndo As Boolean = True) As Esprit.GraphicObject()
        Dim sidePoints As List(Of EspritGeometry.ComPoint) = Nothing
        Dim boxLines As EspritGeometry.ComSegment(,)

        If Not createSideCenters Then
            boxLines = ComGeometryUtilities.CreateBoxLocal(minPoint, maxPoint, referenceMatrix, False)
        Else
            ' This overload fills sidePoints. When side centers are not requested, sidePoints
            ' stays Nothing, and that is why the AddRange below is guarded.
            boxLines = ComGeometryUtilities.CreateBoxLocal(minPoint, maxPoint, referenceMatrix, sidePoints, False)
        End If

        ' Casting the two-dimensional segment array flattens it in row order. The null filter
        ' drops slots that CreateBoxLocal left empty, so callers should not rely on a fixed count.
        Dim geoObjects = boxLines.Cast(Of EspritGeometryBase.ComGeoBase)().Where(Function(item) item IsNot Nothing).ToList()

        If createBoxCenter Then ' optional center point
            ' The center is computed from the untransformed min and max points. It is then moved
            ' by the same reference matrix as the box lines so that all objects share one frame.
            ' For min (0,0,0) and max (10,20,30), the untransformed center is (5,10,15).
            Dim center = ComGeometryUtilities.FindHalfWayPointBetween(minPoint, maxPoint)
            DirectCast(center, EspritGeometryBase.IManipulation).ManipulateByMatrix(referenceMatrix, False)
            geoObjects.Add(center)
        End If

        If sidePoints IsNot Nothing Then geoObjects.AddRange(sidePoints)

        ' The returned objects are in this order: box segments, then the optional center, then the
        ' optional side centers.
        Return GraphicsCollectionUtilities.AddRange(geoObjects, enableUndo)
    End Function

    ''' <summary>
    ''' Distance2s the points.
    ''' </summary>
    ''' <param name="point1">The point1.</param>
    ''' <param name="point2">The point2.</param>
    ''' <returns>System.Double.</returns>
    Public Shared Function Distance2Points(point1 As Esprit.Point, point2 As Esprit.Point) As Double
        With point2
            Dim deltaX As Double = .X - point1.X
            Dim deltaY As Double = .Y - point1.Y
            Dim deltaZ As Double = .Z - point1.Z

            ' This is the straight-line distance in 3D. For (0,0,0) and (3,4,0) it is 5.
            Return Math.Sqrt(deltaX * deltaX + deltaY * deltaY + deltaZ * deltaZ)
        End With
    End Function

    ''' <summary>
    ''' Distances the along segment between.
    ''' </summary>
    ''' <param name="point1">The point1.</param>
    ''' <param name="point2">The point2.</param>
    ''' <returns>System.Double.</returns>
    Public Shared Function DistanceAlongSegmentBetween(point1 As Esprit.Point, point2 As Esprit.Point) As Double
        ' The length of a segment between the two points is their straight-line distance, the same
        ' value Distance2Points computes.
        Return CType(point1.Document, Esprit.Document).GetSegment(point1, point2).Length
    End Function

    ''' <summary>
    ''' Finds the point half way between.
    ''' </summary>
    ''' <param name="point1">The point1.</param>
    ''' <param name="point2">The point2.</param>
    ''' <returns>The middle point.</returns>
    Public Shared Function FindPointHalfWayBetween(point1 As Esprit.Point, point2 As Esprit.Point) As Esprit.Point
        ' Each coordinate is averaged. (0,0,0) and (4,2,6) give (2,1,3).
        Dim x As Double = (point1.X + point2.X) / 2
        Dim y As Double = (point1.Y + point2.Y) / 2
        Dim z As Double = (point1.Z + point2.Z) / 2

        Return CType(point1.Document, Esprit.Document).GetPoint(x, y, z)
    End Function

    ''' <summary>
    ''' Gets the mid point.
    ''' </summary>
    ''' <param name="point1">The point1.</param>
    ''' <param name="point2">The point2.</param>
    ''' <returns>Esprit.Point.</returns>
    Public Shared Function GetMidPoint(point1 As Esprit.Point, point2 As Esprit.Point) As Esprit.Point
        ' The midpoint is read from the middle extremity of a segment between the points, instead
        ' of averaging coordinates.
        Return CType(point1.Document, Esprit.Document).GetSegment(point1, point2).Extremity(EspritConstants.espExtremityType.espExtremityMiddle)
    End Function

    ''' <summary>
    ''' Gets the center point of any circle or arc.
    ''' </summary>
    ''' <param name="graphicObject">The graphic object.</param>
    ''' <returns>Esprit.Point.</returns>
    Public Shared Function GetCenterPoint(graphicObject As Esprit.IGraphicObject) As Esprit.Point
        ' Only circles and arcs are accepted. Any other type throws ArgumentOutOfRangeException.
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espCircle
                Return CType(graphicObject, Esprit.Circle).CenterPoint
            Case EspritConstants.espGraphicObjectType.espArc
                Return CType(graphicObject, Esprit.Arc).CenterPoint
            Case Else
                Throw New ArgumentOutOfRangeException("graphicObject", "graphicObject must be arc or circle.")
        End Select
    End Function

    ''' <summary>
    ''' Gets the length of a dog leg between two points.
    ''' </summary>
    ''' <remarks>
    '''          /————460.000mm—————\80.00mm \
    '''   ______/                   \        |
    ''' incrementalCoordinates double index: 0         1        2
    ''' </remarks>
    Public Shared Function GetDogLegLength(incrementalCoordinates() As Double) As Double
        ' make a copy of our coordinates array and sort it increasing
        Dim increments = New Double() {
            Math.Abs(incrementalCoordinates(0)), Math.Abs(incrementalCoordinates(1)), Math.Abs(incrementalCoordinates(2))}
        ' Only the first three entries are read, so any further entries are ignored. Fewer than
        ' three entries throw IndexOutOfRangeException. Signs are dropped before sorting, so
        ' negative increments count the same as positive ones.
        Array.Sort(increments)

        ' The order of the two subtractions matters. The largest value must be reduced by the
        ' middle value before the middle value is reduced by the smallest. Doing them the other
        ' way round would subtract the wrong remainder.
        increments(2) -= increments(1)
        increments(1) -= increments(0)

        ' The smallest increment is travelled diagonally on all three axes, which costs √3 per
        ' unit. The next part is travelled diagonally on two axes, at √2 per unit, and the rest is
        ' straight. For inputs (3, -10, 4), the sorted values are 3, 4, 10 and the remainders are
        ' 3, 1, 6. The length is 3·√3 + 1·√2 + 6 ≈ 12.61.
        Return increments(0) * Math.Sqrt(3) _
             + increments(1) * Math.Sqrt(2) _
             + increments(2)
    End Function

    ''' <summary>
    ''' Gets the end point.
    ''' </summary>
    ''' <param name="graphicObject">The graphic object.</param>
    ''' <returns>Esprit.Point.</returns>
    Public Shared Function GetEndPoint(graphicObject As Esprit.IGraphicObject) As Esprit.Point

        ' The supported types are segment, arc, feature chain, curve, draft conic, ruled feature
        ' and FeaturePtop. TurningFeatureChain is not included here, although GetExtremityPoints
        ' accepts it.
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espSegment
                Return CType(graphicObject, Esprit.Segment).Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            Case EspritConstants.espGraphicObjectType.espArc
                Return CType(graphicObject, Esprit.Arc).Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Return CType(graphicObject, Esprit.FeatureChain).Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            Case EspritConstants.espGraphicObjectType.espCurve
                Return CType(graphicObject, Esprit.Curve).Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                Return CType(graphicObject, Esprit.DraftConicFeature).Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                Return CType(graphicObject, Esprit.RuledFeature).Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                Return CType(graphicObject, Esprit.FeaturePtop).Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            Case Else
                Throw New ArgumentOutOfRangeException("graphicObject", "graphicObject must be bound type.")
        End Select
    End Function

    ''' <summary>
    ''' Gets the extremity points.
    ''' </summary>
    ''' <param name="graphicObject">The graphic object.</param>
    ''' <returns>Esprit.Point().</returns>
    Public Shared Function GetExtremityPoints(graphicObject As Esprit.IGraphicObject) As Esprit.Point()

        ' The result always has two entries, start then end. This method accepts
        ' TurningFeatureChain, which GetStartPoint and GetEndPoint reject.
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espSegment
                With DirectCast(graphicObject, Esprit.Segment)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espArc
                With DirectCast(graphicObject, Esprit.Arc)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espFeatureChain
                With DirectCast(graphicObject, Esprit.FeatureChain)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espCurve
                With DirectCast(graphicObject, Esprit.Curve)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                With DirectCast(graphicObject, Esprit.DraftConicFeature)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espRuledFeature
                With DirectCast(graphicObject, Esprit.RuledFeature)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espTurningFeatureChain
                With DirectCast(graphicObject, Esprit.TurningFeatureChain)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                With DirectCast(graphicObject, Esprit.FeaturePtop)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case Else
                Throw New ArgumentOutOfRangeException("graphicObject", TypeName(graphicObject) + " not supported.")

        End Select
    End Function

    ''' <summary>
    ''' Gets the middle point along.
    ''' </summary>
    ''' <param name="graphicObject">The graphic object.</param>
    ''' <returns>Esprit.Point.</returns>
    Public Shared Function GetMiddlePointAlong(graphicObject As Esprit.IGraphicObject) As Esprit.Point

        ' FeaturePtop and TurningFeatureChain are not accepted here, although the start and end
        ' helpers take FeaturePtop.
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espSegment
                Return CType(graphicObject, Esprit.Segment).Extremity(EspritConstants.espExtremityType.espExtremityMiddle)
            Case EspritConstants.espGraphicObjectType.espArc
                Return CType(graphicObject, Esprit.Arc).Extremity(EspritConstants.espExtremityType.espExtremityMiddle)
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Return CType(graphicObject, Esprit.FeatureChain).Extremity(EspritConstants.espExtremityType.espExtremityMiddle)
            Case EspritConstants.espGraphicObjectType.espCurve
                Return CType(graphicObject, Esprit.Curve).Extremity(EspritConstants.espExtremityType.espExtremityMiddle)
            Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                Return CType(graphicObject, Esprit.DraftConicFeature).Extremity(EspritConstants.espExtremityType.espExtremityMiddle)
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                Return CType(graphicObject, Esprit.RuledFeature).Extremity(EspritConstants.espExtremityType.espExtremityMiddle)
            Case Else
                Throw New ArgumentOutOfRangeException("graphicObject", "graphicObject must be bound type.")
        End Select
    End Function

    ''' <summary>
    ''' Get the snap points - begin, center, middle, end.
    ''' </summary>
    ''' <param name="graphicObject">The graphic object.</param>
    ''' <returns>Esprit.Point().</returns>
    Public Shared Function GetSnapPoints(graphicObject As Esprit.IGraphicObject) As Esprit.Point()

        ' The result always has three entries in the order start, middle, end. No center point is
        ' included.
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espSegment
                With DirectCast(graphicObject, Esprit.Segment)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityMiddle), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espArc
                With DirectCast(graphicObject, Esprit.Arc)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityMiddle), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espFeatureChain
                With DirectCast(graphicObject, Esprit.FeatureChain)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityMiddle), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espCurve
                With DirectCast(graphicObject, Esprit.Curve)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityMiddle), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                With DirectCast(graphicObject, Esprit.DraftConicFeature)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityMiddle), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espRuledFeature
                With DirectCast(graphicObject, Esprit.RuledFeature)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityMiddle), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                With DirectCast(graphicObject, Esprit.FeaturePtop)
                    Return New Esprit.Point() {.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityMiddle), .Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
                End With

            Case Else
                Throw New ArgumentOutOfRangeException("graphicObject", TypeName(graphicObject) + " not supported.")

        End Select
    End Function

    ''' <summary>
    ''' Gets the start point.
    ''' </summary>
    ''' <param name="graphicObject">The graphic object.</param>
    ''' <returns>Esprit.Point.</returns>
    Public Shared Function GetStartPoint(graphicObject As Esprit.IGraphicObject) As Esprit.Point

        ' This accepts the same types as GetEndPoint. Anything else throws
        ' ArgumentOutOfRangeException.
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espSegment
                Return CType(graphicObject, Esprit.Segment).Extremity(EspritConstants.espExtremityType.espExtremityStart)
            Case EspritConstants.espGraphicObjectType.espArc
                Return CType(graphicObject, Esprit.Arc).Extremity(EspritConstants.espExtremityType.espExtremityStart)
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Return CType(graphicObject, Esprit.FeatureChain).Extremity(EspritConstants.espExtremityType.espExtremityStart)
            Case EspritConstants.espGraphicObjectType.espCurve
                Return CType(graphicObject, Esprit.Curve).Extremity(EspritConstants.espExtremityType.espExtremityStart)
            Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                Return CType(graphicObject, Esprit.DraftConicFeature).Extremity(EspritConstants.espExtremityType.espExtremityStart)
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                Return CType(graphicObject, Esprit.RuledFeature).Extremity(EspritConstants.espExtremityType.espExtremityStart)
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                Return CType(graphicObject, Esprit.FeaturePtop).Extremity(EspritConstants.espExtremityType.espExtremityStart)
            Case Else
                Throw New ArgumentOutOfRangeException("graphicObject", "graphicObject must be bound type.")
        End Select
    End Function

    ''' <summary>
    ''' Gets the point displaced by U, V and W according to the given plane.
    ''' </summary>
    ''' <param name="plane">The plane of reference.</param>
    ''' <param name="U">The u.</param>
    ''' <param name="V">The v.</param>
    ''' <param name="W">The w.</param>
    ''' <returns>Esprit.Point.</returns>
    Public Shared Function GetUVWPoint(plane As Esprit.Plane, U As Double, V As Double, W As Double) As Esprit.Point
        ' The point is first made at U, V, W in global coordinates. Aligning the temporary
        ' selection set from XYZ to the plane's UVW then moves it into the plane. For example, U =
        ' 10 on a plane whose U axis is global Y moves it 10 along Y from the plane origin.
        Dim p = EspritManager.Document.GetPoint(U, V, W)
        With SelectionSetUtilities.GetSelectionSet()
            .Add(p)
            .AlignPlane(plane, EspritConstants.espAlignPlaneMode.espAlignPlaneXYZToUVW)
            ' The temporary selection set is removed by name once the point is aligned, so
            ' repeated calls do not leave sets behind. The point itself stays.
            EspritManager.Document.SelectionSets.Remove(.Name)
        End With
        Return p
    End Function


    ''' <summary>
    ''' Determines whether the two segments have an intersection, and returns it.
    ''' </summary>
    ''' <param name="line1">The first line.</param>
    ''' <param name="line2">The second line.</param>
    ''' <param name="returnIntersectionPoint">Returns the intersection point.</param>
    ''' <returns><c>true</c> if the segments have an intersection; otherwise, <c>false</c>.</returns>
    <Obsolete("Use TryGetIntersections instead.")>
    Public Shared Function HasIntersection(line1 As Esprit.Line, line2 As Esprit.Line, ByRef returnIntersectionPoint As Esprit.Point) As Boolean

        Dim lines(1) As EspritGeometry.ComLine
        lines(0) = DirectCast(CObj(line1), EspritGeometry.ComLine) ' direct cast for performance
        lines(1) = DirectCast(CObj(line2), EspritGeometry.ComLine)

        ' check for intersection
        Dim intersections = GeoUtility.Intersect(lines(0), lines(1)).Cast(Of EspritGeometry.ComPoint).ToArray()

        If intersections.Any Then
            ' Only the first intersection is added to the document, even when the lines yield more
            ' than one.
            returnIntersectionPoint = line1.Document.GraphicsCollection.Add(intersections(0))
            Return True
        Else
            ' The ByRef point is cleared when there is no intersection, so stale values are not
            ' returned.
            returnIntersectionPoint = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns true if the given Arc or Circle entered as an argument has unequal parameter lengths, false if the lengths are the same.
    ''' </summary>
    Public Shared Function IsElliptical(ByVal arc As Esprit.IArc) As Boolean
        With arc
            ' When both basis vectors are unit length, neither Return runs and the function
            ' returns False, the default value of a Boolean function.
            If Not ComGeometryUtilities.IsUnitVector(ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, False)) Then Return True
            If Not ComGeometryUtilities.IsUnitVector(ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, False)) Then Return True
        End With
    End Function

    ''' <summary>
    ''' Determines whether the ellipse defined by the given <paramref name="arc" /> has unequal parameter lengths on the u and v axis.
    ''' Also returns the lengths of the semi-major and semi-minor axis of the ellipse.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <param name="returnLengthU">Return the length of the Ux vector.</param>
    ''' <param name="returnLengthV">Return the length of the Vy vector.</param>
    ''' <returns><c>true</c> if the given <paramref name="arc" /> has unequal parameter mirrored lengths.</returns>
    Public Shared Function IsElliptical(ByVal arc As Esprit.IArc, ByRef returnLengthU As Double, ByRef returnLengthV As Double) As Boolean
        With arc
            Dim Ux = ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, False)
            returnLengthU = ComGeometryUtilities.Magnitude(Ux)

            Dim Vx = ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, False)
            returnLengthV = ComGeometryUtilities.Magnitude(Vx)

            ' Both lengths are written out before the test, whatever the result. For example, U of
            ' length 2 and V of length 1 returns True with lengths 2 and 1. The test only checks
            ' each length against 1; two equal non-unit lengths still return True.
            Return Not SystemToleranceProvider.EqualWithinTolerance(returnLengthU, 1.0) OrElse
            Not SystemToleranceProvider.EqualWithinTolerance(returnLengthV, 1.0)
        End With
    End Function

    ''' <summary>
    ''' Returns true if the given Arc or Circle entered as an argument has unequal parameter lengths, false if the lengths are the same.
    ''' </summary>
    Public Shared Function IsElliptical(ByVal circle As Esprit.ICircle) As Boolean
        With circle
            ' Same rule as the arc overload: True as soon as one basis vector is not unit length,
            ' otherwise the default False.
            If Not ComGeometryUtilities.IsUnitVector(ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, False)) Then Return True
            If Not ComGeometryUtilities.IsUnitVector(ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, False)) Then Return True
        End With
    End Function

    ''' <summary>
    ''' Determines whether the ellipse defined by the given <paramref name="circle" /> has unequal parameter lengths on the u and v axis.
    ''' Also returns the lengths of the semi-major and semi-minor axis of the ellipse.
    ''' </summary>
    ''' <param name="circle">The circle.</param>
    ''' <param name="returnLengthU">Return the length of the Ux vector.</param>
    ''' <param name="returnLengthV">Return the length of the Vy vector.</param>
    ''' <returns><c>true</c> if the given <paramref name="circle" /> has unequal parameter mirrored lengths.</returns>
    Public Shared Function IsElliptical(ByVal circle As Esprit.ICircle, ByRef returnLengthU As Double, ByRef returnLengthV As Double) As Boolean
        With circle
            Dim Ux = ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, False)
            returnLengthU = ComGeometryUtilities.Magnitude(Ux)

            Dim Vx = ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, False)
            returnLengthV = ComGeometryUtilities.Magnitude(Vx)

            ' Same rule as the arc overload: each length is compared against 1 within system
            ' tolerance, and both lengths are returned either way.
            Return Not SystemToleranceProvider.EqualWithinTolerance(returnLengthU, 1.0) OrElse
            Not SystemToleranceProvider.EqualWithinTolerance(returnLengthV, 1.0)
        End With
    End Function

    ''' <summary>
    ''' Determines whether the given arc is a full circle.
    ''' </summary>
    ''' <param name="arc">The arc to check.</param>
    ''' <returns><c>true</c> when the given arc is 0 to 360 degree, otherwise <c>false</c>.</returns>
    Public Shared Function IsFull360Arc(arc As Esprit.Arc) As Boolean
        With arc
            ' Start and end are compared within the default system tolerance. Any arc whose ends
            ' coincide counts as full, whatever its stored angles.
            Return IsSamePoint(.Extremity(EspritConstants.espExtremityType.espExtremityStart), .Extremity(EspritConstants.espExtremityType.espExtremityEnd))
        End With
    End Function

    ''' <summary>
    ''' Tests if is horizontal in XY plane.
    ''' </summary>
    ''' <param name="line">The line.</param>
    ''' <returns><c>true</c> if in XY plane, otherwise <c>false</c>.</returns>
    Public Shared Function IsHorizontal(ByVal line As Esprit.Line) As Boolean
        ' |Ux| ≈ 1 means the line runs along global X in either direction, and Z ≈ 0 places it in
        ' the XY plane. A line parallel to X at another Z height returns False.
        Return SystemToleranceProvider.EqualWithinTolerance(Math.Abs(line.Ux), 1.0#) AndAlso SystemToleranceProvider.WithinTolerance(line.Z)
    End Function

    ''' <summary>
    ''' Tests if is horizontal in ZX plane.
    ''' </summary>
    ''' <param name="line">The line.</param>
    ''' <returns><c>true</c> if in ZX plane, otherwise <c>false</c>.</returns>
    Public Shared Function IsHorizontalZX(ByVal line As Esprit.Line) As Boolean
        ' |Uz| ≈ 1 means the line runs along global Z, and Y ≈ 0 places it in the ZX plane.
        Return SystemToleranceProvider.EqualWithinTolerance(Math.Abs(line.Uz), 1.0#) AndAlso SystemToleranceProvider.WithinTolerance(line.Y)
    End Function

    ''' <summary>
    ''' Tests if is horizontal in XY plane.
    ''' </summary>
    ''' <param name="segment">The segment.</param>
    ''' <returns><c>true</c> if in XY plane, otherwise <c>false</c>.</returns>
    Public Shared Function IsHorizontal(ByVal segment As Esprit.Segment) As Boolean
        With segment
            ' Only Y must match between the ends, and both Z values must be near zero. X is free,
            ' so a zero-length segment at Z = 0 also returns True.
            Return SystemToleranceProvider.EqualWithinTolerance(.YStart, .YEnd) AndAlso SystemToleranceProvider.WithinTolerance(.ZStart) AndAlso SystemToleranceProvider.WithinTolerance(.ZEnd)
        End With
    End Function

    ''' <summary>
    ''' Tests if is horizontal in ZX plane.
    ''' </summary>
    ''' <param name="segment">The segment.</param>
    ''' <returns><c>true</c> if in ZX plane, otherwise <c>false</c>.</returns>
    Public Shared Function IsHorizontalZX(ByVal segment As Esprit.Segment) As Boolean
        With segment
            ' X must match between the ends and both Y values must be near zero, so the segment
            ' runs along Z in the ZX plane.
            Return SystemToleranceProvider.EqualWithinTolerance(.XStart, .XEnd) AndAlso SystemToleranceProvider.WithinTolerance(.YStart) AndAlso SystemToleranceProvider.WithinTolerance(.YEnd)
        End With
    End Function

    ''' <summary>
    ''' Determines whether the given point is part of the given arc and returns the closest point on the given arc as well.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <param name="point">The point.</param>
    ''' <param name="returnNearestPointOn">Returns the nearest point on the arc.</param>
    ''' <param name="tolerance">Tolerance value, if not set the global system tolerance will be used.</param>
    ''' <returns><c>true</c> when the given <paramref name="point" /> is on the given <paramref name="arc" /> with the next 
    ''' nearest point on the arc as <paramref name="returnNearestPointOn" />, otherwise <c>false</c>. </returns>
    Public Shared Function IsPointOn(arc As Esprit.Arc, point As Esprit.Point, Optional ByRef returnNearestPointOn As Esprit.Point = Nothing, Optional ByRef tolerance As Double? = Nothing) As Boolean
        Dim comNearestPoint As EspritGeometryBase.IComPoint = Nothing

        ' A null tolerance falls back to the default system tolerance. The chosen value is passed
        ' for both tolerance arguments of IsPointOn. The ByRef tolerance is read but never written
        ' back.
        Dim testTolerance = If(tolerance, SystemToleranceProvider.DefaultSystemTolerance.Value)

        Dim isPoint = ComConversionUtilities.ConvertToComArc(arc).IsPointOn(ComConversionUtilities.ConvertToComPoint(point), testTolerance, testTolerance, comNearestPoint)

        ' The nearest point is always overwritten, even when the result is False. It comes back
        ' through ConvertToVirtualPoint rather than being added with Document.Points.
        returnNearestPointOn = ComConversionUtilities.ConvertToVirtualPoint(comNearestPoint)

        Return isPoint
    End Function

    ''' <summary>
    ''' Determines whether the given point is part of the given segment.
    ''' </summary>
    ''' <param name="segment">The segment.</param>
    ''' <param name="point">The point.</param>
    ''' <param name="returnNearestPointOn">Returns the nearest point on the segment.</param>
    ''' <param name="tolerance">Tolerance value, if not set the global system tolerance will be used.</param>
    ''' <returns><c>true</c> when the given <paramref name="point" /> is on the given <paramref name="segment" />,
    ''' otherwise <c>false</c>. </returns>
    Public Shared Function IsPointOn(segment As Esprit.Segment, point As Esprit.Point, Optional ByRef returnNearestPointOn As Esprit.Point = Nothing, Optional ByRef tolerance As Double? = Nothing) As Boolean
        Dim comNearestPoint As EspritGeometryBase.IComPoint = Nothing

        ' Same rule as the arc overload: null means system tolerance, and the one value serves
        ' both tolerance arguments.
        Dim testTolerance = If(tolerance, SystemToleranceProvider.DefaultSystemTolerance.Value)

        Dim isPoint = ComConversionUtilities.ConvertToComSegment(segment).IsPointOn(ComConversionUtilities.ConvertToComPoint(point), testTolerance, testTolerance, comNearestPoint)

        returnNearestPointOn = ComConversionUtilities.ConvertToVirtualPoint(comNearestPoint)

        Return isPoint
    End Function

    ''' <summary>
    ''' Determines whether the two <see cref="Esprit.Point" /> are in the same location within tolerance.
    ''' </summary>
    ''' <param name="point1">The point1.</param>
    ''' <param name="point2">The point2.</param>
    ''' <returns>Boolean.</returns>
    Public Shared Function IsSamePoint(point1 As Esprit.IPoint, point2 As Esprit.IPoint) As Boolean
        ' Both arguments must actually be ComPoint instances. Any other IPoint implementation
        ' fails with InvalidCastException when the pair is read.
        Dim points = {point1, point2}.Cast(Of EspritGeometry.ComPoint)()

        Return points(0).IsSameTolerance(points(1), SystemToleranceProvider.DefaultSystemTolerance.Value)
    End Function

    ''' <summary>
    ''' Creates line.
    ''' </summary>
    ''' <param name="point1">The point1.</param>
    ''' <param name="point2">The point2.</param>
    ''' <returns>Esprit.Line.</returns>
    Public Shared Function Line2(point1 As Esprit.Point, point2 As Esprit.Point) As Esprit.Line
        With point1
            ' The direction is the raw vector from point1 to point2 and is not normalized. For
            ' (1,1,0) to (4,5,0) the direction is (3,4,0). Equal points give a zero direction.
            Return .Document.Lines.Add(point1, point2.X - .X, point2.Y - .Y, point2.Z - .Z)
        End With
    End Function

    ''' <summary>
    ''' Gets the normal.
    ''' </summary>
    ''' <param name="toGraphicObject">To graphic object.</param>
    ''' <returns>Esprit.Line.</returns>
    Public Shared Function NormalLine(toGraphicObject As Esprit.GraphicObject) As Esprit.Line
        With toGraphicObject
            Dim document = .Document

            Select Case .GraphicObjectType
                Case EspritConstants.espGraphicObjectType.espNotes
                    Dim notes = DirectCast(toGraphicObject, Esprit.Notes)
                    With notes
                        ' NotesOrigin throws on an empty Notes, so the count is checked first.
                        ' Empty notes fall back to a normal through the global origin.
                        If .Count > 0 Then
                            Return document.GetLine(NotesOrigin(notes), .Wx, .Wy, .Wz)
                        End If
                        Return document.GetLine(document.GetPoint(0, 0, 0), .Wx, .Wy, .Wz)
                    End With
                Case EspritConstants.espGraphicObjectType.espArc
                    With DirectCast(toGraphicObject, Esprit.Arc)
                        Return document.GetLine(.CenterPoint, .Wx, .Wy, .Wz)
                    End With
                Case EspritConstants.espGraphicObjectType.espCircle
                    With DirectCast(toGraphicObject, Esprit.Circle)
                        Return document.GetLine(.CenterPoint, .Wx, .Wy, .Wz)
                    End With
                Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                    ' Features delegate to WAxis, so their normal always starts at the plane
                    ' origin, not at the feature's geometry.
                    Return WAxis(DirectCast(toGraphicObject, Esprit.DraftConicFeature).Plane)
                Case EspritConstants.espGraphicObjectType.espFeatureChain
                    Return WAxis(DirectCast(toGraphicObject, Esprit.FeatureChain).Plane)
                Case EspritConstants.espGraphicObjectType.espFeaturePtop
                    Return WAxis(DirectCast(toGraphicObject, Esprit.FeaturePtop).Plane)
                Case EspritConstants.espGraphicObjectType.espFeatureSet
                    Return WAxis(DirectCast(toGraphicObject, Esprit.FeatureSet).Plane)
                Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                    Return WAxis(DirectCast(toGraphicObject, Esprit.FreeFormFeature).Plane)
                Case EspritConstants.espGraphicObjectType.espRuledFeature
                    Return WAxis(DirectCast(toGraphicObject, Esprit.RuledFeature).Plane)
                Case EspritConstants.espGraphicObjectType.espWorkCoordinate
                    With DirectCast(toGraphicObject, Esprit.WorkCoordinate).Plane
                        ' A work coordinate has no separate feature plane, so the normal starts at
                        ' its plane origin.
                        Return document.GetLine(document.GetPoint(.X, .Y, .Z), .Wx, .Wy, .Wz)
                    End With
                Case Else
                    Throw New ArgumentOutOfRangeException("graphicObject", "graphicObject must have .plane property or W vector.")
            End Select
        End With
    End Function

    ''' <summary>
    ''' Gets a line normal to given <paramref name="toPlane" /> passing through the given <paramref name="throughPoint" />.
    ''' </summary>
    ''' <param name="toPlane">The plane to draw the normal line to.</param>
    ''' <param name="throughPoint">The point to draw the normal line through.</param>
    ''' <returns>The new normal line.</returns>
    Public Shared Function NormalToPlaneThroughPoint(toPlane As Esprit.Plane, throughPoint As Esprit.Point) As Esprit.Line
        With toPlane
            ' The line passes through the given point, not the plane origin, along the plane's W
            ' vector.
            Return .Document.GetLine(throughPoint, .Wx, .Wy, .Wz)
        End With
    End Function

    ''' <summary>
    ''' Gets the origin.
    ''' </summary>
    ''' <param name="notes">The notes.</param>
    ''' <returns>Esprit.Point.</returns>
    Public Shared Function NotesOrigin(notes As Esprit.Notes) As Esprit.Point
        With notes
            If .Count > 0 Then
                With .Item(0)
                    ' The origin is taken from the first note item only.
                    Return notes.Document.GetPoint(.X, .Y, .Z)
                End With
            Else
                ' Callers that cannot guarantee at least one note item must check Count before
                ' calling, as NormalLine does.
                Throw New ArgumentException("The given Notes is empty.", "notes")
            End If
        End With
    End Function

    ''' <summary>
    ''' Creates the specified number of points around the circumference of an inscribed circle for a polygon.
    ''' </summary>
    ''' <param name="numberOfSides">The number of sides.</param>
    ''' <param name="center">Position of the center point.</param>
    ''' <param name="inscribedDiameter">Diameter of the circle in which the polygon is inscribed.</param>
    ''' <param name="startAngleInRadius">Start angle in radian.</param>
    ''' <param name="createVirtual">Create as a virtual objects.</param>
    ''' <returns>The new segments.</returns>
    ''' <remarks>The inscribed circle.</remarks>
    Public Shared Function PolygonID(numberOfSides As Integer, center As Esprit.Point, inscribedDiameter As Double, Optional startAngleInRadius As Double = 0.0, Optional createVirtual As Boolean = False) As Esprit.Segment()
        ' The diameter is treated as the inscribed diameter and the start angle is in radians. The
        ' segments come back in the order GeoUtility.Polygon produces them.
        Dim comSegments = GeoUtility.Polygon(ComConversionUtilities.ConvertToComPoint(center),
                                             EspritConstants.espPolygonType.espPolygonInscribedDiameter,
                                             inscribedDiameter,
                                             startAngleInRadius,
                                             numberOfSides).Cast(Of EspritGeometryBase.IComSegment).ToArray()

        If createVirtual Then
            Return ComConversionUtilities.ConvertToVirtualSegments(comSegments)
        Else
            Return ComConversionUtilities.ConvertToSegments(comSegments)
        End If
    End Function

    ''' <summary>
    ''' Creates the specified number of points around the circumference of a circumscribed circle for a polygon.
    ''' </summary>
    ''' <param name="numberOfSides">The number of sides.</param>
    ''' <param name="center">Position of the center point.</param>
    ''' <param name="outsideDiameter">Diameter of the circumscribed circle.</param>
    ''' <param name="startAngleInRadius">Start angle in radian.</param>
    ''' <param name="createVirtual">Create as a virtual objects.</param>
    ''' <returns>The new segments.</returns>
    ''' <remarks>The circumscribed circle.</remarks>
    Public Shared Function PolygonOD(numberOfSides As Integer, center As Esprit.Point, outsideDiameter As Double, Optional startAngleInRadius As Double = 0.0, Optional createVirtual As Boolean = False) As Esprit.Segment()
        ' The diameter is treated as the circumscribed diameter. Everything else matches
        ' PolygonID.
        Dim comSegments = GeoUtility.Polygon(ComConversionUtilities.ConvertToComPoint(center),
                                             EspritConstants.espPolygonType.espPolygonCircumscribedDiameter,
                                             outsideDiameter,
                                             startAngleInRadius,
                                             numberOfSides).Cast(Of EspritGeometryBase.IComSegment).ToArray()

        If createVirtual Then
            Return ComConversionUtilities.ConvertToVirtualSegments(comSegments)
        Else
            Return ComConversionUtilities.ConvertToSegments(comSegments)
        End If
    End Function

    ''' <summary>
    ''' Converts an unbounded line into a segment that starts at the line's reference point.
    ''' </summary>
    Public Shared Function ConvertToSegment(line As Esprit.Line) As Esprit.Segment
        With line
            ' The second endpoint is one step of the line's U vector from its reference point, so
            ' the segment's length equals the magnitude of U. A line at (0,0,0) with U = (1,0,0)
            ' gives the segment (0,0,0) to (1,0,0).
            Dim endpoints = New Esprit.Point() {
                .Document.GetPoint(.X, .Y, .Z),
                .Document.GetPoint(.X + .Ux, .Y + .Uy, .Z + .Uz)}
            Return .Document.GetSegment(endpoints(0), endpoints(1))
        End With
    End Function

    ''' <summary>
    ''' Sets the arc basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <param name="ux">The ux.</param>
    ''' <param name="uy">The uy.</param>
    ''' <param name="uz">The uz.</param>
    ''' <param name="vx">The vx.</param>
    ''' <param name="vy">The vy.</param>
    ''' <param name="vz">The vz.</param>
    ''' <returns>Arc.</returns>
    Public Shared Function SetArcVectors(arc As Esprit.Arc, ux As Double, uy As Double, uz As Double,
                                         vx As Double, vy As Double, vz As Double) As Esprit.Arc
        ' The values are stored as given, without normalization or checks. Non-unit vectors make
        ' IsElliptical return True for this arc afterwards.
        With arc
            .Ux = ux
            .Uy = uy
            .Uz = uz

            .Vx = vx
            .Vy = vy
            .Vz = vz
        End With
        ' The same instance is returned so that calls can be chained.
        Return arc
    End Function

    ''' <summary>
    ''' Sets the arc basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <param name="referenceArc">The arc to use as reference.</param>
    ''' <returns>Arc.</returns>
    Public Shared Function SetArcVectors(arc As Esprit.Arc, referenceArc As Esprit.Arc) As Esprit.Arc
        With referenceArc
            Return SetArcVectors(arc, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz)
        End With
    End Function

    ''' <summary>
    ''' Sets the arc basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <param name="referenceCircle">The circle to use as reference.</param>
    ''' <returns>Arc.</returns>
    Public Shared Function SetArcVectors(arc As Esprit.Arc, referenceCircle As Esprit.Circle) As Esprit.Arc
        With referenceCircle
            Return SetArcVectors(arc, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz)
        End With
    End Function

    ''' <summary>
    ''' Sets the arc basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <param name="plane">The plane to use as reference.</param>
    ''' <returns>Arc.</returns>
    Public Shared Function SetArcVectors(arc As Esprit.Arc, plane As Esprit.Plane) As Esprit.Arc
        With plane
            Return SetArcVectors(arc, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz)
        End With
    End Function

    ''' <summary>
    ''' Sets the circle basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="circle">The circle.</param>
    ''' <param name="Ux">The Ux.</param>
    ''' <param name="Uy">The Uy.</param>
    ''' <param name="Uz">The Uz.</param>
    ''' <param name="Vx">The Vx.</param>
    ''' <param name="Vy">The Vy.</param>
    ''' <param name="Vz">The Vz.</param>
    ''' <returns>Circle.</returns>
    Public Shared Function SetCircleVectors(circle As Esprit.Circle, Ux As Double, Uy As Double, Uz As Double,
                                            Vx As Double, Vy As Double, Vz As Double) As Esprit.Circle
        ' As with SetArcVectors, the values are not normalized, and the same circle instance is
        ' returned.
        With circle
            .Ux = Ux
            .Uy = Uy
            .Uz = Uz

            .Vx = Vx
            .Vy = Vy
            .Vz = Vz
        End With
        Return circle
    End Function

    ''' <summary>
    ''' Sets the circle basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="circle">The circle.</param>
    ''' <param name="referenceArc">The arc to use as reference.</param>
    ''' <returns>Circle.</returns>
    Public Shared Function SetCircleVectors(circle As Esprit.Circle, referenceArc As Esprit.Arc) As Esprit.Circle
        With referenceArc
            Return SetCircleVectors(circle, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz)
        End With
    End Function

    ''' <summary>
    ''' Sets the circle basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="circle">The circle.</param>
    ''' <param name="referenceCircle">The circle to use as reference.</param>
    ''' <returns>Circle.</returns>
    Public Shared Function SetCircleVectors(circle As Esprit.Circle, referenceCircle As Esprit.Circle) As Esprit.Circle
        With referenceCircle
            Return SetCircleVectors(circle, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz)
        End With
    End Function

    ''' <summary>
    ''' Sets the circle basis vectors Ux, Uy, Uz and Vx, Vy, Vz.
    ''' </summary>
    ''' <param name="circle">The circle.</param>
    ''' <param name="plane">The plane to use as reference.</param>
    ''' <returns>Circle.</returns>
    Public Shared Function SetCircleVectors(circle As Esprit.Circle, plane As Esprit.Plane) As Esprit.Circle
        With plane
            Return SetCircleVectors(circle, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz)
        End With
    End Function

    ''' <summary>
    ''' Tries to get the intersection points between two given graphic objects.
    ''' </summary>
    ''' <param name="element1">The first element.</param>
    ''' <param name="element2">The second element.</param>
    ''' <param name="returnIntersections">Returns an array of intersectionpoints. If no intersection is found, no value is given.</param>
    ''' <returns>True or False whether an intersection could be found.</returns>
    Public Shared Function TryGetIntersections(element1 As Esprit.IGraphicObject, element2 As Esprit.IGraphicObject, ByRef returnIntersections() As EspritGeometry.ComPoint) _
        As Boolean

        ' These casts sit outside the Try, so an element that is not a ComGeoBase throws
        ' InvalidCastException to the caller instead of returning False.
        Dim geomObjects = New EspritGeometryBase.ComGeoBase() {
            DirectCast(element1, EspritGeometryBase.ComGeoBase),
            DirectCast(element2, EspritGeometryBase.ComGeoBase)}

        Try
            ' returnIntersections is assigned only after ToArray succeeds. If Intersect or the
            ' cast throws, the caller's array keeps its previous value. If nothing intersects, it
            ' becomes an empty array.
            returnIntersections = CType(GeoUtility.Intersect(geomObjects(0), geomObjects(1)), IEnumerable).Cast(Of EspritGeometry.ComPoint).ToArray()
            Return returnIntersections.Any()
        Catch ex As Exception
            ' Every exception from the intersection call is turned into False, so a failed
            ' computation looks the same as no intersection.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unbound object.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <returns>A circle.</returns>
    Public Shared Function Unbound(arc As Esprit.IArc) As Esprit.Circle
        Dim result As Esprit.Circle
        Dim comCircle = ComConversionUtilities.ConvertToComCircle(arc)
        ' The circle is added through the arc's own document, and the attributes are copied only
        ' after it exists there.
        result = arc.Document.GraphicsCollection.Add(comCircle)
        AttributesUtilitiesBase.CopyAttributes(arc, result)
        Return result
    End Function

    ''' <summary>
    ''' Unbound object.
    ''' </summary>
    ''' <param name="segment">The segment.</param>
    ''' <returns>A line.</returns>
    Public Shared Function Unbound(segment As Esprit.ISegment) As Esprit.Line
        Dim result As Esprit.Line
        Dim comLine = ComConversionUtilities.ConvertToComLine(segment)
        ' The line is added through the segment's own document, and the attributes are copied only
        ' after it exists there.
        result = segment.Document.GraphicsCollection.Add(comLine)
        AttributesUtilitiesBase.CopyAttributes(segment, result)
        Return result
    End Function

    ''' <summary>
    ''' Gets the plane U axis.
    ''' </summary>
    ''' <param name="plane">The plane.</param>
    ''' <returns>Esprit.Line.</returns>
    Public Shared Function UAxis(plane As Esprit.Plane) As Esprit.Line
        With plane
            ' The axis line passes through the plane origin along U.
            Return .Document.GetLine(.Document.GetPoint(.X, .Y, .Z), .Ux, .Uy, .Uz)
        End With
    End Function

    ''' <summary>
    ''' Gets the plane V axis.
    ''' </summary>
    ''' <param name="plane">The plane.</param>
    ''' <returns>Esprit.Line.</returns>
    Public Shared Function VAxis(plane As Esprit.Plane) As Esprit.Line
        With plane
            ' The axis line passes through the plane origin along V.
            Return .Document.GetLine(.Document.GetPoint(.X, .Y, .Z), .Vx, .Vy, .Vz)
        End With
    End Function

    ''' <summary>
    ''' Gets the plane W axis.
    ''' </summary>
    ''' <param name="plane">The plane.</param>
    ''' <returns>Esprit.Line.</returns>
    Public Shared Function WAxis(plane As Esprit.Plane) As Esprit.Line
        With plane
            ' The axis line passes through the plane origin along W, which is the plane normal
            ' that NormalLine uses for features.
            Return .Document.GetLine(.Document.GetPoint(.X, .Y, .Z), .Wx, .Wy, .Wz)
        End With
    End Function

End Class
