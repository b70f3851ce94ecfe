' Recognizes planar and revolved faces of an Esprit solid from their surface type and measures
' them by sampling each face's surface on a 3x3 grid of UV parameters. ParametricLimits turns a
' face's U and V limits into sample coordinates, and FaceDataBase lazily evaluates grid points and
' orientation-corrected normals from them. FaceDataBase.GetFaceData tries the revolved path first,
' then planar, then falls back to plain base data. The revolved path fits arcs through grid rows
' and, when one row family shares an axis, builds FaceRevolvedData, which the cylinder, cone,
' sphere and torus classes copy and extend. Each typed constructor writes its maximum and minimum
' diameters back into the revolved object it was built from.
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids
Imports EspritSolids.SolidSurfaceType
Imports CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider
Imports System.ComponentModel

Partial Public Class SolidAnalysis

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Strips the geoSurface prefix from the surface-type enum name, so geoSurfaceCylinder yields
    ''' Cylinder; Replace with Nothing removes each occurrence.
    ''' </summary>
    Public Shared Function GetSurfaceTypeName(ByVal solidFace As SolidFace) As String
        Return solidFace.SolidSurface.SurfaceType.ToString.Replace("geoSurface", Nothing)
    End Function

#Region "Classes"

    ''' <summary>
    ''' Holds a face's U and V parameter ranges, read once at construction from SolidFace.FaceLimits
    ''' through four ByRef outputs; the two wrappers are not replaced afterwards.
    ''' </summary>
    Public Class FaceLimits

        Private _U As ParametricLimits
        Private _V As ParametricLimits

        Public Sub New(ByVal solidFace As SolidFace)
            Dim uMin As Double
            Dim uMax As Double
            Dim vMin As Double
            Dim vMax As Double

            solidFace.FaceLimits(uMin, uMax, vMin, vMax)

            _U = New SolidAnalysis.ParametricLimits(uMin, uMax)
            _V = New SolidAnalysis.ParametricLimits(vMin, vMax)
        End Sub

        ''' <summary>
        ''' Copy constructor for derived types: the new instance refers to the same two
        ''' ParametricLimits objects as the source instead of reading the face again.
        ''' </summary>
        Protected Sub New(ByVal faceLimits As FaceLimits)
            With faceLimits
                _U = .U
                _V = .V
            End With
        End Sub

        ''' <summary>
        ''' Browsable(False) keeps the property out of a PropertyGrid or similar designer; the same
        ''' attribute recurs on the public properties below.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property U() As ParametricLimits
            Get
                Return _U
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property V() As ParametricLimits
            Get
                Return _V
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Precomputes what the sampling code needs from one parameter interval: midpoint, both ends,
    ''' span and three interior sample coordinates, all fixed in the constructor.
    ''' </summary>
    Public Class ParametricLimits

        Private _Average As Double
        Private _Min As Double
        Private _Max As Double
        Private _Extremities() As Double
        Private _Range As Double
        Private _Tripod() As Double

        ''' <summary>
        ''' Example: min 0 and max 6 give Average 3, Extremities {0, 6}, Range 6 and, with an
        ''' increment of 2, Tripod {2, 3, 4}. The tripod's middle entry is always the average, which
        ''' is why grid cell (1, 1) coincides with the UV center.
        ''' </summary>
        Sub New(ByVal min As Double, ByVal max As Double)
            _Min = min
            _Max = max
            _Average = (_Min + _Max) / 2.0#
            _Extremities = New Double() {_Min, _Max}
            _Range = _Max - _Min
            ' The tripod splits the range into thirds and keeps the two interior cut points plus
            ' the midpoint, so no sample lies on the parameter boundary.
            Dim increment As Double = _Range / 3.0#
            _Tripod = New Double() {_Min + increment, _Average, _Max - increment}
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property Average() As Double
            Get
                Return _Average
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Min() As Double
            Get
                Return _Min
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Max() As Double
            Get
                Return _Max
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Extremities() As Double()
            Get
                Return _Extremities
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Range() As Double
            Get
                Return _Range
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Tripod() As Double()
            Get
                Return _Tripod
            End Get
        End Property


        ''' <summary>
        ''' Maps a percentage of the range to a parameter value: with min 0 and max 6, 50 gives 3
        ''' and 25 gives 1.5. Values outside 0 to 100 extrapolate beyond the limits; they are not
        ''' clamped.
        ''' </summary>
        Public Function GetCoordinate(ByVal percent As Decimal) As Double
            Return _Min + _Range * Decimal.Divide(percent, 100D)
        End Function
    End Class

    ''' <summary>
    ''' Generic per-face data: captures the face, its surface, its UV limits and whether the face
    ''' runs in the surface's own sense, and builds the 3x3 sample grid only on first request. The
    ''' grid points and normals feed both the arc fitting in FaceRevolvedData.IsRevolved and the
    ''' normal-direction test.
    ''' </summary>
    Public Class FaceDataBase

        Private _FaceLimits As FaceLimits
        Private _SameSenseAsSurface As Boolean
        Private _SolidFace As SolidFace
        Private _SolidSurface As SolidSurface
        ''' <summary>
        ''' Flags recording which lazy caches have been filled; the copy constructor reads them on
        ''' its source to decide what to take over.
        ''' </summary>
        Private _TriPointsCreated As Boolean
        Private _TriPostsCreated As Boolean
        Private _UVCenterCreated As Boolean

        ''' <summary>
        ''' Row index is the U sample and column index the V sample, each 0 to 2 over
        ''' ParametricLimits.Tripod. ReadOnly fixes the array reference but not its elements, which
        ''' the getters fill.
        ''' </summary>
        Private ReadOnly _TriPoint(2, 2) As IComPoint
        Private ReadOnly _TriPost(2, 2) As IComVector

        Private _UVCenter As IComPoint

        Protected Sub New(ByVal solidFace As SolidFace)
            _FaceLimits = New FaceLimits(solidFace)
            _SameSenseAsSurface = solidFace.SameSenseAsSurface
            _SolidFace = solidFace
            _SolidSurface = _SolidFace.SolidSurface
        End Sub

        ''' <summary>
        ''' Used by subclasses to promote an existing instance: limits and face are shared, and the
        ''' cached grids and center are taken from the source only when the source had built them.
        ''' The surface is re-read from the face rather than from the source's field.
        ''' </summary>
        Protected Sub New(ByVal faceDataBase As FaceDataBase)
            With faceDataBase
                _FaceLimits = .FaceLimits
                _SameSenseAsSurface = .SameSenseAsSurface
                _SolidFace = .SolidFace
                _SolidSurface = _SolidFace.SolidSurface

                If .TriPointsCreated Then _TriPoint = .TriPoint
                If .TriPostsCreated Then _TriPost = .TriPost
                If .UVCenterCreated Then _UVCenter = .UVCenter
            End With
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property FaceLimits() As FaceLimits
            Get
                Return _FaceLimits
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property SameSenseAsSurface() As Boolean
            Get
                Return _SameSenseAsSurface
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property SolidFace() As SolidFace
            Get
                Return _SolidFace
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property SolidSurface() As SolidSurface
            Get
                Return _SolidSurface
            End Get
        End Property
        Protected ReadOnly Property TriPointsCreated() As Boolean
            Get
                Return _TriPointsCreated
            End Get
        End Property
        Protected ReadOnly Property TriPostsCreated() As Boolean
            Get
                Return _TriPostsCreated
            End Get
        End Property
        Protected ReadOnly Property UVCenterCreated() As Boolean
            Get
                Return _UVCenterCreated
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property TriPoint() As IComPoint(,)
            Get
                ' First access evaluates the surface at each pair of tripod coordinates, nine
                ' PointAlong calls in all; later calls return the cached array.
                If Not TriPointsCreated Then
                    With FaceLimits
                        For u As Integer = 0 To 2
                            For v As Integer = 0 To 2
                                _TriPoint(u, v) = SolidSurface.PointAlong(.U.Tripod(u), .V.Tripod(v))
                            Next
                        Next
                    End With
                    _TriPointsCreated = True
                    ' Cell (1, 1) sits at both averages, so it also serves as the UV center
                    ' without another evaluation.
                    _UVCenter = _TriPoint(1, 1)
                End If

                Return _TriPoint
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property TriPost() As IComVector(,)
            Get
                If Not TriPostsCreated Then
                    With FaceLimits
                        ' Normals come from the underlying surface; when the face runs opposite to
                        ' it, each one is flipped so the cached normals follow the face's own
                        ' orientation, which GetIsNormalOut relies on.
                        Dim reverse As Boolean = Not _SameSenseAsSurface
                        For u As Integer = 0 To 2
                            For v As Integer = 0 To 2
                                _TriPost(u, v) = SolidSurface.NormalAlong(.U.Tripod(u), .V.Tripod(v))
                                If reverse Then _TriPost(u, v).Reverse()
                            Next
                        Next
                    End With
                    _TriPostsCreated = True
                End If

                Return _TriPost
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property UVCenter() As IComPoint
            Get
                ' Without a grid, a single PointAlong at the averages lands on the same point as
                ' TriPoint(1, 1) without the cost of nine evaluations.
                If _UVCenter Is Nothing Then
                    If TriPointsCreated Then
                        _UVCenter = TriPoint(1, 1)
                    Else
                        With FaceLimits
                            _UVCenter = SolidSurface.PointAlong(.U.Average, .V.Average)
                        End With
                    End If
                    _UVCenterCreated = True
                End If
                Return _UVCenter
            End Get
        End Property
        ''' <summary>
        ''' Revolved is tried first; IsRevolved rejects planes at once, so a plane then reaches the
        ''' planar test. Only the ByRef output matching the returned value is filled:
        ''' returnFaceDataBase is set only for Other, returnFacePlanarData for Planar and
        ''' returnFaceRevolvedData for Revolved, so callers must read the output the result names.
        ''' </summary>
        Public Shared Function GetFaceData(ByVal solidFace As SolidFace, ByRef returnFaceDataBase As FaceDataBase, Optional ByRef returnFacePlanarData As FacePlanarData = Nothing, Optional ByRef returnFaceRevolvedData As FaceRevolvedData = Nothing) As FaceDataBaseType
            If IsRevolved(solidFace, returnFaceRevolvedData) Then
                Return FaceDataBaseType.Revolved
            ElseIf IsPlanar(solidFace, returnFacePlanarData) Then
                Return FaceDataBaseType.Planar
            Else
                returnFaceDataBase = New FaceDataBase(solidFace)
                Return FaceDataBaseType.Other
            End If
        End Function

        ''' <summary>
        ''' Evaluates a normal at any percentage position rather than at the grid; the defaults of
        ''' 50 put it at the UV center. Example: U 0 to 6 and V 10 to 20 with percentU 25 and
        ''' percentV 50 evaluate at (1.5, 15). It is not cached, and the face's sense is read from
        ''' SolidFace on each call.
        ''' </summary>
        Public Function GetNormal(Optional ByVal percentU As Decimal = 50D, Optional ByVal percentV As Decimal = 50D) As IComVector
            With FaceLimits
                Dim normal As IComVector = SolidSurface.NormalAlong(.U.GetCoordinate(percentU), .V.GetCoordinate(percentV))
                If Not SolidFace.SameSenseAsSurface Then normal.Reverse()
                Return normal
            End With
        End Function

        ''' <summary>
        ''' The test itself lives in FacePlanarData; this keeps it reachable from GetFaceData
        ''' alongside IsRevolved.
        ''' </summary>
        Public Shared Function IsPlanar(ByVal solidFace As SolidFace, ByRef returnFacePlanarData As FacePlanarData) As Boolean
            Return FacePlanarData.IsPlanar(solidFace, returnFacePlanarData)
        End Function

        Public Shared Function IsRevolved(ByVal solidFace As SolidFace, ByRef returnFaceRevolvedData As FaceRevolvedData) As Boolean
            ' Cleared first so an object passed in by the caller is not mistaken for a result,
            ' since each TryGetFaceData below treats a non-Nothing value as revolved data already
            ' computed.
            returnFaceRevolvedData = Nothing

            ' Each case runs the revolved test with the flags suited to that surface type. The
            ' typed object each TryGetFaceData produces is local and dropped here; the caller
            ' receives the plain FaceRevolvedData, whose diameters the typed constructor has
            ' already written back through SetMaxMinDiameter.
            Select Case solidFace.SolidSurface.SurfaceType
                Case geoSurfacePlane
                    Return False

                ' TryGetFaceData is handed Nothing here, so it runs the full revolved test for
                ' this type.
                Case geoSurfaceCylinder
                    Dim returnFaceCylinder As FaceCylinderData = Nothing
                    If FaceCylinderData.TryGetFaceData(solidFace, returnFaceCylinder, returnFaceRevolvedData) Then Return True

                Case geoSurfaceCone
                    Dim returnFaceCone As FaceConeData = Nothing
                    If FaceConeData.TryGetFaceData(solidFace, returnFaceCone, returnFaceRevolvedData) Then Return True

                Case geoSurfaceTorus
                    Dim returnFaceTorus As FaceTorusData = Nothing
                    If FaceTorusData.TryGetFaceData(solidFace, returnFaceTorus, returnFaceRevolvedData) Then Return True

                Case geoSurfaceSphere
                    Dim returnFaceSphere As FaceSphereData = Nothing
                    If FaceSphereData.TryGetFaceData(solidFace, returnFaceSphere, returnFaceRevolvedData) Then Return True
            End Select

            ' Reached when no case returned True. Revolved data left behind is offered to each
            ' typed wrapper in turn, each matching on the recorded SurfaceType, and a match
            ' replaces the output with the typed subclass. Otherwise the function ends with the
            ' default False; for surface types outside the cases the output stays Nothing.
            If Not returnFaceRevolvedData Is Nothing Then
                Dim returnFaceCylinderData As FaceCylinderData = Nothing
                If FaceCylinderData.IsCylinder(returnFaceRevolvedData, returnFaceCylinderData) Then
                    returnFaceRevolvedData = returnFaceCylinderData
                    Return True
                Else
                    Dim returnFaceConeData As FaceConeData = Nothing
                    If FaceConeData.IsCone(returnFaceRevolvedData, returnFaceConeData) Then
                        returnFaceRevolvedData = returnFaceConeData
                        Return True
                    Else
                        Dim returnFaceTorusData As FaceTorusData = Nothing
                        If FaceTorusData.IsTorus(returnFaceRevolvedData, returnFaceTorusData) Then
                            returnFaceRevolvedData = returnFaceTorusData
                            Return True
                        Else
                            Dim returnFaceSphereData As FaceSphereData = Nothing
                            If FaceSphereData.IsSphere(returnFaceRevolvedData, returnFaceSphereData) Then
                                returnFaceRevolvedData = returnFaceSphereData
                                Return True
                            End If
                        End If
                    End If
                End If
            End If

        End Function

        ''' <summary>
        ''' Tells GetFaceData's caller which ByRef output holds the result.
        ''' </summary>
        Public Enum FaceDataBaseType
            Other
            Planar
            Revolved
        End Enum


    End Class
    ''' <summary>
    ''' Planar specialization that adds a cached face normal; instances come only from IsPlanar
    ''' because the constructor is private.
    ''' </summary>
    Public Class FacePlanarData
        Inherits FaceDataBase

        Private _Normal As IComVector

        Private Sub New(ByVal face As SolidFace)
            MyBase.New(face)
        End Sub

        ''' <summary>
        ''' Expresses the cached normal in the frame of the given matrix through
        ''' ComGeometryUtilities.LocalVector, evaluating the normal first if needed.
        ''' </summary>
        Public Overloads Function GetLocalNormal(ByVal matrix As IComMatrix) As ComVector
            Return ComGeometryUtilities.LocalVector(Normal, matrix)
        End Function

        ''' <summary>
        ''' Accepts a face by its surface type alone, with no geometric flatness check. Once the
        ''' type check passes the result is True, because a new instance is never Nothing.
        ''' </summary>
        Public Overloads Shared Function IsPlanar(ByVal solidFace As SolidFace, ByRef returnFacePlanarData As FacePlanarData) As Boolean
            If solidFace.SolidSurface.SurfaceType <> geoSurfacePlane Then Return False
            returnFacePlanarData = New FacePlanarData(solidFace)
            Return Not returnFacePlanarData Is Nothing
        End Function

        <Browsable(False)> _
        Public ReadOnly Property Normal() As IComVector
            Get
                ' Computed once: reuses the grid's center normal when it exists, which is already
                ' flipped to the face's sense, else evaluates at the UV averages and flips it here
                ' by the same rule, so both paths agree.
                If _Normal Is Nothing Then
                    If TriPostsCreated Then
                        _Normal = TriPost(1, 1)
                    Else
                        With FaceLimits
                            _Normal = SolidSurface.NormalAlong(.U.Average, .V.Average)
                            If Not SameSenseAsSurface Then _Normal.Reverse()
                        End With
                    End If
                End If
                Return _Normal
            End Get
        End Property

    End Class
    Partial Public Class FaceRevolvedData
        Inherits FaceDataBase

        ''' <summary>
        ''' Three arcs around the axis, one per sample row along the axis direction; index 1 is the
        ''' middle row and anchors the axis frame and the latitude normal test.
        ''' </summary>
        Private _LatitudeArcs() As ComArc
        ''' <summary>
        ''' Arcs across the other parameter direction, filled only when the revolved test was asked
        ''' for both directions; otherwise Nothing.
        ''' </summary>
        Private _LongitudeArcs() As ComArc
        ''' <summary>
        ''' A three-slot array in which only slots 0 and 2 are ever built, and only when longitude
        ''' extremes were requested; slot 1 stays Nothing.
        ''' </summary>
        Private _LongitudeArcsAtExtremities() As ComArc
        ''' <summary>
        ''' True when the latitude arcs are the grid rows of constant U, TriPoint(i, 0..2); False
        ''' when they are the rows of constant V.
        ''' </summary>
        Private _AxisAlongFaceU As Boolean
        Private _CenterAxisVector As IComVector
        Private _SurfaceType As SolidSurfaceType

        Private _BoundingBoxDiameter As Nullable(Of Double)
        Private _BoundingBoxLocal() As IComPoint

        Private _CenterAxisGlobal As ComSegment
        Private _CenterAxisMatrix As ComMatrix

        ''' <summary>
        ''' Protected so subclass constructors set them directly; SetMaxMinDiameter writes the same
        ''' pair from outside the instance.
        ''' </summary>
        Protected _MinimumDiameter As Nullable(Of Double)
        Protected _MaximumDiameter As Nullable(Of Double)

        Private _GotCenterAxis As Boolean

        ''' <summary>
        ''' Chooses which arc family IsNormalOut uses; True by default and set only through the
        ''' protected copy constructor.
        ''' </summary>
        Private ReadOnly determineIsNormalOutByLatitude As Boolean = True
        Protected _IsNormalOut As Nullable(Of Boolean)

        ''' <summary>
        ''' Built only by IsRevolved. The surface type is captured here so the typed wrappers can
        ''' later match on it without going back to the face.
        ''' </summary>
        Private Sub New(ByVal baseData As FaceDataBase, ByVal axisAlongUDirection As Boolean, ByVal axisVector As IComVector, ByVal latitudes() As ComArc, Optional ByVal longitudes() As ComArc = Nothing, Optional ByVal longitudesAtExtremities() As ComArc = Nothing)
            MyBase.New(baseData)
            _AxisAlongFaceU = axisAlongUDirection
            _CenterAxisVector = axisVector
            _LatitudeArcs = latitudes
            _LongitudeArcs = longitudes
            _LongitudeArcsAtExtremities = longitudesAtExtremities
            _SurfaceType = SolidFace.SolidSurface.SurfaceType
        End Sub

        ''' <summary>
        ''' Subclass constructors promote a generic instance through this. The axis frame is taken
        ''' only if the source had already built it; otherwise it is built lazily on this object
        ''' when first read.
        ''' </summary>
        Protected Sub New(ByVal revolvedFaceData As FaceRevolvedData, Optional ByVal determineIsNormalOutByLatitude As Boolean = True)
            MyBase.New(revolvedFaceData)
            Me.determineIsNormalOutByLatitude = determineIsNormalOutByLatitude
            With revolvedFaceData
                _AxisAlongFaceU = .AxisAlongFaceU
                If .GotCenterAxis Then
                    _CenterAxisGlobal = .CenterAxisGlobal
                    _CenterAxisMatrix = .CenterAxisMatrix
                End If
                _CenterAxisVector = .CenterAxisVector
                _LatitudeArcs = .LatitudeArcs
                _LongitudeArcs = .LongitudeArcs
                _LongitudeArcsAtExtremities = .LongitudeArcsAtExtremities
                _SurfaceType = .SurfaceType
                ' With the latitude test, reading .IsNormalOut evaluates and caches it on the
                ' source, and this copy starts with that value. Otherwise this copy's getter
                ' computes it with its own setting.
                If determineIsNormalOutByLatitude Then _IsNormalOut = .IsNormalOut
            End With
        End Sub

        Protected ReadOnly Property LatitudeArcs() As ComArc()
            Get
                Return _LatitudeArcs
            End Get
        End Property
        Protected ReadOnly Property LongitudeArcs() As ComArc()
            Get
                Return _LongitudeArcs
            End Get
        End Property
        Protected ReadOnly Property LongitudeArcsAtExtremities() As ComArc()
            Get
                Return _LongitudeArcsAtExtremities
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property AxisAlongFaceU() As Boolean
            Get
                Return _AxisAlongFaceU
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property CenterAxisVector() As IComVector
            Get
                Return _CenterAxisVector
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property SurfaceType() As SolidSurfaceType
            Get
                Return _SurfaceType
            End Get
        End Property

        ''' <summary>
        ''' Treats the local X of the two BoundingBoxLocal corners as distances from the axis. When
        ''' both agree within tolerance their sum is the diameter; otherwise twice the larger is
        ''' used so the result covers the farther side. Example: X of -5 and 5 gives 10; X of -3 and
        ''' 5 gives radii 3 and 5 and a diameter of 10. Cached after the first read.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property BoundingBoxDiameter() As Double
            Get
                If _BoundingBoxDiameter Is Nothing Then
                    Dim radii(1) As Double
                    radii(0) = Math.Abs(BoundingBoxLocal(0).X)
                    radii(1) = Math.Abs(BoundingBoxLocal(1).X)
                    If EqualWithinTolerance(radii(0), radii(1)) Then
                        _BoundingBoxDiameter = radii(0) + radii(1)
                    Else
                        _BoundingBoxDiameter = radii.Max * 2.0#
                    End If
                End If
                Return _BoundingBoxDiameter.Value
            End Get
        End Property
        ''' <summary>
        ''' Both axis properties build the frame together on first use, so reading either fills the
        ''' other.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property CenterAxisGlobal() As ComSegment
            Get
                If _CenterAxisGlobal Is Nothing Then GetCenterAxis()
                Return _CenterAxisGlobal
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property CenterAxisMatrix() As ComMatrix
            Get
                If _CenterAxisMatrix Is Nothing Then GetCenterAxis()
                Return _CenterAxisMatrix
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property MinimumDiameter() As Nullable(Of Double)
            Get
                Return _MinimumDiameter
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property MaximumDiameter() As Nullable(Of Double)
            Get
                Return _MaximumDiameter
            End Get
        End Property
        Protected ReadOnly Property GotCenterAxis() As Boolean
            Get
                Return _GotCenterAxis
            End Get
        End Property

        ''' <summary>
        ''' Builds the local frame at the center of the middle latitude arc, oriented by the axis
        ''' vector and that arc's bisector. The matrix must be assigned before GetCenterAxisGlobal
        ''' runs, because GetAxisSegment reads the _CenterAxisMatrix field directly instead of the
        ''' lazy property.
        ''' </summary>
        Private Sub GetCenterAxis()
            With LatitudeArcs(1)
                Dim bisector As ComVector = GetBisector(LatitudeArcs(1))
                _CenterAxisMatrix = GetComMatrix(.CenterPoint, CenterAxisVector, bisector)
            End With

            _CenterAxisGlobal = GetCenterAxisGlobal()
            _GotCenterAxis = True
        End Sub


        ''' <summary>
        ''' Computed once. The middle latitude arc is used when the latitude test was chosen or no
        ''' middle longitude arc exists; otherwise the middle longitude arc is used, with the grid
        ''' direction swapped so the offset points come from the same row that arc was fitted
        ''' through.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property IsNormalOut() As Boolean
            Get
                If _IsNormalOut Is Nothing Then
                    If determineIsNormalOutByLatitude OrElse LongitudeArcs(1) Is Nothing Then
                        _IsNormalOut = GetIsNormalOut(LatitudeArcs(1), AxisAlongFaceU)
                    Else
                        _IsNormalOut = GetIsNormalOut(LongitudeArcs(1), Not AxisAlongFaceU)
                    End If
                End If
                Return _IsNormalOut.Value
            End Get
        End Property

        ''' <summary>
        ''' Moves three grid points of one row along their face-oriented normals by half the arc
        ''' radius and fits an arc through the moved points; normals pointing away from the arc's
        ''' center make it grow. Example: radius 10 gives an offset of 5, so outward normals yield
        ''' radius 15 (True) and inward ones radius 5 (False). Half a radius keeps an inward move
        ''' short of the center, where the three points would collapse.
        ''' </summary>
        Protected Function GetIsNormalOut(ByVal checkArc As ComArc, ByVal offsetPointsInV As Boolean) As Boolean
            With checkArc
                Dim halfRadius As Double = .Radius / 2.0#
                Dim points(2) As ComPoint

                ' True walks V along the middle U row, TriPoint(1, 0..2), the points the middle
                ' constant-U arc was fitted through; False walks the middle constant-V row
                ' instead.
                If offsetPointsInV Then
                    For i As Integer = 0 To 2
                        points(i) = ComGeometryUtilities.GetComPoint(TriPoint(1, i), TriPost(1, i), halfRadius)
                    Next
                Else
                    For i As Integer = 0 To 2
                        points(i) = GetComPoint(TriPoint(i, 1), TriPost(i, 1), halfRadius)
                    Next
                End If

                Dim offsetArc As ComArc = Arc3(points(0), points(1), points(2))

                Return offsetArc.Radius > .Radius

            End With
        End Function

        ''' <summary>
        ''' Spans the axis from the frame origin along W to the bounding box's local Z limits,
        ''' moving each end only when its limit lies on that side, so the origin is always included.
        ''' With Z limits -2 and 8 the ends lie 2 below and 8 above the origin; with 1 and 8 the
        ''' start stays at the origin. GetCenterAxisGlobal settles the final direction.
        ''' </summary>
        Private Function GetAxisSegment() As ComSegment
            With _CenterAxisMatrix
                Dim bounds() As IComPoint = BoundingBoxLocal
                Dim startPoint As IComPoint = If(bounds(0).Z < 0, GetComPoint(.P, .W, bounds(0).Z), .P)
                Dim endPoint As IComPoint = If(bounds(1).Z > 0, GetComPoint(.P, .W, bounds(1).Z), .P)
                Return GetComSegment(endPoint, startPoint)
            End With
        End Function

        ''' <summary>
        ''' Orders the segment so its start has the larger Z measured in ComXYZMatrix: start Z 0 and
        ''' end Z 10 are swapped so it runs from 10 down to 0, and equal values leave it as built.
        ''' The segment is then passed through ManipulationUtilities.ManipulateByMatrix with that
        ''' matrix's inverse.
        ''' </summary>
        Private Function GetCenterAxisGlobal() As ComSegment
            Dim axis As ComSegment = GetAxisSegment()
            Dim xyzMatrix As ComMatrix = ComGeometryUtilities.ComXYZMatrix
            Dim dotProduct() As Double = New Double() _
                        {LocalZ(axis.StartPoint, xyzMatrix), LocalZ(axis.EndPoint, xyzMatrix)}

            If dotProduct(0) < dotProduct(1) Then
                axis.Reverse()
            End If

            ManipulationUtilities.ManipulateByMatrix(axis, xyzMatrix.Inverse, False)

            Return axis
        End Function

        ''' <summary>
        ''' Nothing arcs are skipped and Nothing is returned when none remain, so an empty or
        ''' all-Nothing input gives Nothing rather than the exception Average throws on an empty
        ''' sequence. Example: radii 4, 5 and 6 average 5.
        ''' </summary>
        Protected Shared Function GetRadiusAverage(ByVal comArcs As IEnumerable(Of ComArc)) As Double?
            Dim getArcs As IEnumerable(Of ComArc) = comArcs.Where(Function(item) item IsNot Nothing)
            Dim getRadius As Double? = Nothing
            If getArcs.Any Then
                getRadius = getArcs.Select(Function(item) item.Radius).Average
            End If
            Return getRadius
        End Function

        ''' <summary>
        ''' Same filtering as GetRadiusAverage; gives the largest radius, or Nothing when no arc
        ''' remains.
        ''' </summary>
        Protected Shared Function GetRadiusMax(ByVal comArcs As IEnumerable(Of ComArc)) As Double?
            Dim getArcs As IEnumerable(Of ComArc) = comArcs.Where(Function(item) item IsNot Nothing)
            Dim getRadius As Double? = Nothing
            If getArcs.Any Then
                getRadius = getArcs.Select(Function(item) item.Radius).Max
            End If
            Return getRadius
        End Function

        ''' <summary>
        ''' Doubles the largest and smallest radius, so radii 4 and 6 give 12 and 8. When every arc
        ''' is Nothing the ByRef outputs are left as they were, not cleared.
        ''' </summary>
        Protected Shared Sub GetDiameterMaxMin(ByVal comArcs As IEnumerable(Of ComArc), ByRef returnDiameterMax As Nullable(Of Double), ByRef returnDiameterMin As Nullable(Of Double))
            Dim getArcs As IEnumerable(Of ComArc) = comArcs.Where(Function(item) item IsNot Nothing)
            If getArcs.Any Then
                Dim radii As IEnumerable(Of Double) = getArcs.Select(Function(item) item.Radius)
                returnDiameterMax = 2 * radii.Max
                returnDiameterMin = 2 * radii.Min
            End If
        End Sub

        ''' <summary>
        ''' Ascending radii of the non-Nothing arcs, or Nothing when none remain; the cone compares
        ''' its count with the arc count to see whether an arc was missing. The result is a deferred
        ''' LINQ query, evaluated again each time it is enumerated.
        ''' </summary>
        Protected Shared Function GetRadiiSorted(ByVal comArcs As IEnumerable(Of ComArc)) As IEnumerable(Of Double)
            Dim getArcs As IEnumerable(Of ComArc) = comArcs.Where(Function(item) item IsNot Nothing)
            Dim radiiSorted As IEnumerable(Of Double)
            If getArcs.Any Then
                radiiSorted = getArcs.Select(Function(item) item.Radius).OrderBy(Function(value) value)
            Else
                radiiSorted = Nothing
            End If
            Return radiiSorted
        End Function


        ''' <summary>
        ''' Samples a 3x3 grid and fits an arc through each row of constant U. If AreAllCoincident
        ''' accepts those three arcs, the axis is taken along U; otherwise the rows of constant V
        ''' are tried. Falling off the end returns False. Cylinder and cone pass (True, False) and
        ''' sphere (True, True); torus also asks for longitude extremes.
        ''' </summary>
        Protected Shared Function IsRevolved(ByVal solidFace As SolidFace, ByRef returnRevolvedFaceData As FaceRevolvedData, ByVal createArcsAtLatitudeExtremes As Boolean, Optional ByVal createArcsBothDirections As Boolean = False, Optional ByVal createArcsAtLongitudeExtremes As Boolean = False) As Boolean


            ' A temporary generic instance supplies the lazy 3x3 grid; when the face qualifies it
            ' becomes the base of the returned object.
            Dim baseData As New FaceDataBase(solidFace)
            Dim alongUPositiveCoincidentPoints As List(Of IComVector) = Nothing
            Dim centerArcs As ComArc() = Nothing
            Dim crossArcs As ComArc() = Nothing
            Dim uArcs As ComArc() = New ComArc(2) {}
            Dim vArcs As ComArc() = New ComArc(2) {}
            Dim longitudeExtremityArcs As ComArc() = New ComArc(2) {}

            Dim uIsCenterAxis As Boolean, vIsCenterAxis As Boolean
            Dim points As IComPoint(,) = New IComPoint(2, 2) {}

            ' Any exception from sampling, fitting or construction is swallowed by the empty
            ' Catch, so the function then returns the default False and the ByRef output is left
            ' unassigned by this call.
            Try

                With baseData
                    For i As Integer = 0 To 2
                        ' Row i holds the points of U sample i with V varying; if these three arcs
                        ' pass the test the axis runs along U.
                        uArcs(i) = ComGeometryUtilities.Arc3(.TriPoint(i, 0), .TriPoint(i, 1), .TriPoint(i, 2))
                    Next

                    ' The ByRef list is shared by both tests; its item 1 is later passed to the
                    ' constructor as the axis vector.
                    If ComGeometryUtilities.AreAllCoincident(uArcs, alongUPositiveCoincidentPoints) Then
                        uIsCenterAxis = True
                        centerArcs = uArcs
                    ElseIf createArcsBothDirections Then
                        crossArcs = uArcs
                    End If

                    ' V rows are built when U failed or when both families are needed. If U
                    ' already won they become the cross arcs; if U failed they are tested for the
                    ' axis, and when they also fail with both directions requested they replace
                    ' crossArcs.
                    If createArcsBothDirections OrElse centerArcs Is Nothing Then
                        For j As Integer = 0 To 2
                            vArcs(j) = ComGeometryUtilities.Arc3(.TriPoint(0, j), .TriPoint(1, j), .TriPoint(2, j))
                        Next

                        If centerArcs Is Nothing AndAlso ComGeometryUtilities.AreAllCoincident(vArcs, alongUPositiveCoincidentPoints) Then
                            vIsCenterAxis = True
                            centerArcs = vArcs
                        ElseIf createArcsBothDirections Then
                            crossArcs = vArcs
                        End If
                    End If

                    If Not centerArcs Is Nothing Then
                        Dim surface As SolidSurface = solidFace.SolidSurface
                        With .FaceLimits

                            ' Replaces the outer latitude arcs with arcs at the exact ends of the
                            ' axis parameter instead of at one and two thirds, keeping the middle
                            ' arc, so diameters taken from them span the face's full extent.
                            ' Example: U limits 0 to 6 move rows 2 and 4 to 0 and 6 while row 3
                            ' stays. centerArcs is the same array as uArcs or vArcs, so that array
                            ' changes too.
                            If createArcsAtLatitudeExtremes Then
                                If uIsCenterAxis Then
                                    For i As Integer = 0 To 2 Step 2
                                        ' Index 0 picks Extremities(0), the minimum, and index 2
                                        ' picks Extremities(1), the maximum.
                                        Dim useEndpoint As Integer = If(i > 0, 1, 0)
                                        For j As Integer = 0 To 2
                                            points(i, j) = surface.PointAlong(.U.Extremities(useEndpoint), .V.Tripod(j))
                                        Next
                                        centerArcs(i) = Arc3(points(i, 0), points(i, 1), points(i, 2))
                                    Next
                                ElseIf vIsCenterAxis Then
                                    For j As Integer = 0 To 2 Step 2
                                        Dim useEndpoint As Integer = If(j > 0, 1, 0)
                                        For i As Integer = 0 To 2
                                            points(i, j) = surface.PointAlong(.U.Tripod(i), .V.Extremities(useEndpoint))
                                        Next
                                        centerArcs(j) = Arc3(points(0, j), points(1, j), points(2, j))
                                    Next
                                End If
                            End If

                            ' Built only when cross arcs exist, at the two ends of the parameter
                            ' that is not along the axis; slots 0 and 2 are filled and slot 1
                            ' stays Nothing.
                            If createArcsAtLongitudeExtremes Then
                                If Not crossArcs Is Nothing Then
                                    If vIsCenterAxis Then
                                        For i As Integer = 0 To 2 Step 2
                                            Dim useEndpoint As Integer = If(i > 0, 1, 0)
                                            For j As Integer = 0 To 2
                                                points(i, j) = surface.PointAlong(.U.Extremities(useEndpoint), .V.Tripod(j))
                                            Next
                                            longitudeExtremityArcs(i) = Arc3(points(i, 0), points(i, 1), points(i, 2))
                                        Next
                                    ElseIf uIsCenterAxis Then
                                        For j As Integer = 0 To 2 Step 2
                                            Dim useEndpoint As Integer = If(j > 0, 1, 0)
                                            For i As Integer = 0 To 2
                                                points(i, j) = surface.PointAlong(.U.Tripod(i), .V.Extremities(useEndpoint))
                                            Next
                                            longitudeExtremityArcs(j) = Arc3(points(0, j), points(1, j), points(2, j))
                                        Next
                                    End If
                                End If

                            End If

                        End With

                        ' The middle latitude arc must exist, because the axis frame and the
                        ' latitude normal test both read index 1.
                        If Not centerArcs(1) Is Nothing Then


                            ' crossArcs is Nothing unless both directions were requested, while
                            ' longitudeExtremityArcs is always passed as a three-slot array,
                            ' possibly with nothing built into it.
                            returnRevolvedFaceData = New FaceRevolvedData(baseData, uIsCenterAxis, alongUPositiveCoincidentPoints(1), centerArcs, crossArcs, longitudeExtremityArcs)

                            Return True
                        End If
                    End If
                End With

            Catch ex As Exception

            End Try
        End Function

        ''' <summary>
        ''' An unknown minimum counts as not over. The test is greater-or-equal within the system
        ''' tolerance, so a minimum of 10 against 10 is over.
        ''' </summary>
        Public Function MinimumDiameterIsOver(ByVal maximumDiameterAllowed As Double) As Boolean
            If MinimumDiameter Is Nothing Then
                Return False
            Else
                Return GreaterThanOrEqualWithinTolerance(MinimumDiameter.Value, maximumDiameterAllowed)
            End If
        End Function
        ''' <summary>
        ''' With no minimum known, the maximum decides and the test becomes strict with no
        ''' tolerance: maximum 10 against 10 is False, whereas a minimum of 10 against 10 is True.
        ''' </summary>
        Public Function MinimumDiameterIsOverOrMaximumIs(ByVal maximumDiameterAllowed As Double) As Boolean
            If MinimumDiameter Is Nothing Then
                If MaximumDiameter Is Nothing Then
                    Return False
                Else
                    Return MaximumDiameter.Value > maximumDiameterAllowed
                End If
            Else
                Return GreaterThanOrEqualWithinTolerance(MinimumDiameter.Value, maximumDiameterAllowed)
            End If
        End Function

        ''' <summary>
        ''' Under when the maximum is at or below the allowed value within tolerance; an unknown
        ''' maximum is never under.
        ''' </summary>
        Public Function MaximumDiameterIsUnder(ByVal minimumDiameterAllowed As Double) As Boolean
            If MaximumDiameter Is Nothing Then
                Return False
            Else
                Return LessThanOrEqualWithinTolerance(MaximumDiameter.Value, minimumDiameterAllowed)
            End If
        End Function

        ''' <summary>
        ''' Lets a typed wrapper write its diameters into the revolved object it was built from, so
        ''' the plain object returned by FaceDataBase.IsRevolved still carries them.
        ''' </summary>
        Friend Sub SetMaxMinDiameter(ByVal maximum As Nullable(Of Double), ByVal minimum As Nullable(Of Double))
            _MaximumDiameter = maximum
            _MinimumDiameter = minimum
        End Sub

        ''' <summary>
        ''' Finds a radius shared by the latitude arcs: all three if they agree within tolerance,
        ''' else the first agreeing pair checked as (0, 1), (0, 2), (1, 2). Example: 5, 5 and 7
        ''' average 5.67, fail the all-equal test, and the first pair gives 5. Expects three
        ''' non-Nothing arcs, since Radius is read from each and index 2 is used.
        ''' </summary>
        Protected Function TryGetCommonRadius(ByRef returnRadius As Double) As Boolean
            Dim averageRadius As Double
            Dim radii As IEnumerable(Of Double) = LatitudeArcs.Select(Function(item) item.Radius)
            averageRadius = radii.Average

            If LatitudeArcs.All(Function(item) EqualWithinTolerance(item.Radius, averageRadius)) Then
                returnRadius = averageRadius
            ElseIf EqualWithinTolerance(radii(0), radii(1)) Then
                returnRadius = (radii(0) + radii(1)) / 2.0#
            ElseIf EqualWithinTolerance(radii(0), radii(2)) Then
                returnRadius = (radii(0) + radii(2)) / 2.0#
            ElseIf EqualWithinTolerance(radii(1), radii(2)) Then
                returnRadius = (radii(1) + radii(2)) / 2.0#
            Else
                Return False
            End If

            ' A common radius below the system tolerance is refused, although returnRadius has
            ' already been set by then.
            Return returnRadius >= DefaultSystemTolerance.Value
        End Function

    End Class

    ''' <summary>
    ''' Cone measurements from the latitude arcs, which the cone's request places at both ends of
    ''' the axis parameter plus the middle.
    ''' </summary>
    Public Class FaceConeData
        Inherits FaceRevolvedData

        Private _DraftAngle As Nullable(Of Double)
        Private _Length As Nullable(Of Double)
        Private _MajorDiameter As Nullable(Of Double)
        Private _MajorRadius As Nullable(Of Double)
        Private _MinorDiameter As Nullable(Of Double)
        Private _MinorRadius As Nullable(Of Double)
        Private _SlantLength As Nullable(Of Double)

        ''' <summary>
        ''' Wraps existing revolved data when its recorded type is a cone; otherwise returns the
        ''' default False and leaves the output untouched.
        ''' </summary>
        Public Overloads Shared Function IsCone(ByVal revolvedFaceData As FaceRevolvedData, ByRef returnFaceConeData As FaceConeData) As Boolean
            If revolvedFaceData.SurfaceType = geoSurfaceCone Then
                returnFaceConeData = New FaceConeData(revolvedFaceData)
                Return True
            End If
        End Function

        ''' <summary>
        ''' Reuses revolved data when the caller already has it, else runs the revolved test with
        ''' end arcs along the axis and no cross arcs. revolvedFaceData keeps that test's result
        ''' even when the surface type check then fails.
        ''' </summary>
        Public Overloads Shared Function TryGetFaceData(ByVal solidFace As SolidFace, ByRef returnFaceConeData As FaceConeData, ByRef revolvedFaceData As FaceRevolvedData) As Boolean
            If revolvedFaceData IsNot Nothing Then
                Return IsCone(revolvedFaceData, returnFaceConeData)
            Else
                If IsRevolved(solidFace, revolvedFaceData, True, False) Then
                    If solidFace.SolidSurface.SurfaceType = geoSurfaceCone Then
                        returnFaceConeData = New FaceConeData(revolvedFaceData)
                        Return True
                    End If
                End If
            End If
        End Function

        Private Sub New(ByVal revolvedFaceData As FaceRevolvedData)
            MyBase.New(revolvedFaceData, True)

            ' The axis length is read from the source object, so the axis frame is built and
            ' cached on the source rather than on this copy.
            With revolvedFaceData
                _Length = .CenterAxisGlobal.Length
                Dim radii As IEnumerable(Of Double) = GetRadiiSorted(LatitudeArcs)
                _MajorRadius = radii.Last
                ' A missing latitude arc makes the sorted list shorter than the arc array, and the
                ' minor radius is then taken as 0 instead of the smallest fitted radius.
                _MinorRadius = If(radii.Count < LatitudeArcs.Count, 0, radii.First)

                Dim difference As Double = _MajorRadius.Value - _MinorRadius.Value
                ' Angle between slant and axis, in degrees: major 10, minor 5 and length 5 give
                ' atan(1) = 45, and the slant length is then sqrt(25 + 25), about 7.07.
                _DraftAngle = R2D(Math.Atan(difference / _Length.Value))

                _SlantLength = Math.Sqrt(CDbl(_Length.Value * _Length.Value + difference * difference))

                ' Diameters double the radii and become this face's maximum and minimum before
                ' being copied to the source object.
                _MajorDiameter = If(_MajorRadius Is Nothing, CType(Nothing, Double?), CType(2 * _MajorRadius, Double?))
                _MaximumDiameter = _MajorDiameter

                _MinorDiameter = If(_MinorRadius Is Nothing, CType(Nothing, Double?), CType(2 * _MinorRadius, Double?))
                _MinimumDiameter = _MinorDiameter

                revolvedFaceData.SetMaxMinDiameter(_MaximumDiameter, _MinimumDiameter)
            End With
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property DraftAngle() As Nullable(Of Double)
            Get
                Return _DraftAngle
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Length() As Nullable(Of Double)
            Get
                Return _Length
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property MajorDiameter() As Nullable(Of Double)
            Get
                Return _MajorDiameter
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property MajorRadius() As Nullable(Of Double)
            Get
                Return _MajorRadius
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property MinorDiameter() As Nullable(Of Double)
            Get
                Return _MinorDiameter
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property MinorRadius() As Nullable(Of Double)
            Get
                Return _MinorRadius
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property SlantLength() As Nullable(Of Double)
            Get
                Return _SlantLength
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Cylinder measurements from the latitude arcs, which the cylinder's request places at both
    ''' ends of the axis parameter plus the middle.
    ''' </summary>
    Public Class FaceCylinderData
        Inherits FaceRevolvedData

        Private _Diameter As Nullable(Of Double)
        Private _Length As Nullable(Of Double)
        Private _Radius As Nullable(Of Double)

        Public Overloads Shared Function IsCylinder(ByVal revolvedFaceData As FaceRevolvedData, ByRef returnFaceCylinderData As FaceCylinderData) As Boolean

            If revolvedFaceData.SurfaceType = geoSurfaceCylinder Then
                returnFaceCylinderData = New FaceCylinderData(revolvedFaceData)
                Return True
            End If

        End Function


        ''' <summary>
        ''' Same flow as the cone: reuse given revolved data, else run the revolved test with end
        ''' arcs and no cross arcs, then match the surface type.
        ''' </summary>
        Public Overloads Shared Function TryGetFaceData(ByVal solidFace As SolidFace, ByRef returnFaceCylinderData As FaceCylinderData, ByRef revolvedFaceData As FaceRevolvedData) As Boolean
            If revolvedFaceData IsNot Nothing Then
                Return IsCylinder(revolvedFaceData, returnFaceCylinderData)
            Else

                If IsRevolved(solidFace, revolvedFaceData, True, False) Then

                    If solidFace.SolidSurface.SurfaceType = geoSurfaceCylinder Then

                        returnFaceCylinderData = New FaceCylinderData(revolvedFaceData)

                        Return True
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Radius is the mean of the fitted radii, while maximum and minimum diameter are both
        ''' twice the largest: radii 4.999, 5 and 5.001 give radius 5, diameter 10 and 10.002 for
        ''' both limits. With no usable arc these all stay Nothing, since Nothing times 2 stays
        ''' Nothing.
        ''' </summary>
        Private Sub New(ByVal revolvedFaceData As FaceRevolvedData)
            MyBase.New(revolvedFaceData, True)

            With revolvedFaceData
                _Length = .CenterAxisGlobal.Length
                _Radius = GetRadiusAverage(LatitudeArcs)
                If _Radius.HasValue Then _Diameter = 2 * _Radius
                _MaximumDiameter = GetRadiusMax(LatitudeArcs) * 2
                _MinimumDiameter = _MaximumDiameter
                revolvedFaceData.SetMaxMinDiameter(_MaximumDiameter, _MinimumDiameter)
            End With
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property Diameter() As Nullable(Of Double)
            Get
                Return _Diameter
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Length() As Nullable(Of Double)
            Get
                Return _Length
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property Radius() As Nullable(Of Double)
            Get
                Return _Radius
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Sphere measurements; the sphere's request adds cross arcs, which supply the radius.
    ''' </summary>
    Public Class FaceSphereData
        Inherits FaceRevolvedData

        Private _Diameter As Nullable(Of Double)
        Private _Radius As Nullable(Of Double)

        Public Overloads Shared Function IsSphere(ByVal revolvedFaceData As FaceRevolvedData, ByRef returnFaceSphereData As FaceSphereData) As Boolean
            If revolvedFaceData.SurfaceType = geoSurfaceSphere Then
                returnFaceSphereData = New FaceSphereData(revolvedFaceData)
                Return True
            End If
        End Function

        ''' <summary>
        ''' Unlike the cylinder and cone versions, a failed revolved test explicitly clears
        ''' revolvedFaceData.
        ''' </summary>
        Public Overloads Shared Function TryGetFaceData(ByVal solidFace As SolidFace, ByRef returnFaceSphereData As FaceSphereData, ByRef revolvedFaceData As FaceRevolvedData) As Boolean
            If revolvedFaceData IsNot Nothing Then
                Return IsSphere(revolvedFaceData, returnFaceSphereData)
            Else
                If IsRevolved(solidFace, revolvedFaceData, True, True) Then
                    If solidFace.SolidSurface.SurfaceType = geoSurfaceSphere Then
                        returnFaceSphereData = New FaceSphereData(revolvedFaceData)
                        Return True
                    End If
                Else
                    revolvedFaceData = Nothing
                End If
            End If
        End Function

        ''' <summary>
        ''' The radius comes from the longitude arcs, while the latitude circles, whose radii change
        ''' along the axis, give the diameter range. Example: latitude radii 3, 5 and 4 give a
        ''' maximum of 10 and a minimum of 6.
        ''' </summary>
        Private Sub New(ByVal revolvedFaceData As FaceRevolvedData)
            MyBase.New(revolvedFaceData, True)

            _Radius = GetRadiusAverage(LongitudeArcs)
            _Diameter = If(_Radius Is Nothing, CType(Nothing, Double?), CType(2 * _Radius, Double?))
            GetDiameterMaxMin(LatitudeArcs, _MaximumDiameter, _MinimumDiameter)

            revolvedFaceData.SetMaxMinDiameter(_MaximumDiameter, _MinimumDiameter)

        End Sub

        <Browsable(False)> _
        Public ReadOnly Property Diameter() As Nullable(Of Double)
            Get
                Return _Diameter
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property Radius() As Nullable(Of Double)
            Get
                Return _Radius
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Torus measurements: longitude arcs are cross-sections of the tube, their centers lie on the
    ''' circle swept around the axis, and the bounding box supplies the face's maximum diameter.
    ''' </summary>
    Public Class FaceTorusData
        Inherits FaceRevolvedData

        Private _AspectRatio As Nullable(Of Double)
        Private _MajorRadius As Nullable(Of Double)
        Private _MinorRadius As Nullable(Of Double)

        Private _MaximumTorusDiameter As Nullable(Of Double)
        Private _MinimumTorusDiameter As Nullable(Of Double)

        Public Overloads Shared Function IsTorus(ByVal revolvedFaceData As FaceRevolvedData, ByRef returnFaceTorusData As FaceTorusData) As Boolean
            If revolvedFaceData.SurfaceType = geoSurfaceTorus Then
                returnFaceTorusData = New FaceTorusData(revolvedFaceData)
                Return True
            End If
        End Function

        ''' <summary>
        ''' The torus request asks for cross arcs and their extremes as well; a failed test clears
        ''' revolvedFaceData.
        ''' </summary>
        Public Overloads Shared Function TryGetFaceData(ByVal solidFace As SolidFace, ByRef returnFaceTorusData As FaceTorusData, ByRef revolvedFaceData As FaceRevolvedData) As Boolean
            If revolvedFaceData IsNot Nothing Then
                Return IsTorus(revolvedFaceData, returnFaceTorusData)
            Else
                If IsRevolved(solidFace, revolvedFaceData, True, True, True) Then
                    If solidFace.SolidSurface.SurfaceType = geoSurfaceTorus Then
                        returnFaceTorusData = New FaceTorusData(revolvedFaceData)
                        Return True
                    End If
                Else
                    revolvedFaceData = Nothing
                End If
            End If
        End Function

        Private Sub New(ByRef revolvedFaceData As FaceRevolvedData)
            ' False makes IsNormalOut use the middle longitude arc rather than a latitude arc, and
            ' keeps the source's value from being copied.
            MyBase.New(revolvedFaceData, False)

            ' An arc through the three tube-section centers gives the major radius; the ?.
            ' operator leaves it Nothing when no arc comes back.
            Dim centerPoints As IEnumerable(Of IComPoint) = LongitudeArcs.Select(Function(arc) arc.CenterPoint)
            Dim centerArc As ComArc = ComGeometryUtilities.Arc3(centerPoints)
            _MajorRadius = centerArc?.Radius
            _MinorRadius = GetRadiusAverage(LongitudeArcs)

            ' Example: major 20 and minor 5 give an aspect ratio of 4, a maximum torus diameter of
            ' 2 x 25 = 50 and a minimum of 2 x 15 = 30. When the major radius does not exceed the
            ' minor one, the minimum torus diameter is Nothing.
            If _MajorRadius IsNot Nothing AndAlso _MinorRadius IsNot Nothing Then
                _AspectRatio = _MajorRadius.Value / _MinorRadius.Value
                Dim radii As Nullable(Of Double) = _MajorRadius + _MinorRadius
                _MaximumTorusDiameter = If(radii Is Nothing, CType(Nothing, Double?), CType(2 * radii, Double?))
                _MinimumTorusDiameter = If(Not (_MajorRadius.Value > _MinorRadius.Value), CType(Nothing, Double?), CType(2 * CType(_MajorRadius - _MinorRadius, Double), Double?))

            End If
            ' The face's maximum diameter comes from BoundingBoxDiameter rather than
            ' MaximumTorusDiameter, while the minimum is the torus value and stays Nothing when
            ' that is.
            _MaximumDiameter = BoundingBoxDiameter
            _MinimumDiameter = _MinimumTorusDiameter
            revolvedFaceData.SetMaxMinDiameter(_MaximumDiameter, _MinimumDiameter)
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property AspectRatio() As Nullable(Of Double)
            Get
                Return _AspectRatio
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property MajorRadius() As Nullable(Of Double)
            Get
                Return _MajorRadius
            End Get
        End Property
        <Browsable(False)> _
         Public ReadOnly Property MinorRadius() As Nullable(Of Double)
            Get
                Return _MinorRadius
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property MaximumTorusDiameter() As Nullable(Of Double)
            Get
                Return _MaximumTorusDiameter
            End Get
        End Property
        <Browsable(False)> _
        Public ReadOnly Property MinimumTorusDiameter() As Nullable(Of Double)
            Get
                Return _MinimumTorusDiameter
            End Get
        End Property

    End Class

#End Region

End Class
