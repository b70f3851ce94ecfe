' Wraps the IManipulation transforms of graphic objects (matrix, mirror, rotate, scale, symmetry
' by line or point, translate) as generic methods that return the object typed as passed. It also
' adds an arc re-framing helper and a W-projection helper. Each transform comes as a pair. The
' short form casts the object to IManipulation, changes it in place and returns the same
' reference. The createCopy form either clones through GraphicObjectUtilities.Clone and transforms
' only the clone, or defers to the in-place form. ResetArc rewrites an arc's angles and U/V axes
' so they are expressed in a given plane's frame, and TryProjectW turns a ProjectW call into a
' True/False result with an output element.
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase


Public Class GeometryManipulation

    ' ==================================================================
    '  Public Shared Function ManipulateByMatrix
    ' ------------------------------------------------------------------
    Public Shared Function ManipulateByMatrix(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal matrix As IComMatrix
    ) As T

        ' DirectCast throws InvalidCastException when the object does not implement IManipulation;
        ' the caller's object itself is changed, and that same reference is returned.
        DirectCast(graphicObject, IManipulation).ManipulateByMatrix(matrix, False)

        Return graphicObject

    End Function

    ' ==================================================================
    '  Public Shared Function ManipulateByMatrix
    '  Clone parameterized version
    ' ------------------------------------------------------------------
    Public Shared Function ManipulateByMatrix(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal matrix As IComMatrix,
        ByVal createCopy As Boolean
    ) As T

        ' With createCopy True the caller's object is left untouched and the returned value is a
        ' new clone; with False the result is the caller's own object. The other clone overloads
        ' follow this same rule.
        Return If(createCopy,
            ManipulateByMatrix(GraphicObjectUtilities.Clone(graphicObject), matrix),
            ManipulateByMatrix(graphicObject, matrix))

    End Function


    ' ==================================================================
    '  Public Shared Function Mirror
    ' ------------------------------------------------------------------
    Public Shared Function Mirror(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal matrix As IComMatrix
    ) As T

        ' Same in-place pattern as ManipulateByMatrix, with the matrix passed to
        ' IManipulation.Mirror instead.
        DirectCast(graphicObject, IManipulation).Mirror(matrix, False)

        Return graphicObject

    End Function

    ' ==================================================================
    '  Public Shared Function Mirror
    '  Clone overload
    ' ------------------------------------------------------------------
    Public Shared Function Mirror(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal matrix As IComMatrix,
        ByVal createCopy As Boolean
    ) As T

        Return If(createCopy,
            Mirror(GraphicObjectUtilities.Clone(graphicObject), matrix),
            Mirror(graphicObject, matrix))

    End Function

    ' *********************************************************************
    '  Public Shared Function ResetArc
    ' ---------------------------------------------------------------------
    Public Shared Function ResetArc(
        ByVal arc As Esprit.Arc,
        ByVal resetToPlane As ESPRIT.Plane
    ) As Boolean

        ' Returns False without touching the arc when its normal is not parallel to the plane's W
        ' axis or when the arc is elliptical; otherwise it rewrites the start/end angles and the
        ' U/V axes and returns True.
        Dim arcPerpendicular As ComVector = ComGeometryUtilities.GetNormal(arc)
        Dim planeMatrix As ComMatrix = PlaneUtilities.GetPlaneMatrix(resetToPlane)
        Dim planeNormalDotProduct As Double

        ' AreParallel also reports the dot product of the two normals; its sign, used below, tells
        ' whether the arc faces the same way as W or the opposite way.
        If Not ComGeometryUtilities.AreParallel(arcPerpendicular, planeMatrix.W, planeNormalDotProduct) Then
            Return False

        ElseIf GeometryUtilities.IsElliptical(arc) Then
            Return False

        Else

            With arc

                ' The center, start and end points are expressed in the plane's local XY, so the
                ' angles computed below are measured in plane coordinates.
                Dim pts() As ComPoint =
                {
                    ComGeometryUtilities.LocalPointXY(.CenterPoint, planeMatrix),
                    ComGeometryUtilities.LocalPointXY(.Extremity(espExtremityType.espExtremStart), planeMatrix),
                    ComGeometryUtilities.LocalPointXY(.Extremity(espExtremityType.espExtremEnd), planeMatrix)
                }

                ' Index 0 holds the center-to-start offset and index 1 the center-to-end offset,
                ' in x here and in y below.
                Dim x() As Double =
                {
                    pts(1).X - pts(0).X,
                    pts(2).X - pts(0).X
                }

                Dim y() As Double =
                {
                    pts(1).Y - pts(0).Y,
                    pts(2).Y - pts(0).Y
                }

                Dim angles() As Double =
                {
                    .StartAngle,
                    .EndAngle
                }

                Dim newStartAngle As Double
                Dim newEndAngle As Double

                ' Atan2 gives angles between -π and π. When the arc normal opposes W, the sweep
                ' seen from the plane is reversed, so start and end swap. Example: a same-facing
                ' arc with start offset (1,0) and end offset (0,1) gives start 0 and end π/2.
                If planeNormalDotProduct > 0 Then
                    newStartAngle = Math.Atan2(y(0), x(0))
                    newEndAngle = Math.Atan2(y(1), x(1))
                Else
                    newStartAngle = Math.Atan2(y(1), x(1))
                    newEndAngle = Math.Atan2(y(0), x(0))
                End If

                ' The new start is shifted by whole turns relative to the arc's old EndAngle:
                ' below it for counterclockwise arcs, above it for clockwise ones.
                If .Direction = espClockDirection.espCounterClockwise Then

                    Do Until newStartAngle < .EndAngle
                        newStartAngle -= 2 * Math.PI
                    Loop
                Else

                    Do Until newStartAngle > .EndAngle
                        newStartAngle += 2 * Math.PI
                    Loop
                End If

                .StartAngle = newStartAngle

                ' The end is then shifted by whole turns until it lies past the new StartAngle in
                ' the sweep direction, giving a positive span for counterclockwise arcs and a
                ' negative span for clockwise ones.
                If .Direction = espClockDirection.espCounterClockwise Then

                    Do Until newEndAngle > .StartAngle
                        newEndAngle += 2 * Math.PI
                    Loop
                Else

                    Do Until newEndAngle < .StartAngle
                        newEndAngle -= 2 * Math.PI
                    Loop
                End If

                ' Each step is 2π times the numeric Direction value, repeated until the span is at
                ' most one full turn.
                Do Until Math.Abs(newEndAngle - .StartAngle) <= 2 * Math.PI
                    newEndAngle -= 2 * Math.PI * .Direction
                Loop

                .EndAngle = newEndAngle

                ' When both angles are negative they are raised together by one full turn, which
                ' keeps the span. Example: counterclockwise start -π/2 and end -π/4 (with an old
                ' EndAngle above -π/2) become 3π/2 and 7π/4.
                If .StartAngle < 0 AndAlso .EndAngle < 0 Then

                    If .Direction = espClockDirection.espCounterClockwise Then
                        .EndAngle += 2 * Math.PI
                        .StartAngle += 2 * Math.PI
                    Else
                        .StartAngle += 2 * Math.PI
                        .EndAngle += 2 * Math.PI
                    End If
                End If

                ' U and V are taken from the plane so that the arc's axes match the plane frame in
                ' which the new angles were measured.
                .Ux = resetToPlane.Ux
                .Uy = resetToPlane.Uy
                .Uz = resetToPlane.Uz

                .Vx = resetToPlane.Vx
                .Vy = resetToPlane.Vy
                .Vz = resetToPlane.Vz

            End With

            Return True
        End If

    End Function

    ' ==================================================================
    '  Public Shared Function Rotate
    ' ------------------------------------------------------------------
    Public Shared Function Rotate(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal rotationAxis As IComLine,
        ByVal angle As Double
    ) As T

        ' The angle is passed unchanged to IManipulation.Rotate, so its units follow that
        ' interface.
        DirectCast(graphicObject, IManipulation).Rotate(rotationAxis, angle, False)

        Return graphicObject

    End Function

    ' ==================================================================
    '  Public Shared Function Rotate
    '  Clone overload
    ' ------------------------------------------------------------------
    Public Shared Function Rotate(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal rotationAxis As IComLine,
        ByVal angle As Double,
        ByVal createCopy As Boolean
    ) As T

        Return If(createCopy,
            Rotate(GraphicObjectUtilities.Clone(graphicObject), rotationAxis, angle),
            Rotate(graphicObject, rotationAxis, angle))

    End Function

    ' ==================================================================
    '  Public Shared Function Scale
    ' ------------------------------------------------------------------
    Public Shared Function Scale(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal scaleCenter As IComPoint,
        ByVal factor As Double
    ) As T

        ' The center and factor go straight to IManipulation.Scale, and the object is scaled in
        ' place.
        DirectCast(graphicObject, IManipulation).Scale(scaleCenter, factor, False)

        Return graphicObject

    End Function

    ' ==================================================================
    '  Public Shared Function Scale
    '  Clone overload
    ' ------------------------------------------------------------------
    Public Shared Function Scale(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal scaleCenter As IComPoint,
        ByVal factor As Double,
        ByVal createCopy As Boolean
    ) As T

        Return If(createCopy,
            Scale(GraphicObjectUtilities.Clone(graphicObject), scaleCenter, factor),
            Scale(graphicObject, scaleCenter, factor))

    End Function

    ' ==================================================================
    '  Public Shared Function Symmetry (by line)
    ' ------------------------------------------------------------------
    Public Shared Function Symmetry(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal symmetryLine As IComLine
    ) As T

        ' Reflects the object in place across symmetryLine and returns the same reference.
        DirectCast(graphicObject, IManipulation).SymmetryByLine(symmetryLine, False)

        Return graphicObject

    End Function

    ' ==================================================================
    '  Public Shared Function Symmetry (by line)
    '  Clone overload
    ' ------------------------------------------------------------------
    Public Shared Function Symmetry(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal symmetryLine As IComLine,
        ByVal createCopy As Boolean
    ) As T

        Return If(createCopy,
            Symmetry(GraphicObjectUtilities.Clone(graphicObject), symmetryLine),
            Symmetry(graphicObject, symmetryLine))

    End Function

    ' ==================================================================
    '  Public Shared Function Symmetry (by point)
    ' ------------------------------------------------------------------
    Public Shared Function Symmetry(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal symmetryPoint As IComPoint
    ) As T

        ' Point-symmetry counterpart of the line version, changing the object in place.
        DirectCast(graphicObject, IManipulation).SymmetryByPoint(symmetryPoint, False)

        Return graphicObject

    End Function

    ' ==================================================================
    '  Public Shared Function Symmetry (by point)
    '  Clone overload
    ' ------------------------------------------------------------------
    Public Shared Function Symmetry(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal symmetryPoint As IComPoint,
        ByVal createCopy As Boolean
    ) As T

        Return If(createCopy,
            Symmetry(GraphicObjectUtilities.Clone(graphicObject), symmetryPoint),
            Symmetry(graphicObject, symmetryPoint))

    End Function

    ' ==================================================================
    '  Public Shared Function Translate
    ' ------------------------------------------------------------------
    Public Shared Function Translate(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal translationVector As IComVector
    ) As T

        ' Moves the object in place by translationVector and returns the same reference.
        DirectCast(graphicObject, IManipulation).Translate(translationVector, False)

        Return graphicObject

    End Function

    ' ==================================================================
    '  Public Shared Function Translate
    '  Clone overload
    ' ------------------------------------------------------------------
    Public Shared Function Translate(Of T As ESPRIT.IGraphicObject)(
        ByVal graphicObject As T,
        ByVal translationVector As IComVector,
        ByVal createCopy As Boolean
    ) As T

        Return If(createCopy,
            Translate(GraphicObjectUtilities.Clone(graphicObject), translationVector),
            Translate(graphicObject, translationVector))

    End Function

    ' ==================================================================
    '  Public Shared Function TryProjectW
    ' ------------------------------------------------------------------
    Public Shared Function TryProjectW(
        ByVal geometry As Object,
        ByVal projectionMatrix As EspritGeometry.ComMatrix,
        ByRef returnProjectedElement As EspritGeometryBase.ComGeoBounded
    ) As Boolean

        ' Cleared first so it is Nothing on every False return, including the cast, result-type
        ' and exception paths.
        returnProjectedElement = Nothing

        ' Objects without IManipulation are rejected before ProjectW is called.
        Dim manipulation As EspritGeometryBase.IManipulation = TryCast(geometry, EspritGeometryBase.IManipulation)

        If manipulation Is Nothing Then
            Return False
        End If

        Try
            ' ProjectW can throw an exception (e.g. if projectionMatrix has no W value defined
            ' or projectionMatrix has a W axis perpendicular to the geometry)
            ' Therefore wrap this in a Try block and report failure if it throws an exception
            Dim projectedElement As Object = manipulation.ProjectW(projectionMatrix)

            ' A projection result that is not a ComGeoBounded counts as a failure, even when
            ' ProjectW itself succeeded.
            returnProjectedElement = TryCast(projectedElement, EspritGeometryBase.ComGeoBounded)
            Return (returnProjectedElement IsNot Nothing)

        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
