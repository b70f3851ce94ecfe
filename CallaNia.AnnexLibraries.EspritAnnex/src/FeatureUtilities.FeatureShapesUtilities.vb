Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.AttributesUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.FeatureUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.GeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.CustomPropertyUtilities

Public Class FeatureShapesUtilities
    ''' <summary>
    ''' If() falls back to the literal when the resource lookup returns Nothing. Each base name
    ''' is the prefix for the numbered feature name and is also the name passed to
    ''' AddCustomProperties.
    ''' </summary>
    Public Shared DDHoleFeatureBaseName As String = If(UtilityAnnex.ResourcesUtilities.GetString(My.Resources.ResourceManager, "FeatureShapesUtilities_DDHoleFeatureBaseName", My.Resources.Culture), "DD-Hole")
    Public Shared DHoleFeatureBaseName As String = If(UtilityAnnex.ResourcesUtilities.GetString(My.Resources.ResourceManager, "FeatureShapesUtilities_DHoleFeatureBaseName", My.Resources.Culture), "D-Hole")
    Public Shared RectangleFeatureBaseName As String = If(UtilityAnnex.ResourcesUtilities.GetString(My.Resources.ResourceManager, "FeatureShapesUtilities_RectangleFeatureBaseName", My.Resources.Culture), "Rectangle")
    Public Shared SlotFeatureBaseName As String = If(UtilityAnnex.ResourcesUtilities.GetString(My.Resources.ResourceManager, "FeatureShapesUtilities_SlotFeatureBaseName", My.Resources.Culture), "Slot")

#Region "Functions"
    '''<summary>
    ''' Creates a standard DD-Hole feature.
    '''</summary>
    '''<param name="center">Required. Defines the center location for the feature.</param>
    '''<param name="radius">Required. Defines the radius to the outer edge of the DD-Hole from the center point. This value must be a positive non-zero value.</param>
    '''<param name="distanceToFlat">Required. Defines the distance from the radius center to the flat edge. This distance is measured along the line perpendicular to the flat line. This value must be a positive non-zero value less than the radius.</param>
    '''<param name="flatAngle">Defines the angular location at which the flat is centered. This value is referenced to the X-axis of the feature plane. Positive values measure counter-clockwise and negative values measure clockwise. The default is 0. The value must be between -Pi and +Pi.</param>
    '''<param name="direction">Optional. Defines the feature orientation. Only clockwise and counterclockwise are supported. The default is espCCW.</param>
    '''<param name="plane">Optional. Defines the plane on which the feature should be created. The default is the current active plane.</param>
    '''<returns>Returns a closed geometry feature chain.</returns>
    Public Shared Function DDHole(ByVal center As Esprit.Point,
                                  ByVal radius As Double,
                                  ByVal distanceToFlat As Double,
                                  Optional ByVal flatAngle As Double = 0.0R,
                                  Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espCCW,
                                  Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        ' Signs are dropped, so a negative radius or distance builds the same outline as its
        ' positive value.
        distanceToFlat = Math.Abs(distanceToFlat)
        radius = Math.Abs(radius)
        ' A zero radius always throws here, because any nonzero distanceToFlat then exceeds
        ' it. A distanceToFlat equal to radius passes: theta is 0, each arc becomes a half
        ' circle and the flats have zero length.
        If distanceToFlat > radius OrElse distanceToFlat = 0 Then Throw New ArgumentOutOfRangeException("Radius, DistanceToFlat", "DistanceToFlat cannot be zero and must be less than Radius.")

        ' theta is the half angle each flat cuts from the circle. For radius 10 and
        ' distanceToFlat 5, theta is Pi/3, so each flat is 2 * 10 * Sin(Pi/3) = 17.32 long.
        Dim theta As Double = Math.Acos(distanceToFlat / radius)
        ' Arc 0 spans Pi - 2 * theta and is centered on flatAngle. Adding arc 0's angles to
        ' the Pi seeds makes arc 1 the same arc turned by Pi. With flatAngle 0 and theta Pi/3,
        ' arc 0 runs from -30 to 30 degrees and arc 1 from 150 to 210 degrees.
        Dim arcStartAngles() As Double = New Double() {flatAngle - 0.5 * Math.PI + theta, Math.PI}
        arcStartAngles(1) += arcStartAngles(0)
        Dim arcEndAngles() As Double = New Double() {flatAngle + 0.5 * Math.PI - theta, Math.PI}
        arcEndAngles(1) += arcEndAngles(0)
        Dim arcs(1) As Esprit.Arc
        Dim pts(4) As Esprit.Point
        Dim segments(2) As Esprit.Segment

        Dim doc As Esprit.Document = center.Document
        If plane Is Nothing Then plane = doc.ActivePlane

        For i As Integer = 0 To 1
            ' The outline is built around the origin in plane coordinates;
            ' MoveFeatureToPointInPlane later moves it to center.
            arcs(i) = doc.GetArc(doc.GetPoint(0, 0, 0), radius, arcStartAngles(i), arcEndAngles(i))
            With arcs(i)
                ' pts(1) to pts(4) hold the arc ends in travel order; pts(0) is kept for the
                ' chain start.
                pts(2 * i + 1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
                pts(2 * i + 2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            End With
        Next i

        ' pts(0) is the middle of the flat that runs from arc 1's end back to arc 0's start.
        ' The chain therefore opens and closes mid-flat, and that flat is split into segments
        ' 0 and 2.
        pts(0) = GetMidPoint(pts(1), pts(4))

        segments(0) = doc.GetSegment(pts(0), pts(1))
        segments(1) = doc.GetSegment(pts(2), pts(3))
        segments(2) = doc.GetSegment(pts(4), pts(0))

        'Create the feature chain.
        Dim ddHoleChain As Esprit.FeatureChain = CheckAttributes(doc.FeatureChains.Add(pts(0)))
        doc = Nothing
        'Organize it into primitives.
        With ddHoleChain
            ' The chain starts at pts(0), so each primitive is added starting where the
            ' previous one ends; keep this order.
            .Add(segments(0))
            .Add(arcs(0))
            .Add(segments(1))
            .Add(arcs(1))
            .Add(segments(2))
        End With

        'Position and rotate the feature in the plane.
        If direction = EspritConstants.espClockDirection.espCW Then
            ' The primitives are built in increasing angle, which is counter-clockwise, so
            ' only espCW needs a reversal; any other value keeps the CCW order.
            ddHoleChain.Reverse()
        End If
        ' Rotation is 0 because flatAngle is already built into the arc angles.
        MoveFeatureToPointInPlane(ddHoleChain, center, plane, 0)
        ddHoleChain.Name = GetFeatureNameNumbered(DDHoleFeatureBaseName, False)
        ddHoleChain.Plane = plane

        'Add custom properties.
        Dim customProps As EspritProperties.CustomProperties = AddCustomProperties(ddHoleChain.CustomProperties, DDHoleFeatureBaseName, False, True, Nothing, Nothing)
        With center
            AddCustomDouble(customProps, "Center X", .X, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Y", .Y, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Z", .Z, True, True, Nothing, Nothing)
        End With
        AddCustomDouble(customProps, "Radius", radius, True, True, Nothing, Nothing)
        AddCustomDouble(customProps, "Distance To Flat", distanceToFlat, True, True, Nothing, Nothing)
        ' R2D turns radians into degrees; for example, Pi/2 is stored as 90.
        AddCustomDouble(customProps, "Flat Angle", TrigonometryUtilities.R2D(flatAngle), True, True, Nothing, Nothing)
        AddCustomLong(customProps, "Direction", direction, True, True, Nothing, Nothing)

        Return ddHoleChain

    End Function

    ''' <summary>
    ''' Creates a standard D-Hole feature.
    '''</summary>
    '''<param name="center">Required. Defines the center location for the feature.</param>
    '''<param name="radius">Required. Defines the radius to the outer edge of the D-Hole from the center point. This value must be a positive non-zero value.</param>
    '''<param name="distanceToFlat">Required. Defines the distance from the radius center to the flat edge. This distance is measured along the line perpendicular to the flat line. This value must be a positive non-zero value less than the radius.</param>
    '''<param name="flatAngle">Defines the angular location at which the flat is centered. This value is referenced to the X-axis of the feature plane. Positive values measure counter-clockwise and negative values measure clockwise. The default is 0. The value must be between -Pi and +Pi.</param>
    '''<param name="direction">Optional. Defines the feature orientation. Only clockwise and counterclockwise are supported. The default is espCCW.</param>
    '''<param name="plane">Optional. Defines the plane on which the feature should be created. The default is the current active plane.</param>
    '''<returns>Returns a closed geometry feature chain.</returns>
    Public Shared Function DHole(ByVal center As Esprit.Point,
                                 ByVal radius As Double,
                                 ByVal distanceToFlat As Double,
                                 Optional ByVal flatAngle As Double = 0.0R,
                                 Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espCCW,
                                 Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        distanceToFlat = Math.Abs(distanceToFlat)
        radius = Math.Abs(radius)
        ' Unlike DDHole, a zero distanceToFlat passes: theta is Pi/2 and the outline is a half
        ' circle closed by a flat through the center. Equal values give theta 0, a full-circle
        ' arc with a zero-length flat.
        If distanceToFlat > radius Then Throw New ArgumentOutOfRangeException("Radius, DistanceToFlat", "DistanceToFlat must be less than Radius.")

        Dim theta As Double = Math.Acos(distanceToFlat / radius)
        Dim arcStartAngle As Double = flatAngle - 0.5 * Math.PI + theta
        ' The single arc runs from flatAngle - Pi/2 + theta round to flatAngle + 3*Pi/2 -
        ' theta, spanning 2*Pi - 2*theta; the gap is the one flat. With radius 10 and
        ' distanceToFlat 5, the arc spans 240 degrees.
        Dim arcEndAngle As Double = flatAngle - 0.5 * Math.PI - theta + 2 * Math.PI
        Dim arc As Esprit.Arc
        Dim pts(2) As Esprit.Point
        Dim segments(1) As Esprit.Segment

        Dim doc As Esprit.Document = center.Document
        If plane Is Nothing Then plane = doc.ActivePlane

        arc = doc.GetArc(doc.GetPoint(0, 0, 0), radius, arcStartAngle, arcEndAngle)
        With arc
            pts(1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
            pts(2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
        End With

        ' pts(0) splits the flat at its middle, so segments 0 and 1 are its two halves and the
        ' chain starts and ends there.
        pts(0) = GetMidPoint(pts(1), pts(2))
        segments(0) = doc.GetSegment(pts(0), pts(1))
        segments(1) = doc.GetSegment(pts(2), pts(0))

        'Create the feature chain.
        Dim dHoleChain As Esprit.FeatureChain = CheckAttributes(doc.FeatureChains.Add(pts(0)))
        doc = Nothing
        'Organize it into primitives.
        With dHoleChain
            .Add(segments(0))
            .Add(arc)
            .Add(segments(1))
        End With

        'Position and rotate the feature in the plane.
        If direction = EspritConstants.espClockDirection.espCW Then
            dHoleChain.Reverse()
        End If
        ' Rotation is 0 because flatAngle is already in the arc angles.
        MoveFeatureToPointInPlane(dHoleChain, center, plane, 0)
        dHoleChain.Name = GetFeatureNameNumbered(DHoleFeatureBaseName, False)
        dHoleChain.Plane = plane

        'Add custom properties.
        Dim customProps As EspritProperties.CustomProperties = AddCustomProperties(dHoleChain.CustomProperties, DHoleFeatureBaseName, False, True, Nothing, Nothing)
        With center
            AddCustomDouble(customProps, "Center X", .X, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Y", .Y, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Z", .Z, True, True, Nothing, Nothing)
        End With
        AddCustomDouble(customProps, "Radius", radius, True, True, Nothing, Nothing)
        AddCustomDouble(customProps, "Distance To Flat", distanceToFlat, True, True, Nothing, Nothing)
        AddCustomDouble(customProps, "Flat Angle", TrigonometryUtilities.R2D(flatAngle), True, True, Nothing, Nothing)
        AddCustomLong(customProps, "Direction", direction, True, True, Nothing, Nothing)

        Return dHoleChain

    End Function

    ''' <summary>
    ''' Creates a standard Rectangle feature.
    '''</summary>
    '''<param name="center">Required. Defines the center location for the feature.</param>
    '''<param name="length">Required. Defines the overall length of the rectangle.</param>
    '''<param name="height">Required. Defines the overall height of the rectangle.</param>
    '''<param name="angle">Defines the angular location at which the rectangle is rotated. This value is referenced to the X-axis of the feature plane. Positive values measure counter-clockwise and negative values measure clockwise. The default is 0. The value must be between -Pi and +Pi.</param>
    '''<param name="filletRadius">Defines the radius of any corner fillets on the bounding corners. The default is 0.</param>
    '''<param name="direction">Optional. Defines the feature orientation. Only clockwise and counterclockwise are supported. The default is espCCW.</param>
    '''<param name="plane">Optional. Defines the plane on which the feature should be created. The default is the current active plane.</param>
    '''<returns>Returns a closed geometry feature chain.</returns>
    Public Shared Function Rectangle(ByVal center As Esprit.Point,
                                     ByVal length As Double,
                                     ByVal height As Double,
                                     Optional ByVal angle As Double = 0.0R,
                                     Optional ByVal filletRadius As Double = 0.0R,
                                     Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espCCW,
                                     Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        height = Math.Abs(height)
        length = Math.Abs(length)
        filletRadius = Math.Abs(filletRadius)
        ' Each side must fit two fillets. A height or length equal to twice filletRadius
        ' passes and leaves zero-length straight sides on that pair.
        Dim dblRadOnePos As Double = 2.0R * filletRadius
        If height < dblRadOnePos Then Throw New ArgumentOutOfRangeException("Height", "Height cannot be less than twice the FilletRadius.")
        If length < dblRadOnePos Then Throw New ArgumentOutOfRangeException("Length", "Length cannot be less than twice the FilletRadius.")

        ' l and h locate the fillet centers. For length 100, height 40 and fillet 5, the
        ' centers are at (±45, ±15) and the outline reaches ±50 and ±20.
        Dim l As Double = length / 2 - filletRadius
        Dim h As Double = height / 2 - filletRadius
        Dim filletArcs(4) As Esprit.Arc
        Dim pts(8) As Esprit.Point
        Dim segments(4) As Esprit.Segment

        Dim doc As Esprit.Document = center.Document
        If plane Is Nothing Then plane = doc.ActivePlane

        ' The odd slots first hold the corners, counter-clockwise from lower right. With
        ' fillets these are only arc centers, and they are overwritten by the arc ends below.
        pts(1) = doc.GetPoint(l, -h, 0)
        pts(3) = doc.GetPoint(l, h, 0)
        pts(5) = doc.GetPoint(-l, h, 0)
        pts(7) = doc.GetPoint(-l, -h, 0)

        'Add the fillets, if applicable.
        If filletRadius > 0 Then

            ' Each quarter arc turns 90 degrees counter-clockwise around its corner; arc 0,
            ' for example, runs from (l, -h - r) to (l + r, -h), so its ends meet the adjacent
            ' straight sides.
            filletArcs(0) = doc.GetArc(pts(1), filletRadius, -0.5 * Math.PI, 0)
            filletArcs(1) = doc.GetArc(pts(3), filletRadius, 0, 0.5 * Math.PI)
            filletArcs(2) = doc.GetArc(pts(5), filletRadius, 0.5 * Math.PI, Math.PI)
            filletArcs(3) = doc.GetArc(pts(7), filletRadius, Math.PI, 1.5 * Math.PI)

            Dim arc As Esprit.Arc
            For i As Integer = 0 To 3
                arc = filletArcs(i)

                With arc
                    pts(2 * i + 1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
                    pts(2 * i + 2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
                End With
            Next i

        Else
            ' Without fillets each corner ends one side and starts the next, so each even slot
            ' copies the odd one before it. filletArcs stay Nothing and must not be added.
            For i As Integer = 1 To 7 Step 2
                pts(i + 1) = pts(i)
            Next i
        End If

        ' pts(0) is the middle of the bottom edge, (0, -height/2) in both branches; the bottom
        ' edge is split into segments 0 and 4.
        pts(0) = GetMidPoint(pts(8), pts(1))

        segments(0) = doc.GetSegment(pts(0), pts(1))
        segments(1) = doc.GetSegment(pts(2), pts(3))
        segments(2) = doc.GetSegment(pts(4), pts(5))
        segments(3) = doc.GetSegment(pts(6), pts(7))
        segments(4) = doc.GetSegment(pts(8), pts(0))

        'Create the feature chain.
        Dim rect As Esprit.FeatureChain = CheckAttributes(doc.FeatureChains.Add(pts(0)))
        doc = Nothing

        'Organize it into primitives.
        With rect
            ' This test must match the one above, since filletArcs are filled only when
            ' filletRadius > 0.
            If filletRadius > 0 Then
                For i As Integer = 0 To 3
                    .Add(segments(i))
                    .Add(filletArcs(i))
                Next i
                .Add(segments(4))
            Else
                For i As Integer = 0 To 4
                    .Add(segments(i))
                Next i
            End If
        End With

        'Position and rotate the feature in the plane.
        If direction = EspritConstants.espClockDirection.espCW Then
            rect.Reverse()
        End If
        ' The outline is built axis-aligned at the origin, so the rotation angle is applied
        ' here; the other shapes build their angle into the geometry instead.
        MoveFeatureToPointInPlane(rect, center, plane, angle)
        rect.Name = GetFeatureNameNumbered(RectangleFeatureBaseName, False)
        rect.Plane = plane

        'Add custom properties.
        Dim customProps As EspritProperties.CustomProperties = AddCustomProperties(rect.CustomProperties, RectangleFeatureBaseName, False, True, Nothing, Nothing)
        With center
            AddCustomDouble(customProps, "Center X", .X, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Y", .Y, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Z", .Z, True, True, Nothing, Nothing)
        End With
        AddCustomDouble(customProps, "Length", length, True, True, Nothing, Nothing)
        AddCustomDouble(customProps, "Height", height, True, True, Nothing, Nothing)
        AddCustomDouble(customProps, "Angle", TrigonometryUtilities.R2D(angle), True, True, Nothing, Nothing)
        AddCustomDouble(customProps, "Fillet Radius", filletRadius, True, True, Nothing, Nothing)
        AddCustomLong(customProps, "Direction", direction, True, True, Nothing, Nothing)

        Return rect

    End Function

    ''' <summary>
    ''' Creates a standard Slot feature.
    '''</summary>
    '''<param name="center">Required. Defines the center location for the feature.</param>
    '''<param name="length">Required. Defines the overall length of the slot.</param>
    '''<param name="height">Required. Defines the overall height of the slot.</param>
    '''<param name="angle">Defines the angular location at which the slot is rotated. This value is referenced to the X-axis of the feature plane. Positive values measure counter-clockwise and negative values measure clockwise. The default is 0. The value must be between -Pi and +Pi.</param>
    '''<param name="direction">Optional. Defines the feature orientation. Only clockwise and counterclockwise are supported. The default is espCCW.</param>
    '''<param name="plane">Optional. Defines the plane on which the feature should be created. The default is the current active plane.</param>
    '''<returns>Returns a closed geometry feature chain.</returns>
    Public Shared Function Slot(ByVal center As Esprit.Point,
                                ByVal length As Double,
                                ByVal height As Double,
                                Optional ByVal angle As Double = 0.0R,
                                Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espCCW,
                                Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        height = Math.Abs(height)
        length = Math.Abs(length)
        ' Equal length and height pass: l becomes 0 and the slot is a circle of two half arcs
        ' joined by zero-length segments.
        If height = 0 Then Throw New ArgumentOutOfRangeException("Height", "Height cannot be zero.")
        If length = 0 Then Throw New ArgumentOutOfRangeException("Length", "Length cannot be zero.")

        Dim theta As Double
        Dim r, l As Double
        ' The smaller size sets the end radius. When height is not less than length the slot
        ' axis turns by Pi/2, so the longer size always runs along theta. For length 50 and
        ' height 20, r is 10 and the arc centers sit 15 either side of the origin.
        If height < length Then
            theta = angle
            r = height / 2
            l = length / 2 - r
        Else
            theta = angle + 0.5 * Math.PI
            r = length / 2
            l = height / 2 - r
        End If

        ' (xr, yr) is arc 0's center; arc 1 sits at the mirror point (-xr, -yr).
        Dim xr As Double = l * Math.Cos(theta)
        Dim yr As Double = l * Math.Sin(theta)
        Dim arcs(1) As Esprit.Arc
        Dim segments(2) As Esprit.Segment
        Dim pts(4) As Esprit.Point

        Dim doc As Esprit.Document = center.Document
        If plane Is Nothing Then plane = doc.ActivePlane

        ' Arc 0 is the half circle facing along +theta. Arc 1 starts at the angle where arc 0
        ' ended and turns another Pi around the opposite center, so pts(2) to pts(3) forms one
        ' straight side.
        arcs(0) = doc.GetArc(doc.GetPoint(xr, yr, 0), r, theta - 0.5 * Math.PI, theta + 0.5 * Math.PI)
        arcs(1) = doc.GetArc(doc.GetPoint(-xr, -yr, 0), r, arcs(0).EndAngle, theta + 1.5 * Math.PI)
        For i As Integer = 0 To 1
            With arcs(i)
                pts(2 * i + 1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
                pts(2 * i + 2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            End With
        Next i

        ' pts(0) is the middle of the side at theta - Pi/2, at distance r from the origin;
        ' that side is split into segments 0 and 2.
        pts(0) = GetMidPoint(pts(4), pts(1))

        segments(0) = doc.GetSegment(pts(0), pts(1))
        segments(1) = doc.GetSegment(pts(2), pts(3))
        segments(2) = doc.GetSegment(pts(4), pts(0))

        'Create the feature chain.
        Dim dblSlot As Esprit.FeatureChain = CheckAttributes(doc.FeatureChains.Add(pts(0)))
        doc = Nothing
        'Organize it into primitives.
        With dblSlot
            .Add(segments(0))
            .Add(arcs(0))
            .Add(segments(1))
            .Add(arcs(1))
            .Add(segments(2))
        End With

        'Position and rotate the feature in the plane.
        If direction = EspritConstants.espClockDirection.espCW Then
            dblSlot.Reverse()
        End If
        ' Rotation is 0 because angle is already included in theta.
        MoveFeatureToPointInPlane(dblSlot, center, plane, 0)
        dblSlot.Name = GetFeatureNameNumbered(SlotFeatureBaseName, False)
        dblSlot.Plane = plane

        'Add custom properties.
        Dim customProps As EspritProperties.CustomProperties = AddCustomProperties(dblSlot.CustomProperties, SlotFeatureBaseName, False, True, Nothing, Nothing)
        With center
            AddCustomDouble(customProps, "Center X", .X, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Y", .Y, True, True, Nothing, Nothing)
            AddCustomDouble(customProps, "Center Z", .Z, True, True, Nothing, Nothing)
        End With
        AddCustomDouble(customProps, "Length", length, True, True, Nothing, Nothing)
        AddCustomDouble(customProps, "Height", height, True, True, Nothing, Nothing)
        ' The input angle is stored, not theta, so the Pi/2 turn for a slot whose height is
        ' not less than its length is not recorded; it follows from Length and Height.
        AddCustomDouble(customProps, "Angle", TrigonometryUtilities.R2D(angle), True, True, Nothing, Nothing)
        AddCustomLong(customProps, "Direction", direction, True, True, Nothing, Nothing)

        Return dblSlot

    End Function

#End Region

End Class
