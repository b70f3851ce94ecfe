Option Explicit On
Option Infer Off

Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries.MathAnnex

''' <summary>
''' A shared-only helper. Reference points, vectors, axes, matrices and the GeoUtility instance
''' are created lazily on first use and cached in shared fields. The same instances are then
''' handed to every caller, so nothing returned by those properties should be mutated in place.
''' </summary>
Public Class ComGeometryUtilities

    Private Shared _ComOrigin As EspritGeometry.ComPoint
    Private Shared _ComXAxis As EspritGeometry.ComLine
    Private Shared _ComYAxis As EspritGeometry.ComLine
    Private Shared _ComZAxis As EspritGeometry.ComLine
    Private Shared _ComXVector As EspritGeometry.ComVector
    Private Shared _ComYVector As EspritGeometry.ComVector
    Private Shared _ComZVector As EspritGeometry.ComVector
    Private Shared _ComXYZMatrix As EspritGeometry.ComMatrix
    Private Shared _ComYZXMatrix As EspritGeometry.ComMatrix
    Private Shared _ComZXYMatrix As EspritGeometry.ComMatrix
    Private Shared _ComXYZMatrixInverse As EspritGeometryBase.IComMatrix
    Private Shared _ComYZXMatrixInverse As EspritGeometryBase.IComMatrix
    Private Shared _ComZXYMatrixInverse As EspritGeometryBase.IComMatrix
    Private Shared _GeoUtility As EspritGeometryRoutines.GeoUtility

    ''' <summary>
    ''' FinalReleaseComObject drops the wrapper's reference count to zero. Any other .NET
    ''' reference to the same wrapper, such as a ComXVector held by a caller or stored
    ''' elsewhere, throws InvalidComObjectException on its next use. The fields are not cleared
    ''' here, so NullifyComObjects must follow before any property is read again.
    ''' </summary>
    Friend Shared Sub FinalReleaseComObjects()
        If (_ComOrigin IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComOrigin)
        End If
        If (_ComXAxis IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComXAxis)
        End If
        If (_ComYAxis IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComYAxis)
        End If
        If (_ComZAxis IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComZAxis)
        End If
        If (_ComXVector IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComXVector)
        End If
        If (_ComYVector IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComYVector)
        End If
        If (_ComZVector IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComZVector)
        End If
        If (_ComXYZMatrix IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComXYZMatrix)
        End If
        If (_ComYZXMatrix IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComYZXMatrix)
        End If
        If (_ComZXYMatrix IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComZXYMatrix)
        End If
        If (_ComXYZMatrixInverse IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComXYZMatrixInverse)
        End If
        If (_ComYZXMatrixInverse IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComYZXMatrixInverse)
        End If
        If (_ComZXYMatrixInverse IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_ComZXYMatrixInverse)
        End If
        If (_GeoUtility IsNot Nothing) Then
            Marshal.FinalReleaseComObject(_GeoUtility)
        End If
    End Sub

    ''' <summary>
    ''' Call this only after FinalReleaseComObjects. Once the fields are Nothing, the next
    ''' property read creates a fresh COM object instead of returning a released wrapper.
    ''' </summary>
    Friend Shared Sub NullifyComObjects()
        _ComOrigin = Nothing
        _ComXAxis = Nothing
        _ComYAxis = Nothing
        _ComZAxis = Nothing
        _ComXVector = Nothing
        _ComYVector = Nothing
        _ComZVector = Nothing
        _ComXYZMatrix = Nothing
        _ComYZXMatrix = Nothing
        _ComZXYMatrix = Nothing
        _ComXYZMatrixInverse = Nothing
        _ComYZXMatrixInverse = Nothing
        _ComZXYMatrixInverse = Nothing
        _GeoUtility = Nothing
    End Sub

    ''' <summary>
    ''' COM: Cast to ComArc
    ''' </summary>
    Public Shared Function CComArc(ByVal arc As Esprit.IArc) As EspritGeometry.ComArc
        ' CType throws InvalidCastException when the object is not a ComArc; IsArc tests
        ' without an exception.
        Return CType(arc, EspritGeometry.ComArc)
    End Function
    ''' <summary>
    ''' The constraint limits T to geometry types at compile time, but the cast is still checked
    ''' at run time.
    ''' </summary>
    Public Shared Function CComArc(Of T As EspritGeometryBase.ComGeoBase)(ByVal comArc As T) As EspritGeometry.ComArc
        Return CType(CObj(comArc), EspritGeometry.ComArc)
    End Function
    Public Shared Function CComArc(edgeGeometry As Object) As EspritGeometry.ComArc
        Return CType(edgeGeometry, EspritGeometry.ComArc)
    End Function

    ''' <summary>
    ''' COM: Cast to ComCircle
    ''' </summary>
    Public Shared Function CComCircle(Of T As EspritGeometryBase.ComGeoBase)(ByVal comCircle As T) As EspritGeometry.ComCircle
        Return CType(CObj(comCircle), EspritGeometry.ComCircle)
    End Function
    Public Shared Function CComCircle(ByVal circle As Esprit.ICircle) As EspritGeometry.ComCircle
        Return CType(circle, EspritGeometry.ComCircle)
    End Function

    Public Shared Function CComComplexArc(Of T As EspritGeometryBase.ComGeoBase)(ByVal comComplexArc As T) As EspritGeometry.ComComplexArc
        Return CType(CObj(comComplexArc), EspritGeometry.ComComplexArc)
    End Function

    ''' <summary>
    ''' COM: Cast to ComCurve
    ''' </summary>
    Public Shared Function CComCurve(Of T As EspritGeometryBase.ComGeoBase)(ByVal comCurve As T) As EspritGeometry.ComCurve
        Return CType(CObj(comCurve), EspritGeometry.ComCurve)
    End Function
    Public Shared Function CComCurve(edgeGeometry As Object) As EspritGeometry.ComCurve
        Return CType(edgeGeometry, EspritGeometry.ComCurve)
    End Function

    Public Shared Function CComEllipse(Of T As EspritGeometryBase.ComGeoBase)(ByVal comEllipse As T) As EspritGeometry.ComEllipse
        Return CType(CObj(comEllipse), EspritGeometry.ComEllipse)
    End Function

    Public Shared Function CComEllipseArc(Of T As EspritGeometryBase.ComGeoBase)(ByVal comEllipseArc As T) As EspritGeometry.ComEllipseArc
        Return CType(CObj(comEllipseArc), EspritGeometry.ComEllipseArc)
    End Function

    Public Shared Function CComGeoBase(ByVal graphicObject As Esprit.IGraphicObject) As EspritGeometryBase.ComGeoBase
        Return CType(graphicObject, EspritGeometryBase.ComGeoBase)
    End Function

    Public Shared Function CComGeoBounded(comGeoBounded As Object) As EspritGeometryBase.ComGeoBounded
        Return CType(comGeoBounded, EspritGeometryBase.ComGeoBounded)
    End Function

    ''' <summary>
    ''' COM: Cast to ComLine
    ''' </summary>
    Public Shared Function CComLine(Of T As EspritGeometryBase.ComGeoBase)(ByVal comLine As T) As EspritGeometry.ComLine
        Return CType(CObj(comLine), EspritGeometry.ComLine)
    End Function
    Public Shared Function CComLine(ByVal line As Esprit.ILine) As EspritGeometry.ComLine
        Return CType(line, EspritGeometry.ComLine)
    End Function

    ''' <summary>
    ''' COM: Cast to ComPoint
    ''' </summary>
    Public Shared Function CComPoint(Of T As EspritGeometryBase.ComGeoBase)(ByVal comPoint As T) As EspritGeometry.ComPoint
        Return CType(CObj(comPoint), EspritGeometry.ComPoint)
    End Function
    Public Shared Function CComPoint(ByVal point As Esprit.IPoint) As EspritGeometry.ComPoint
        Return CType(point, EspritGeometry.ComPoint)
    End Function

    ''' <summary>
    ''' COM: Cast to ComSegment
    ''' </summary>
    Public Shared Function CComSegment(Of T As EspritGeometryBase.ComGeoBase)(ByVal comSegment As T) As EspritGeometry.ComSegment
        Return CType(CObj(comSegment), EspritGeometry.ComSegment)
    End Function
    Public Shared Function CComSegment(edgeGeometry As Object) As EspritGeometry.ComSegment
        Return CType(edgeGeometry, EspritGeometry.ComSegment)
    End Function
    Public Shared Function CComSegment(ByVal segment As Esprit.ISegment) As EspritGeometry.ComSegment
        Return CType(segment, EspritGeometry.ComSegment)
    End Function

    Public Shared Function CComVector(Of T As EspritGeometryBase.ComGeoBase)(ByVal comVector As T) As EspritGeometry.ComVector
        Return CType(CObj(comVector), EspritGeometry.ComVector)
    End Function

    ''' <summary>
    ''' The result is not normalised; its length is |U||V|sin θ, and it is zero for parallel
    ''' inputs.
    ''' </summary>
    Public Shared Function CrossProduct(ByVal U As EspritGeometryBase.IComVector, V As EspritGeometryBase.IComVector) As EspritGeometryBase.IComVector
        Return GeoUtility.CrossProduct(U, V)
    End Function

    ''' <summary>
    ''' The cross product of parallel vectors is zero; TryNormalize leaves it as the zero vector
    ''' without raising an error.
    ''' </summary>
    Public Shared Function CrossProduct(ByVal U As EspritGeometryBase.IComVector, V As EspritGeometryBase.IComVector, ByVal normalize As Boolean) As EspritGeometryBase.IComVector
        Dim crossProductVector As EspritGeometryBase.IComVector = GeoUtility.CrossProduct(U, V)
        If (normalize = True) Then
            TryNormalize(crossProductVector)
        End If
        Return crossProductVector
    End Function

    ''' <summary>
    ''' For Nothing or a non-arc, returnComArc is set to Nothing and the result is False.
    ''' </summary>
    Public Shared Function IsArc(obj As Object, ByRef returnComArc As EspritGeometryBase.IComArc) As Boolean
        returnComArc = TryCast(obj, EspritGeometryBase.IComArc)
        Return returnComArc IsNot Nothing
    End Function

#Region "IsCircle"
    Public Shared Function IsCircle(obj As Object, ByRef returnComCircle As EspritGeometryBase.IComCircle) As Boolean
        returnComCircle = TryCast(obj, EspritGeometryBase.IComCircle)
        Return returnComCircle IsNot Nothing
    End Function
#End Region

    Public Shared Function IsLine(obj As Object, ByRef returnComLine As EspritGeometryBase.IComLine) As Boolean
        returnComLine = TryCast(obj, EspritGeometryBase.IComLine)
        Return returnComLine IsNot Nothing
    End Function

    Public Shared Function IsPoint(obj As Object, ByRef returnComPoint As EspritGeometryBase.IComPoint) As Boolean
        returnComPoint = TryCast(obj, EspritGeometryBase.IComPoint)
        Return returnComPoint IsNot Nothing
    End Function

    Public Shared Function IsSegment(obj As Object, ByRef returnComSegment As EspritGeometryBase.IComSegment) As Boolean
        returnComSegment = TryCast(obj, EspritGeometryBase.IComSegment)
        Return returnComSegment IsNot Nothing
    End Function

    ''' <returns>
    ''' The coordinate of a point in local space of a plane.
    ''' </returns>
    ''' <example>
    ''' <code>
    ''' Dim localX As Double = LocalCoordinate(comPoint, comMatrix.U)
    ''' </code>
    ''' </example>
    Private Shared Function LocalCoordinate(point As EspritGeometryBase.IComPoint,
                                            componentVector As EspritGeometryBase.IComVector) As Double
        ' No origin is subtracted, so this suits directions, or points already relative to the
        ' plane origin. The axis vector must be unit length for the result to be a coordinate.
        With componentVector
            Return point.X * .X + point.Y * .Y + point.Z * .Z
        End With
    End Function
    ''' <returns>
    ''' The coordinate of a point in local space of a plane.
    ''' </returns>
    ''' <example>
    ''' <code>
    ''' Dim localX As Double = LocalCoordinate(comPoint, comMatrix.P, comMatrix.U)
    ''' </code>
    ''' </example>
    Private Shared Function LocalCoordinate(point As EspritGeometryBase.IComPoint,
                                            P As EspritGeometryBase.IComPoint,
                                            componentVector As EspritGeometryBase.IComVector) As Double
        ' The local coordinate is the dot product of (point − P) with the axis vector. It is
        ' the true local coordinate only for a unit axis vector. For example, P = (10,0,0), U
        ' = (1,0,0) and point (12,5,0) give 2.
        With componentVector
            Return (point.X - P.X) * .X + (point.Y - P.Y) * .Y + (point.Z - P.Z) * .Z
        End With
    End Function
    ''' <returns>
    ''' The coordinate of a point in local space of a plane.
    ''' </returns>
    ''' <example>
    ''' <code>
    ''' Dim localX As Double = LocalCoordinate(espritPoint, comMatrix.P, comMatrix.U)
    ''' </code>
    ''' </example>
    Private Shared Function LocalCoordinate(point As Esprit.IPoint,
                                            P As EspritGeometryBase.IComPoint,
                                            componentVector As EspritGeometryBase.IComVector) As Double
        ' This is the same formula for Esprit.IPoint, which exposes its own X, Y and Z.
        With componentVector
            Return (point.X - P.X) * .X + (point.Y - P.Y) * .Y + (point.Z - P.Z) * .Z
        End With
    End Function

    ''' <returns>
    ''' A COM point in local space of the given plane.
    ''' </returns>
    Public Shared Function LocalPoint(point As EspritGeometryBase.IComPoint,
                                      planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        ' Projecting onto U, V and W gives the plane's local coordinates only when U, V and W
        ' are orthonormal. With P = (1,2,3) and the world axes, the point (4,6,3) becomes
        ' (3,4,0).
        With planeMatrix
            Dim x As Double = LocalCoordinate(point, .P, .U)
            Dim y As Double = LocalCoordinate(point, .P, .V)
            Dim z As Double = LocalCoordinate(point, .P, .W)
            Return GetComPoint(x, y, z)
        End With
    End Function

    ''' <returns>
    ''' A COM point in local space of the given plane.
    ''' </returns>
    Public Shared Function LocalPoint(point As Esprit.IPoint,
                                      planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        With planeMatrix
            Dim x As Double = LocalCoordinate(point, .P, .U)
            Dim y As Double = LocalCoordinate(point, .P, .V)
            Dim z As Double = LocalCoordinate(point, .P, .W)
            Return GetComPoint(x, y, z)
        End With
    End Function

    ''' <returns>
    ''' A COM point in local space of the given plane.
    ''' </returns>
    Public Shared Function LocalPointXY(point As EspritGeometryBase.IComPoint,
                                        planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        ' The W coordinate is discarded, so the point is flattened into the plane at local Z =
        ' 0.
        With planeMatrix
            Dim x As Double = LocalCoordinate(point, .P, .U)
            Dim y As Double = LocalCoordinate(point, .P, .V)
            Dim z As Double = 0
            Return GetComPoint(x, y, z)
        End With
    End Function

    ''' <returns>
    ''' A COM point in local space of the given plane.
    ''' </returns>
    Public Shared Function LocalPointXY(point As Esprit.IPoint,
                                        planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        With planeMatrix
            Dim x As Double = LocalCoordinate(point, .P, .U)
            Dim y As Double = LocalCoordinate(point, .P, .V)
            Dim z As Double = 0
            Return GetComPoint(x, y, z)
        End With
    End Function

    ''' <returns>
    ''' A COM point in local space of the given plane.
    ''' </returns>
    Public Shared Function LocalPointXY(point As EspritGeometryBase.IComPoint,
                                        planeMatrix As EspritGeometryBase.IComMatrix,
                                        ByRef returnLocalZ As Double) As EspritGeometry.ComPoint
        ' The returned point is flattened, but the height above the plane is handed back
        ' through returnLocalZ.
        With planeMatrix
            Dim x As Double = LocalCoordinate(point, .P, .U)
            Dim y As Double = LocalCoordinate(point, .P, .V)
            returnLocalZ = LocalCoordinate(point, .P, .W)
            Return GetComPoint(x, y, 0)
        End With
    End Function

    ''' <returns>
    ''' A COM point in local space of the given plane.
    ''' </returns>
    Public Shared Function LocalPointXY(point As Esprit.IPoint,
                                        planeMatrix As EspritGeometryBase.IComMatrix,
                                        ByRef returnLocalZ As Double) As EspritGeometry.ComPoint
        With planeMatrix
            Dim x As Double = LocalCoordinate(point, .P, .U)
            Dim y As Double = LocalCoordinate(point, .P, .V)
            returnLocalZ = LocalCoordinate(point, .P, .W)
            Return GetComPoint(x, y, 0)
        End With
    End Function

    ''' <returns>
    ''' A COM vector in local space of the given plane.
    ''' </returns>
    Public Shared Function LocalVector(vector As EspritGeometryBase.IComVector,
                                       planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComVector
        ' A vector is treated as a point from the world origin, and P is not subtracted: a
        ' direction does not depend on where the plane sits. The result is not normalised
        ' again.
        Dim comPoint As EspritGeometry.ComPoint = GetComPoint(vector)
        With planeMatrix
            Dim x As Double = LocalCoordinate(comPoint, .U)
            Dim y As Double = LocalCoordinate(comPoint, .V)
            Dim z As Double = LocalCoordinate(comPoint, .W)
            Return GetComVector(x, y, z)
        End With
    End Function

    Public Shared Function LocalVectors(vectors As IEnumerable(Of EspritGeometryBase.IComVector),
                                        planeMatrix As EspritGeometryBase.IComMatrix) As IEnumerable(Of EspritGeometryBase.IComVector)
        ' Select is deferred, so every enumeration runs LocalVector again, creates new COM
        ' vectors and reads planeMatrix as it is at that moment.
        Return vectors.Select(
            Function(v)
                Return LocalVector(v, planeMatrix)
            End Function)
    End Function

    ''' <returns>
    ''' The local X value of a COM point in a given plane.
    ''' </returns>
    Public Shared Function LocalX(point As EspritGeometryBase.IComPoint,
                                  planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .U)
        End With
    End Function

    ''' <returns>
    ''' The local X value of an Esprit point in a given plane.
    ''' </returns>
    Public Shared Function LocalX(point As Esprit.IPoint,
                                  planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .U)
        End With
    End Function

    ''' <returns>
    ''' The local Y value of a COM point in a given plane.
    ''' </returns>
    Public Shared Function LocalY(point As EspritGeometryBase.IComPoint,
                                  planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .V)
        End With
    End Function

    ''' <returns>
    ''' The local Y value of an Esprit point in a given plane.
    ''' </returns>
    Public Shared Function LocalY(point As Esprit.IPoint,
                                  planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .V)
        End With
    End Function

    ''' <returns>
    ''' The local Z value of a COM point in a given plane.
    ''' </returns>
    Public Shared Function LocalZ(point As EspritGeometryBase.IComPoint,
                                  planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .W)
        End With
    End Function

    ''' <returns>
    ''' The local Z value of an Esprit point in a given plane.
    ''' </returns>
    Public Shared Function LocalZ(point As Esprit.IPoint,
                                  planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .W)
        End With
    End Function

#Region "Geometry: Common Routines"

    ''' <summary>
    ''' Every caller receives this same cached instance. SetXyz or ManipulateByMatrix on it
    ''' changes the origin for every later user of ComOrigin and of the axes built from it.
    ''' </summary>
    Public Shared ReadOnly Property ComOrigin() As EspritGeometry.ComPoint
        Get
            If (_ComOrigin Is Nothing) Then
                _ComOrigin = GetComPoint(0, 0, 0)
            End If
            Return _ComOrigin
        End Get
    End Property

#Region "Axis Routines"
    ''' <summary>
    ''' Gets an ESPRIT COM line along the positive X axis (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComXAxis() As EspritGeometry.ComLine
        Get
            ' The axis is built from the cached origin and X vector, which are created first
            ' if needed.
            If (_ComXAxis Is Nothing) Then
                _ComXAxis = GetComLine(ComOrigin, ComXVector)
            End If
            Return _ComXAxis
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM line along the positive Y axis (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComYAxis() As EspritGeometry.ComLine
        Get
            If (_ComYAxis Is Nothing) Then
                _ComYAxis = GetComLine(ComOrigin, ComYVector)
            End If
            Return _ComYAxis
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM line along the positive Z axis (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComZAxis() As EspritGeometry.ComLine
        Get
            If (_ComZAxis Is Nothing) Then
                _ComZAxis = GetComLine(ComOrigin, ComZVector)
            End If
            Return _ComZAxis
        End Get
    End Property
#End Region

#Region "Vector Routines"
    ''' <summary>
    ''' Gets an ESPRIT COM vector along the positive X axis (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComXVector() As EspritGeometry.ComVector
        Get
            If (_ComXVector Is Nothing) Then
                _ComXVector = GetComVector(1, 0, 0)
            End If
            Return _ComXVector
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM vector along the positive Y axis (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComYVector() As EspritGeometry.ComVector
        Get
            If (_ComYVector Is Nothing) Then
                _ComYVector = GetComVector(0, 1, 0)
            End If
            Return _ComYVector
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM vector along the positive Z axis (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComZVector() As EspritGeometry.ComVector
        Get
            If (_ComZVector Is Nothing) Then
                _ComZVector = GetComVector(0, 0, 1)
            End If
            Return _ComZVector
        End Get
    End Property
#End Region

#Region "Matrix Routines"
    ''' <summary>
    ''' Gets an ESPRIT COM matrix in the XYZ orientation (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComXYZMatrix() As EspritGeometry.ComMatrix
        Get
            ' Only U, V and W are assigned. P stays as the newly created ComMatrixClass leaves
            ' it, and IsXYZ compares that P too.
            If (_ComXYZMatrix Is Nothing) Then
                _ComXYZMatrix = GetComMatrix(ComXVector, ComYVector, ComZVector)
            End If
            Return _ComXYZMatrix
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM matrix in the YZX orientation (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComYZXMatrix() As EspritGeometry.ComMatrix
        Get
            If (_ComYZXMatrix Is Nothing) Then
                ' U = Y, V = Z and W = X is a cyclic swap of the axes, and Y × Z = X keeps the
                ' frame right-handed. In this matrix, local (1,0,0) lies along world Y.
                _ComYZXMatrix = GetComMatrix(ComYVector, ComZVector, ComXVector)
            End If
            Return _ComYZXMatrix
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM matrix in the ZXY orientation (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComZXYMatrix() As EspritGeometry.ComMatrix
        Get
            If (_ComZXYMatrix Is Nothing) Then
                ' U = Z, V = X and W = Y; Z × X = Y, so this frame is right-handed as well.
                _ComZXYMatrix = GetComMatrix(ComZVector, ComXVector, ComYVector)
            End If
            Return _ComZXYMatrix
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Gets an ESPRIT COM matrix inverse of the XYZ orientation (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComXYZMatrixInverse() As EspritGeometryBase.IComMatrix
        Get
            If (_ComXYZMatrixInverse Is Nothing) Then
                ' The inverse is computed once from the cached matrix and kept for the rest of
                ' the session.
                _ComXYZMatrixInverse = ComXYZMatrix.Inverse()
            End If
            Return _ComXYZMatrixInverse
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM matrix inverse of the YZX orientation (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComYZXMatrixInverse() As EspritGeometryBase.IComMatrix
        Get
            If (_ComYZXMatrixInverse Is Nothing) Then
                _ComYZXMatrixInverse = ComYZXMatrix.Inverse()
            End If
            Return _ComYZXMatrixInverse
        End Get
    End Property

    ''' <summary>
    ''' Gets an ESPRIT COM matrix inverse of the ZXY orientation (reference).
    ''' </summary>
    Public Shared ReadOnly Property ComZXYMatrixInverse() As EspritGeometryBase.IComMatrix
        Get
            If (_ComZXYMatrixInverse Is Nothing) Then
                _ComZXYMatrixInverse = ComZXYMatrix.Inverse()
            End If
            Return _ComZXYMatrixInverse
        End Get
    End Property

    Public Shared ReadOnly Property GeoUtility() As EspritGeometryRoutines.GeoUtility
        Get
            If (_GeoUtility Is Nothing) Then
                ' This single instance serves every cross product, dot product, intersection
                ' and three-point construction in the class.
                _GeoUtility = New EspritGeometryRoutines.GeoUtility()
            End If
            Return _GeoUtility
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Adds geometry. Failsafe, ignores duplicate elements when added for a second time.
    ''' </summary>
    Public Shared Function AddGeometry(comGeoBaseList As IEnumerable(Of EspritGeometryBase.ComGeoBase)) As IEnumerable(Of Esprit.IGraphicObject)
        ' The bulk AddElements call is tried first. If it throws, each element is added on its
        ' own, and any element whose Add throws is skipped without notice. The returned
        ' sequence can then be shorter than the input and need not line up with it by index.
        ' comGeoBaseList may be enumerated twice, so a lazy sequence is evaluated again for
        ' the fallback.
        With EspritManager.GraphicsCollection
            Try
                ' AddElements returns an untyped object, which is viewed as IEnumerable and
                ' cast to IGraphicObject before the attributes are checked.
                Return AttributesUtilities.CheckAttributes(CType(.AddElements(comGeoBaseList.ToArray()), IEnumerable).Cast(Of Esprit.IGraphicObject)())
            Catch ex As Exception
            End Try

            ' This is the fallback, reached only when the bulk call failed.
            Dim graphicObjects As New List(Of Esprit.IGraphicObject)
            For Each comGeoBase As EspritGeometryBase.ComGeoBase In comGeoBaseList
                Try
                    graphicObjects.Add(.Add(comGeoBase))
                Catch ex As Exception
                End Try
            Next
            Return AttributesUtilities.CheckAttributes(graphicObjects)
        End With
    End Function
    ''' <summary>
    ''' Adds geometry. Failsafe, ignores duplicate elements when added for a second time.
    ''' </summary>
    ''' <param name="enableUndo">Enables or disables undo</param>
    Public Shared Function AddGeometry(comGeoBaseList As IEnumerable(Of EspritGeometryBase.ComGeoBase),
                                       enableUndo As Boolean) As IEnumerable(Of Esprit.IGraphicObject)
        ' With undo disabled, elements are added directly and no transaction is opened.
        If (enableUndo = False) Then
            Return ComGeometryUtilities.AddGeometry(comGeoBaseList)
        End If

        ' All the additions fall inside one undo transaction, so a single undo in the document
        ' removes the whole batch.
        With EspritManager.Document
            .OpenUndoTransaction()
            Try
                Return ComGeometryUtilities.AddGeometry(comGeoBaseList)
            Finally
                .CloseUndoTransaction(True)
            End Try
        End With
    End Function

    ''' <summary>
    ''' Creates a 3 point arc.
    ''' </summary>
    Public Shared Function Arc3(points As IEnumerable(Of EspritGeometryBase.IComPoint)) As EspritGeometry.ComArc
        ' Count() and every indexed points(n) walk the sequence separately, so a lazy sequence
        ' is evaluated up to four times.
        If (points Is Nothing OrElse
            points.Count() <> 3) Then
            Return Nothing
        End If

        Try
            ' Any exception from GeoUtility.Arc3 becomes Nothing, so callers must check the
            ' result.
            Return CType(GeoUtility.Arc3(points(0), Nothing, points(1), Nothing, points(2), Nothing), EspritGeometry.ComArc)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Creates a 3 point arc.
    ''' </summary>
    Public Shared Function Arc3(point1 As EspritGeometryBase.IComPoint, point2 As EspritGeometryBase.IComPoint, point3 As EspritGeometryBase.IComPoint) As EspritGeometry.ComArc
        Try
            Return CType(GeoUtility.Arc3(point1, Nothing, point2, Nothing, point3, Nothing), EspritGeometry.ComArc)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This overload is unsigned, from 0 to π. The literal 0 fills the ByRef dot product with a
    ''' temporary, and that value is thrown away.
    ''' </summary>
    Public Shared Function AngleBetween(vector1 As EspritGeometryBase.IComVector,
                                        vector2 As EspritGeometryBase.IComVector) As Double
        Return AngleBetween(vector1, vector2, 0)
    End Function

    ''' <summary>
    ''' Gets the angle in radians between vector1 and vector2.
    ''' </summary>
    ''' <remarks>Angle returned is always positive.</remarks>
    Private Shared Function AngleBetween(vector1 As EspritGeometryBase.IComVector,
                                         vector2 As EspritGeometryBase.IComVector,
                                         ByRef returnDotProduct As Double) As Double
        ' The parallel case returns early because the cross product of parallel vectors is
        ' zero and gives no axis to measure around. The test compares the dot product with 1,
        ' so both vectors must be unit length: for (2,0,0) and (1,0,0) the dot product is 2
        ' and the vectors are not seen as parallel.
        If (AreParallel(vector1, vector2, returnDotProduct)) Then
            If (returnDotProduct > 0) Then
                Return 0
            End If
            Return Math.PI
        End If

        ' With the normalised cross product as the axis, the turn from vector1 to vector2 is
        ' always counter-clockwise. The signed overload therefore returns a value between 0
        ' and π. For example, (1,0,0) and (0,-1,0) give the axis (0,0,-1) and the result π/2.
        Dim normalVector As EspritGeometryBase.IComVector = CrossProduct(vector1, vector2, True)
        Return AngleBetween(vector1, vector2, normalVector)
    End Function
    ''' <summary>
    ''' Gets the angle in radians between vector1 and vector2 with respect to given W vector.
    ''' </summary>
    ''' <remarks>
    ''' Angle rotates from vector1 to vector2 according to the "wind rule".<br />
    ''' Angle returned is positive "CCW" or negative "CW" with respect to axis W.
    ''' </remarks>
    Public Shared Function AngleBetween(vector1 As EspritGeometryBase.IComVector,
                                        vector2 As EspritGeometryBase.IComVector,
                                        withResepctToW As EspritGeometryBase.IComVector) As Double
        ' The local frame is U = vector1, V = W × vector1 (normalised) and W = withResepctToW.
        ' The result is the Atan2 of vector2's local Y and X, between -π and π. For example,
        ' vector1 (1,0,0), W (0,0,1) and vector2 (0,-1,0) give V = (0,1,0), local (0,-1) and
        ' the result -π/2. The angle is exact only when vector1 is a unit vector perpendicular
        ' to W.
        Dim vVector As EspritGeometryBase.IComVector = CrossProduct(withResepctToW, vector1, True)
        Dim comMatrix As EspritGeometry.ComMatrix = GetComMatrix(vector1, vVector, withResepctToW)
        Return AngleProjected(vector2, comMatrix)
    End Function

    ''' <returns>
    ''' The angle in radians of the given vector projected on the XY plane.
    ''' </returns>
    ''' <remarks>
    ''' Angle returned is positive "CCW" or negative "CW" with direction of positive Z axis.
    ''' </remarks>
    Public Shared Function AngleProjected(vector As EspritGeometryBase.IComVector) As Double
        ' The Z component is ignored. For example, (1,1,5) gives π/4, and a zero vector gives
        ' Atan2(0,0) = 0.
        Return AngleProjected(vector, ComXYZMatrix)
    End Function
    ''' <returns>
    ''' The angle in radians of the given vector relative to the given matrix.
    ''' </returns>
    ''' <remarks>
    ''' Angle returned has the same negative/positive as the given matrix' W vector.
    ''' </remarks>
    Public Shared Function AngleProjected(vector As EspritGeometryBase.IComVector,
                                          matrix As EspritGeometryBase.IComMatrix) As Double
        ' Only U and V take part, and P is ignored because LocalVector does not subtract the
        ' origin. The result lies between -π and π.
        With LocalVector(vector, matrix)
            Return Math.Atan2(.Y, .X)
        End With
    End Function

    Public Shared Function AreAllCoincident(comArcs As IEnumerable(Of EspritGeometry.ComArc),
                                             Optional ByRef returnNormals As List(Of EspritGeometryBase.IComVector) = Nothing) As Boolean
        ' Any Nothing arc returns False before returnNormals is assigned, so the caller's list
        ' is left as it was. An empty or single-arc sequence returns True.
        If (comArcs.All(Function(item) item IsNot Nothing) = False) Then
            Return False
        End If
        returnNormals = comArcs.Select(
            Function(item)
                Return GetNormal(item)
            End Function).ToList()

        ' Only neighbours are compared, each pair within tolerance of a dot product of 1.
        For count As Integer = 1 To returnNormals.Count() - 1
            If (AreCoincident(returnNormals(count - 1), returnNormals(count)) = False) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Shared Function AreCoincident(featureChain As Esprit.FeatureChain, comVector As EspritGeometryBase.IComVector) As Boolean
        Return AreCoincident(GetWVector(featureChain), comVector)
    End Function
    Public Shared Function AreCoincident(featurePtop As Esprit.FeaturePtop, comVector As EspritGeometryBase.IComVector) As Boolean
        Return AreCoincident(GetWVector(featurePtop), comVector)
    End Function
    ''' <summary>
    ''' A dot product within tolerance of 1 means the same direction; opposite vectors are not
    ''' coincident. Both vectors must be unit length.
    ''' </summary>
    Public Shared Function AreCoincident(vector1 As EspritGeometryBase.IComVector, vector2 As EspritGeometryBase.IComVector) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(GeoUtility.DotProduct(vector1, vector2), 1)
    End Function

#Region "AreOpposing"
    Public Shared Function AreOpposing(vector1 As EspritGeometryBase.IComVector, vector2 As EspritGeometryBase.IComVector) As Boolean
        ' A dot product within tolerance of −1 requires unit vectors pointing in exactly
        ' opposite directions.
        Return SystemToleranceProvider.EqualWithinTolerance(GeoUtility.DotProduct(vector1, vector2), -1)
    End Function
#End Region

    ''' <summary>
    ''' The absolute value accepts both same and opposite directions. Unit vectors are required,
    ''' because the test compares with 1.
    ''' </summary>
    Public Shared Function AreParallel(vector1 As EspritGeometryBase.IComVector, vector2 As EspritGeometryBase.IComVector) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(Math.Abs(GeoUtility.DotProduct(vector1, vector2)), 1)
    End Function
    Public Shared Function AreParallel(vector1 As EspritGeometryBase.IComVector,
                                       vector2 As EspritGeometryBase.IComVector,
                                       ByRef returnDotProduct As Double) As Boolean
        returnDotProduct = GeoUtility.DotProduct(vector1, vector2)
        Return SystemToleranceProvider.EqualWithinTolerance(Math.Abs(returnDotProduct), 1)
    End Function
    ''' <summary>
    ''' Calls with two arguments bind to the dot-product overload with no optional parameter.
    ''' This overload is reached only when a vector variable is passed for returnCrossProduct.
    ''' The cross-product magnitude grows with both vector lengths, so the zero test is only
    ''' comparable to the dot-product test for unit vectors.
    ''' </summary>
    Public Shared Function AreParallel(vector1 As EspritGeometryBase.IComVector,
                                       vector2 As EspritGeometryBase.IComVector,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector = Nothing) As Boolean
        returnCrossProduct = GeoUtility.CrossProduct(vector1, vector2)
        Return SystemToleranceProvider.EqualWithinTolerance(Magnitude(returnCrossProduct), 0)
    End Function

    ''' <summary>
    ''' Only two arguments are forwarded, so this uses the dot-product test, and both the arc
    ''' normal and W must be unit vectors.
    ''' </summary>
    Public Shared Function AreParallel(comArc As EspritGeometryBase.IComArc,
                                       comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return AreParallel(GetNormal(comArc), comMatrix.W)
    End Function
    ''' <summary>
    ''' Passing returnCrossProduct, even when it is Nothing, selects the cross-product test
    ''' instead of the dot-product test.
    ''' </summary>
    Public Shared Function AreParallel(comArc As EspritGeometryBase.IComArc,
                                       comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector = Nothing) As Boolean
        Return AreParallel(GetNormal(comArc), comMatrix.W, returnCrossProduct)
    End Function

    Public Shared Function AreParallel(comCircle As EspritGeometryBase.IComCircle, comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return AreParallel(GetNormal(comCircle), comMatrix.W)
    End Function
    Public Shared Function AreParallel(comCircle As EspritGeometryBase.IComCircle,
                                       comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector = Nothing) As Boolean
        Return AreParallel(GetNormal(comCircle), comMatrix.W, returnCrossProduct)
    End Function

    ''' <summary>
    ''' A call with two arguments binds here with returnCrossProduct omitted, because the Double
    ''' overload below needs three arguments. Passing a vector variable goes to the
    ''' cross-product test.
    ''' </summary>
    Public Shared Function AreParallel(featureChain As Esprit.FeatureChain,
                                       comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector = Nothing) As Boolean
        Return AreParallel(GetWVector(featureChain), comMatrix.W, returnCrossProduct)
    End Function
    Public Shared Function AreParallel(featureChain As Esprit.FeatureChain,
                                       comMatrix As EspritGeometryBase.IComMatrix,
                                       ByRef returnDotProduct As Double) As Boolean
        Return AreParallel(GetWVector(featureChain), comMatrix.W, returnDotProduct)
    End Function

    Public Shared Function AreParallel(featurePtop As Esprit.FeaturePtop,
                                       comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector = Nothing) As Boolean
        Return AreParallel(GetWVector(featurePtop), comMatrix.W, returnCrossProduct)
    End Function
    Public Shared Function AreParallel(featurePtop As Esprit.FeaturePtop,
                                       comMatrix As EspritGeometryBase.IComMatrix,
                                       ByRef returnDotProduct As Double) As Boolean
        Return AreParallel(GetWVector(featurePtop), comMatrix.W, returnDotProduct)
    End Function

    Public Shared Function AreParallel(comMatrix1 As EspritGeometryBase.IComMatrix,
                                       comMatrix2 As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector = Nothing) As Boolean
        Return AreParallel(comMatrix1.W, comMatrix2.W, returnCrossProduct)
    End Function

    ''' <summary>
    ''' The raw dot product is compared with 0, so for long vectors a small angular deviation
    ''' can exceed the tolerance.
    ''' </summary>
    Public Shared Function ArePerpendicular(vector1 As EspritGeometryBase.IComVector,
                                            vector2 As EspritGeometryBase.IComVector) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(GeoUtility.DotProduct(vector1, vector2), 0)
    End Function
    Public Shared Function ArePerpendicular(vector1 As EspritGeometryBase.IComVector,
                                            vector2 As EspritGeometryBase.IComVector,
                                            ByRef returnAngleBetween As Double) As Boolean
        ' AngleBetween fills dotProduct through AreParallel, so one DotProduct call serves
        ' both the angle and the perpendicular test.
        Dim dotProduct As Double
        returnAngleBetween = AngleBetween(vector1, vector2, dotProduct)
        Return SystemToleranceProvider.EqualWithinTolerance(dotProduct, 0)
    End Function
    ''' <summary>
    ''' The averaged components go through GetComVector, which normalises by default, so the
    ''' result is a direction of length 1 and not the mean length. For example, (1,0,0) and
    ''' (0,1,0) average to (0.5,0.5,0) and return (0.707,0.707,0). Vectors that cancel out
    ''' return the zero vector. An empty sequence makes Average throw InvalidOperationException.
    ''' The sequence is enumerated three times.
    ''' </summary>
    Public Shared Function AverageVector(vectors As IEnumerable(Of EspritGeometryBase.IComVector)) As EspritGeometry.ComVector
        Return GetComVector(vectors.Select(Function(vector) vector.X).Average(),
                            vectors.Select(Function(vector) vector.Y).Average(),
                            vectors.Select(Function(vector) vector.Z).Average())
    End Function

    ''' <summary>
    ''' Calculates a 3 point circle from three given points.
    ''' </summary>
    Public Shared Function Circle3(point1 As EspritGeometryBase.IComPoint, point2 As EspritGeometryBase.IComPoint, point3 As EspritGeometryBase.IComPoint) As EspritGeometry.ComCircle
        Try
            ' As with Arc3, a failing GeoUtility call returns Nothing and no exception reaches
            ' the caller.
            Return CType(GeoUtility.Circle3(point1, Nothing, point2, Nothing, point3, Nothing), EspritGeometry.ComCircle)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region "Clone"
#Region "ComGeoBase"
    '''<returns>Returns any inheriting COM object cast as the exact same object.</returns>
    Public Shared Function Clone(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T) As T
        ' The clone is cast back to T so callers keep the concrete COM type.
        Return CType(comGeoBaseObject.Clone(), T)
    End Function
#End Region
#End Region ' Clone

#Region "Combine Boxes"
    ''' <returns>
    ''' An array containing two combined corners [0] minima and [1] maxima.
    ''' </returns>
    Public Shared Function CombineBoxes(boxes As IEnumerable(Of EspritGeometryBase.IComPoint())) As EspritGeometry.ComPoint()
        ' Index 0 of each box is taken as its minimum, and every later index as a maximum.
        ' When the boxes come from a lazy Select, each of the six Min/Max calls evaluates
        ' every box again. An empty sequence makes Min throw InvalidOperationException. For
        ' example, boxes [(0,0,0),(1,1,1)] and [(-2,0.5,0),(0.5,3,0.5)] combine to (-2,0,0)
        ' and (1,3,1).
        Dim minima As IEnumerable(Of EspritGeometryBase.IComPoint) = boxes.SelectMany(Function(item) item.Take(1))
        Dim maxima As IEnumerable(Of EspritGeometryBase.IComPoint) = boxes.SelectMany(Function(item) item.Skip(1))
        Dim minimum_X As Double = minima.Select(Function(item) item.X).Min()
        Dim minimum_Y As Double = minima.Select(Function(item) item.Y).Min()
        Dim minimum_Z As Double = minima.Select(Function(item) item.Z).Min()
        Dim maximum_X As Double = maxima.Select(Function(item) item.X).Max()
        Dim maximum_Y As Double = maxima.Select(Function(item) item.Y).Max()
        Dim maximum_Z As Double = maxima.Select(Function(item) item.Z).Max()

        Return New EspritGeometry.ComPoint() {
            GetComPoint(minimum_X, minimum_Y, minimum_Z),
            GetComPoint(maximum_X, maximum_Y, maximum_Z)
        }
    End Function

    ''' <returns>
    ''' An array containing two combined corners [0] minima and [1] maxima.
    ''' </returns>
    Public Shared Function CombineBoxesXY(boxes As IEnumerable(Of EspritGeometryBase.IComPoint())) As EspritGeometry.ComPoint()
        ' Both returned corners get Z = 0, so the result is the XY footprint whatever the
        ' heights of the boxes.
        Dim minima As IEnumerable(Of EspritGeometryBase.IComPoint) = boxes.SelectMany(Function(item) item.Take(1))
        Dim maxima As IEnumerable(Of EspritGeometryBase.IComPoint) = boxes.SelectMany(Function(item) item.Skip(1))
        Dim minimum_X As Double = minima.Select(Function(item) item.X).Min()
        Dim minimum_Y As Double = minima.Select(Function(item) item.Y).Min()
        Dim maximum_X As Double = maxima.Select(Function(item) item.X).Max()
        Dim maximum_Y As Double = maxima.Select(Function(item) item.Y).Max()

        Return New EspritGeometry.ComPoint() {
            GetComPoint(minimum_X, minimum_Y, 0),
            GetComPoint(maximum_X, maximum_Y, 0)
        }
    End Function
#End Region

#Region "CreateBox: geometric routines"
    ''' <param name="p">Coordinate first dimension then second dimension</param>
    Private Shared Function CreateBox(p(,,) As EspritGeometry.ComPoint,
                                      Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        ' Corner p(i, j, k) takes its X from corner i, its Y from corner j and its Z from
        ' corner k, where 0 is the first corner and 1 the second. Row 0 holds the four edges
        ' running along X, row 1 the four along Y and row 2 the four along Z. A row is built
        ' only when the box has extent along that axis at the default system tolerance.
        ' Otherwise the box is flagged as flat and the row stays Nothing.
        Dim sidesSegments(2, 3) As EspritGeometry.ComSegment

        If ((CType(p(0, 0, 0), EspritGeometryBase.IComPoint).IsSameTolerance(p(1, 0, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) = False)) Then
            sidesSegments(0, 0) = ComGeometryUtilities.GetComSegment(p(0, 0, 0), p(1, 0, 0))
            sidesSegments(0, 1) = ComGeometryUtilities.GetComSegment(p(0, 1, 0), p(1, 1, 0))
            sidesSegments(0, 2) = ComGeometryUtilities.GetComSegment(p(0, 1, 1), p(1, 1, 1))
            sidesSegments(0, 3) = ComGeometryUtilities.GetComSegment(p(0, 0, 1), p(1, 0, 1))
        Else
            ' This code only ever sets the flag to True and never resets it. A caller's
            ' variable must therefore start False, or a full box will be reported as a
            ' rectangle.
            returnIsRectangle = True
        End If

        If ((CType(p(0, 0, 0), EspritGeometryBase.IComPoint).IsSameTolerance(p(0, 1, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) = False)) Then
            sidesSegments(1, 0) = ComGeometryUtilities.GetComSegment(p(0, 0, 0), p(0, 1, 0))
            sidesSegments(1, 1) = ComGeometryUtilities.GetComSegment(p(0, 0, 1), p(0, 1, 1))
            sidesSegments(1, 2) = ComGeometryUtilities.GetComSegment(p(1, 0, 1), p(1, 1, 1))
            sidesSegments(1, 3) = ComGeometryUtilities.GetComSegment(p(1, 0, 0), p(1, 1, 0))
        Else
            returnIsRectangle = True
        End If

        If ((CType(p(0, 0, 0), EspritGeometryBase.IComPoint).IsSameTolerance(p(0, 0, 1), SystemToleranceProvider.DefaultSystemTolerance.Value) = False)) Then
            sidesSegments(2, 0) = ComGeometryUtilities.GetComSegment(p(0, 0, 0), p(0, 0, 1))
            sidesSegments(2, 1) = ComGeometryUtilities.GetComSegment(p(1, 0, 0), p(1, 0, 1))
            sidesSegments(2, 2) = ComGeometryUtilities.GetComSegment(p(1, 1, 0), p(1, 1, 1))
            sidesSegments(2, 3) = ComGeometryUtilities.GetComSegment(p(0, 1, 0), p(0, 1, 1))
        Else
            returnIsRectangle = True
        End If

        ' Condense if boolean was passed
        If (returnIsRectangle = True) Then
            ' One flat axis leaves its own row of edges empty and makes the other two rows
            ' hold each edge twice. For example, with X flat, edges 0 and 1 of the Z row
            ' coincide, so edge 3 is moved into slot 1. After the ReDim each remaining row
            ' keeps two distinct edges, which are the four sides of the rectangle. The ElseIf
            ' chain handles only the first flat axis it finds.
            If (sidesSegments(0, 0) Is Nothing) Then
                sidesSegments(2, 1) = sidesSegments(2, 3)
            ElseIf (sidesSegments(1, 0) Is Nothing) Then
                sidesSegments(0, 1) = sidesSegments(0, 3)
            ElseIf (sidesSegments(2, 0) Is Nothing) Then
                sidesSegments(1, 1) = sidesSegments(1, 3)
            End If
            ' ReDim Preserve may change only the last dimension, which is why each row is cut
            ' from four slots to two instead of dropping the empty row.
            ReDim Preserve sidesSegments(2, 1)
        End If

        Return sidesSegments
    End Function

    ''' <param name="p">Coordinate first dimension then second dimension</param>
    Private Shared Function CreateBox(p(,,) As EspritGeometry.ComPoint,
                                      ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                      Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        returnSideCenters = New List(Of EspritGeometry.ComPoint)
        Dim sidesSegments(2, 3) As EspritGeometry.ComSegment

        If ((CType(p(0, 0, 0), EspritGeometryBase.IComPoint).IsSameTolerance(p(1, 0, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) = False)) Then
            sidesSegments(0, 0) = ComGeometryUtilities.GetComSegment(p(0, 0, 0), p(1, 0, 0))
            sidesSegments(0, 1) = ComGeometryUtilities.GetComSegment(p(0, 1, 0), p(1, 1, 0))
            sidesSegments(0, 2) = ComGeometryUtilities.GetComSegment(p(0, 1, 1), p(1, 1, 1))
            sidesSegments(0, 3) = ComGeometryUtilities.GetComSegment(p(0, 0, 1), p(1, 0, 1))
        Else
            returnIsRectangle = True
        End If

        If ((CType(p(0, 0, 0), EspritGeometryBase.IComPoint).IsSameTolerance(p(0, 1, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) = False)) Then
            sidesSegments(1, 0) = ComGeometryUtilities.GetComSegment(p(0, 0, 0), p(0, 1, 0))
            sidesSegments(1, 1) = ComGeometryUtilities.GetComSegment(p(0, 0, 1), p(0, 1, 1))
            sidesSegments(1, 2) = ComGeometryUtilities.GetComSegment(p(1, 0, 1), p(1, 1, 1))
            sidesSegments(1, 3) = ComGeometryUtilities.GetComSegment(p(1, 0, 0), p(1, 1, 0))
        Else
            returnIsRectangle = True
        End If

        If ((CType(p(0, 0, 0), EspritGeometryBase.IComPoint).IsSameTolerance(p(0, 0, 1), SystemToleranceProvider.DefaultSystemTolerance.Value) = False)) Then
            sidesSegments(2, 0) = ComGeometryUtilities.GetComSegment(p(0, 0, 0), p(0, 0, 1))
            sidesSegments(2, 1) = ComGeometryUtilities.GetComSegment(p(1, 0, 0), p(1, 0, 1))
            sidesSegments(2, 2) = ComGeometryUtilities.GetComSegment(p(1, 1, 0), p(1, 1, 1))
            sidesSegments(2, 3) = ComGeometryUtilities.GetComSegment(p(0, 1, 0), p(0, 1, 1))
        Else
            returnIsRectangle = True
        End If

        ' Condense if boolean was passed
        If (returnIsRectangle = True) Then
            If (sidesSegments(0, 0) Is Nothing) Then
                sidesSegments(2, 1) = sidesSegments(2, 3)
            ElseIf (sidesSegments(1, 0) Is Nothing) Then
                sidesSegments(0, 1) = sidesSegments(0, 3)
            ElseIf (sidesSegments(2, 0) Is Nothing) Then
                sidesSegments(1, 1) = sidesSegments(1, 3)
            End If
            ReDim Preserve sidesSegments(2, 1)
            ' A flat box has a single face, and the midpoint of its opposite corners is that
            ' face's centre. For example, corners (0,0,0) and (4,2,0) give the centre (2,1,0).
            returnSideCenters.Add(ComGeometryUtilities.FindHalfWayPointBetween(p(0, 0, 0), p(1, 1, 1)))

        Else
            With returnSideCenters ' Add the centers of all sides
                ' The six face centres come in this order: the face at corner0's X, then
                ' corner1's X, corner0's Y, corner1's Y, corner0's Z and corner1's Z. They
                ' follow the corner order, not minima and maxima, so the first entry is the
                ' low face only when corner0 is the lower corner.
                .Add(ComGeometryUtilities.FindHalfWayPointBetween(p(0, 0, 0), p(0, 1, 1)))
                .Add(ComGeometryUtilities.FindHalfWayPointBetween(p(1, 0, 0), p(1, 1, 1)))
                .Add(ComGeometryUtilities.FindHalfWayPointBetween(p(0, 0, 0), p(1, 0, 1)))
                .Add(ComGeometryUtilities.FindHalfWayPointBetween(p(0, 1, 0), p(1, 1, 1)))
                .Add(ComGeometryUtilities.FindHalfWayPointBetween(p(0, 0, 0), p(1, 1, 0)))
                .Add(ComGeometryUtilities.FindHalfWayPointBetween(p(0, 0, 1), p(1, 1, 1)))
            End With
        End If

        Return sidesSegments
    End Function

    ''' <summary>
    ''' Creates a box (ComPoint corners[2]) from given corners. (Always orthogonal and un-rotated)
    ''' </summary>
    ''' <param name="corner0">First corner</param>
    ''' <param name="corner1">Last corner</param>
    ''' <returns>2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD</returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)</remarks>
    Public Shared Function CreateBox(corner0 As EspritGeometryBase.IComPoint,
                                     corner1 As EspritGeometryBase.IComPoint,
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        ' The corners need not be the minimum and maximum; the eight box points combine each
        ' axis value of both corners. For example, (0,0,0) and (2,1,0) share Z, so the result
        ' is a rectangle with rows 0 and 1 filled and row 2 Nothing.
        Dim x(1), y(1), z(1) As Double
        corner0.GetXyz(x(0), y(0), z(0)) : corner1.GetXyz(x(1), y(1), z(1))

        Dim p(1, 1, 1) As EspritGeometry.ComPoint
        For xCount As Integer = 0 To 1
            For yCount As Integer = 0 To 1
                For zCount As Integer = 0 To 1
                    ' Each of the eight box points combines one X, one Y and one Z taken from
                    ' either corner.
                    p(xCount, yCount, zCount) = GetComPoint(x(xCount), y(yCount), z(zCount))
                Next
            Next
        Next

        Return CreateBox(p, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a box (ComPoint corners[2]) from given corners. (Always orthogonal and un-rotated)
    ''' </summary>
    ''' <param name="corner0">First corner</param>
    ''' <param name="corner1">Last corner</param>
    ''' <param name="returnSideCenters">Centers of all sides</param>
    ''' <returns>2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD</returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)</remarks>
    Public Shared Function CreateBox(corner0 As EspritGeometryBase.IComPoint,
                                     corner1 As EspritGeometryBase.IComPoint,
                                     ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(1), y(1), z(1) As Double
        corner0.GetXyz(x(0), y(0), z(0)) : corner1.GetXyz(x(1), y(1), z(1))

        Dim p(1, 1, 1) As EspritGeometry.ComPoint
        For xCount As Integer = 0 To 1
            For yCount As Integer = 0 To 1
                For zCount As Integer = 0 To 1
                    p(xCount, yCount, zCount) = GetComPoint(x(xCount), y(yCount), z(zCount))
                Next
            Next
        Next

        Return CreateBox(p, returnSideCenters, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a box (ComPoint corners[2]) from given corners and a given matrix.
    ''' </summary>
    ''' <param name="x">  x coordinates of both corners.</param>
    ''' <param name="y">  y coordinates of both corners.</param>
    ''' <param name="z">  z coordinates of both corners.</param>
    ''' <returns>
    ''' 2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD
    ''' </returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)
    ''' </remarks>
    Private Shared Function CreateBox(x() As Double,
                                      y() As Double,
                                      z() As Double,
                                      ByRef matrix As EspritGeometryBase.IComMatrix,
                                      Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        ' The parameter is ByRef, so when Nothing is passed the caller's variable is left
        ' pointing at the shared ComXYZMatrix. Mutating it afterwards would change that shared
        ' instance.
        If (matrix Is Nothing) Then
            matrix = ComGeometryUtilities.ComXYZMatrix
        End If

        Dim p(1, 1, 1) As EspritGeometry.ComPoint
        For xCount As Integer = 0 To 1
            For yCount As Integer = 0 To 1
                For zCount As Integer = 0 To 1
                    p(xCount, yCount, zCount) = GetComPoint(x(xCount), y(yCount), z(zCount))
                    ' Each local corner is placed by the plane matrix, so the box follows the
                    ' plane's origin and rotation. The flatness tests in the core CreateBox
                    ' then run on these placed points.
                    CType(p(xCount, yCount, zCount), EspritGeometryBase.IManipulation).
                        ManipulateByMatrix(matrix, False)
                Next
            Next
        Next

        Return CreateBox(p, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a box (ComPoint corners[2]) from given corners and a given matrix.
    ''' </summary>
    ''' <param name="x">  x coordinates of both corners.</param>
    ''' <param name="y">  y coordinates of both corners.</param>
    ''' <param name="z">  z coordinates of both corners.</param>
    ''' <returns>2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD</returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)
    ''' </remarks>
    Private Shared Function CreateBox(x() As Double, y() As Double, z() As Double,
                                      ByRef matrix As EspritGeometryBase.IComMatrix,
                                      ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                      Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        If (matrix Is Nothing) Then
            matrix = ComGeometryUtilities.ComXYZMatrix
        End If

        Dim p(1, 1, 1) As EspritGeometry.ComPoint
        For xCount As Integer = 0 To 1
            For yCount As Integer = 0 To 1
                For zCount As Integer = 0 To 1
                    p(xCount, yCount, zCount) = GetComPoint(x(xCount), y(yCount), z(zCount))
                    CType(p(xCount, yCount, zCount), EspritGeometryBase.IManipulation).ManipulateByMatrix(matrix, False)
                Next
            Next
        Next

        Return CreateBox(p, returnSideCenters, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Builds a geometric box from given corners incorporating the given matrix.
    ''' </summary>
    ''' <param name="corner0">First corner.</param>
    ''' <param name="corner1">Last corner.</param>
    ''' <returns>2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD</returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)
    ''' </remarks>
    Public Shared Function CreateBox(corner0 As EspritGeometryBase.IComPoint,
                                     corner1 As EspritGeometryBase.IComPoint,
                                     ByRef matrix As EspritGeometryBase.IComMatrix,
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(1), y(1), z(1) As Double
        ' The world corners are first expressed in the plane's local axes and then placed back
        ' through the matrix. The box edges therefore run along U, V and W, not along the
        ' world axes.
        PlaneUtilities.GetXYZLocal(corner0, matrix, x(0), y(0), z(0))
        PlaneUtilities.GetXYZLocal(corner1, matrix, x(1), y(1), z(1))

        Return CreateBox(x, y, z, matrix, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Builds a geometric box from given corners incorporating the given matrix.
    ''' </summary>
    ''' <param name="corner0">First corner.</param>
    ''' <param name="corner1">Last corner.</param>
    ''' <param name="returnSideCenters">Centers of all sides</param>
    ''' <returns>2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD</returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)
    ''' </remarks>
    Public Shared Function CreateBox(corner0 As EspritGeometryBase.IComPoint,
                                     corner1 As EspritGeometryBase.IComPoint,
                                     ByRef matrix As EspritGeometryBase.IComMatrix,
                                     ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(1), y(1), z(1) As Double
        PlaneUtilities.GetXYZLocal(corner0, matrix, x(0), y(0), z(0))
        PlaneUtilities.GetXYZLocal(corner1, matrix, x(1), y(1), z(1))

        Return CreateBox(x, y, z, matrix, returnSideCenters, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a box (ComPoint corners[2]) from given corners. (Always orthogonal but possibly rotated)
    ''' </summary>
    ''' <param name="localCorner0">First corner in local space for given matrix.</param>
    ''' <param name="localCorner1">Last corner in local space for given matrix.</param>
    ''' <param name="matrix">Plane matrix to locate its box.</param>
    ''' <returns>2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD</returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)</remarks>
    Public Shared Function CreateBoxLocal(localCorner0 As EspritGeometryBase.IComPoint,
                                          localCorner1 As EspritGeometryBase.IComPoint,
                                          ByRef matrix As EspritGeometryBase.IComMatrix,
                                          Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        ' The corners are already local coordinates, so they go straight to the matrix
        ' placement without a world-to-local step. A Nothing matrix makes the caller's
        ' variable the shared XYZ matrix.
        Dim x(1), y(1), z(1) As Double
        localCorner0.GetXyz(x(0), y(0), z(0))
        localCorner1.GetXyz(x(1), y(1), z(1))

        Return CreateBox(x, y, z, matrix, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a box (ComPoint corners[2]) from given corners. (Always orthogonal but possibly rotated)
    ''' </summary>
    ''' <param name="localCorner0">First corner in local space for given matrix.</param>
    ''' <param name="localCorner1">Last corner in local space for given matrix.</param>
    ''' <param name="returnSideCenters">Centers of all sides</param>
    ''' <param name="matrix">Plane matrix to locate its box.</param>
    ''' <returns>2 dimensions containing the X Y Z coordinate for 8 sides' 2 corners or WHD</returns>
    ''' <remarks>
    ''' BEWARE: When not rectangle boolean New ComSegment(2, 3)<br />
    ''' When the box is a rectangle, boolean is used to reduce the parameter New ComSegment(2, 1)
    ''' </remarks>
    Public Shared Function CreateBoxLocal(localCorner0 As EspritGeometryBase.IComPoint,
                                          localCorner1 As EspritGeometryBase.IComPoint,
                                          ByRef matrix As EspritGeometryBase.IComMatrix,
                                          ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                          Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(1), y(1), z(1) As Double
        localCorner0.GetXyz(x(0), y(0), z(0))
        localCorner1.GetXyz(x(1), y(1), z(1))

        Return CreateBox(x, y, z, matrix, returnSideCenters, returnIsRectangle)
    End Function
#End Region

#Region "Distance2Points overloads"
    ''' <returns>
    ''' The distance between 2 points, corresponding to the actual length.
    ''' </returns>
    Public Shared Function Distance2Points(point1 As EspritGeometryBase.IComPoint,
                                           point2 As EspritGeometryBase.IComPoint) As Double
        ' This is the straight 3D length. For example, (0,0,0) to (3,4,12) gives 13.
        With point2
            Dim xDistance As Double = .X - point1.X
            Dim yDistance As Double = .Y - point1.Y
            Dim zDistance As Double = .Z - point1.Z
            Return Math.Sqrt(xDistance * xDistance + yDistance * yDistance + zDistance * zDistance)
        End With
    End Function

    ''' <param name="returnDeltaDistances">X diff[0], Y diff[1], Z diff[2]</param>
    ''' <returns>
    ''' The distance between 2 points, corresponding to the actual length.
    ''' </returns>
    Public Shared Function Distance2Points(point1 As EspritGeometryBase.IComPoint,
                                           point2 As EspritGeometryBase.IComPoint,
                                           ByRef returnDeltaDistances() As Double) As Double
        With point2
            Dim xDistance As Double = .X - point1.X
            Dim yDistance As Double = .Y - point1.Y
            Dim zDistance As Double = .Z - point1.Z
            returnDeltaDistances = New Double() {xDistance, yDistance, zDistance}

            Return Math.Sqrt(xDistance * xDistance + yDistance * yDistance + zDistance * zDistance)
        End With
    End Function

    ''' <param name="returnDeltaDistances">X diff[0], Y diff[1], Z diff[2]</param>
    ''' <param name="returnProjectedDistances">XY projected distance[0], YZ projected distance[1], ZX projected distance[2]</param>
    ''' <returns>
    ''' The distance between 2 points, corresponding to the actual length.
    ''' </returns>
    Public Shared Function Distance2Points(point1 As EspritGeometryBase.IComPoint,
                                           point2 As EspritGeometryBase.IComPoint,
                                           ByRef returnDeltaDistances() As Double,
                                           ByRef returnProjectedDistances() As Double) As Double
        With point2
            Dim xDistance As Double = .X - point1.X
            Dim yDistance As Double = .Y - point1.Y
            Dim zDistance As Double = .Z - point1.Z
            returnDeltaDistances = New Double() {xDistance, yDistance, zDistance}
            ' The projected lengths are in the order XY, YZ, ZX. For example, deltas (3,4,12)
            ' give 5, √160 ≈ 12.649 and √153 ≈ 12.369.
            returnProjectedDistances = New Double() {Math.Sqrt(xDistance * xDistance + yDistance * yDistance),
                                                     Math.Sqrt(yDistance * yDistance + zDistance * zDistance),
                                                     Math.Sqrt(zDistance * zDistance + xDistance * xDistance)}
            Return Math.Sqrt(xDistance * xDistance + yDistance * yDistance + zDistance * zDistance)
        End With
    End Function

    ''' <returns>
    ''' The length of a segment between 2 given points.
    ''' </returns>
    Public Shared Function DistanceAlongSegmentBetween(point1 As EspritGeometryBase.IComPoint,
                                                       point2 As EspritGeometryBase.IComPoint,
                                                       Optional ByRef returnSegment As EspritGeometry.ComSegment = Nothing) As Double
        ' The result is the same length as Distance2Points. A new segment is created for each
        ' call and handed back through returnSegment.
        returnSegment = GetComSegment(point1, point2)
        Return returnSegment.Length
    End Function
#End Region

    ''' <returns>
    ''' A point in the middle of 2 given points.
    ''' </returns>
    Public Shared Function FindHalfWayPointBetween(point1 As EspritGeometryBase.IComPoint,
                                                   point2 As EspritGeometryBase.IComPoint) As EspritGeometry.ComPoint
        ' This is the mean of each coordinate; (0,0,0) and (4,2,6) give (2,1,3).
        With point1
            Dim x As Double = (.X + point2.X) / 2
            Dim y As Double = (.Y + point2.Y) / 2
            Dim z As Double = (.Z + point2.Z) / 2
            Return GetComPoint(x, y, z)
        End With
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the V becoming U, W becoming V and U becoming W.
    ''' </summary>
    Public Shared Function FlipUtoVtoW(matrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComMatrix
        ' The old V becomes U, W becomes V and U becomes W. This is a cyclic swap, so a
        ' right-handed frame stays right-handed.
        With matrix
            Return GetComMatrix(.P, .V, .W, .U)
        End With
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the W becoming U, U becoming V and V becoming W.
    ''' </summary>
    Public Shared Function FlipWtoVtoU(matrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComMatrix
        ' This is the reverse cyclic swap; applying it after FlipUtoVtoW restores the original
        ' axis order.
        With matrix
            Return GetComMatrix(.P, .W, .U, .V)
        End With
    End Function

    ''' <returns>
    ''' The vector resulting from the arc' center to its mid point.
    ''' </returns>
    Public Shared Function GetBisector(arc As EspritGeometryBase.IComArc) As EspritGeometry.ComVector
        With arc
            ' The result is the unit vector from the centre to the arc's middle snap point. An
            ' arc from 0 to π/2 in the XY plane gives (0.707,0.707,0).
            Return GetComVector(.CenterPoint, .SnapPoint(EspritGeometryBase.geoSnapType.geoMiddle), True)
        End With
    End Function

    ''' <returns>
    ''' The vector resulting from 2 vectors lying in the same space (2D or 3D).
    ''' </returns>
    Public Shared Function GetBisector(vector1 As EspritGeometryBase.IComVector,
                                       vector2 As EspritGeometryBase.IComVector) As EspritGeometry.ComVector
        Dim bisectorVector As EspritGeometry.ComVector
        ' Both vectors are reduced to unit length before averaging so that the longer one does
        ' not pull the bisector toward itself. For example, (2,0,0) and (0,5,0) give
        ' (0.707,0.707,0). Opposite vectors average to zero, and the zero vector is returned
        ' unchanged.
        Dim unitVectors() As EspritGeometry.ComVector = New EspritGeometry.ComVector() {GetUnitVector(vector1), GetUnitVector(vector2)}
        With unitVectors(0)
            bisectorVector = GetComVector((.X + unitVectors(1).X) / 2,
                                          (.Y + unitVectors(1).Y) / 2,
                                          (.Z + unitVectors(1).Z) / 2,
                                          True)
        End With

        TryNormalize(bisectorVector)
        Return bisectorVector
    End Function

    ''' <returns>
    ''' Bounding box (minima and maxima) for the given element with all its vertices.
    ''' </returns>
    Public Shared Function GetBoundingBox(element As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint()
        ' The Box call fills index 0 with the minimum corner and index 1 with the maximum,
        ' which is the layout CombineBoxes and IsInsideBox expect.
        Dim box(1) As EspritGeometryBase.IComPoint
        element.Box(box(0), box(1))
        Return box
    End Function
    ''' <returns>
    ''' Bounding box (minima[0] and maxima[1]) for an unlimited collection of geometry with all its vertices.
    ''' </returns>
    ''' <remarks>
    ''' To obtain a bounding box with XY values only, apply BoundingBoxExtensions.XY() on this method's returned values.
    ''' </remarks>
    Public Shared Function GetBoundingBox(geometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded)) As EspritGeometry.ComPoint()
        ' Each element's Box call runs lazily inside CombineBoxes, once for each of its six
        ' aggregates. An empty geometry sequence throws there.
        Return CombineBoxes(geometry.Select(Function(element) GetBoundingBox(element)))
    End Function

#Region "ComArc"
    ''' <summary>
    ''' Creates an ESPRIT COM arc.
    ''' </summary>
    Public Shared Function GetComArc(center As EspritGeometryBase.IComPoint,
                                     radius As Double,
                                     startAngle As Double, endAngle As Double,
                                     Optional uVector As EspritGeometryBase.IComVector = Nothing,
                                     Optional vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComArc
        ' When only uVector is given, V still defaults to world Y. A U that is not
        ' perpendicular to Y therefore needs its own vVector.
        If (uVector Is Nothing) Then uVector = ComGeometryUtilities.ComXVector
        If (vVector Is Nothing) Then vVector = ComGeometryUtilities.ComYVector
        Dim arc As EspritGeometry.ComArc = New EspritGeometry.ComArcClass()
        With arc
            .CenterPoint = center
            .Radius = radius
            .StartAngle = startAngle
            .EndAngle = endAngle
            .U = uVector
            .V = vVector
        End With
        Return arc
    End Function
#End Region

#Region "ComCircle"
    ''' <summary>
    ''' Creates a COM circle.
    ''' </summary>
    Public Shared Function GetComCircle(center As EspritGeometryBase.IComPoint,
                                        radius As Double,
                                        Optional uVector As EspritGeometryBase.IComVector = Nothing,
                                        Optional vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComCircle
        If (uVector Is Nothing) Then uVector = ComGeometryUtilities.ComXVector
        If (vVector Is Nothing) Then vVector = ComGeometryUtilities.ComYVector
        Dim circle As EspritGeometry.ComCircle = New EspritGeometry.ComCircleClass()
        With circle
            .CenterPoint = center
            .Radius = radius
            .U = uVector
            .V = vVector
        End With
        Return circle
    End Function
#End Region

#Region "ComComplexArc"
    ''' <summary>
    ''' Creates an ESPRIT COM complex arc.
    ''' </summary>
    Public Shared Function GetComComplexArc(center As EspritGeometryBase.IComPoint,
                                            majorRadius As Double,
                                            startAngle As Double, endAngle As Double,
                                            Optional deltaZ As Double = 0,
                                            Optional minorRadius As Double = 0,
                                            Optional uVector As EspritGeometryBase.IComVector = Nothing,
                                            Optional vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComComplexArc
        ' A minor radius of 0 makes both radii equal; any other value, including a negative
        ' one, is used as given.
        If (minorRadius = 0) Then minorRadius = majorRadius
        If (uVector Is Nothing) Then uVector = ComGeometryUtilities.ComXVector
        If (vVector Is Nothing) Then vVector = ComGeometryUtilities.ComYVector
        Dim complexArc As EspritGeometry.ComComplexArc = New EspritGeometry.ComComplexArcClass()
        With complexArc
            .CenterPoint = center
            .DeltaZ = deltaZ
            .MajorRadius = majorRadius
            .MinorRadius = minorRadius
            .StartParameter = startAngle
            .EndParameter = endAngle
            .U = uVector
            .V = vVector
        End With
        Return complexArc
    End Function
#End Region

#Region "ComEllipse"
    ''' <summary>
    ''' Creates an ESPRIT COM ellipse.
    ''' </summary>
    Public Shared Function GetComEllipse(center As EspritGeometryBase.IComPoint,
                                         majorRadius As Double,
                                         Optional minorRadius As Double = 0,
                                         Optional uVector As EspritGeometryBase.IComVector = Nothing,
                                         Optional vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComEllipse
        ' This is the same rule as for the complex arc: 0 means a circular ellipse with equal
        ' radii.
        If (minorRadius = 0) Then minorRadius = majorRadius
        If (uVector Is Nothing) Then uVector = ComGeometryUtilities.ComXVector
        If (vVector Is Nothing) Then vVector = ComGeometryUtilities.ComYVector
        Dim ellipse As EspritGeometry.ComEllipse = New EspritGeometry.ComEllipseClass()
        With ellipse
            .CenterPoint = center
            .MajorRadius = majorRadius
            .MinorRadius = minorRadius
            .U = uVector
            .V = vVector
        End With
        Return ellipse
    End Function
#End Region

#Region "ComEllipseArc"
    ''' <summary>
    ''' Creates an ESPRIT COM ellipse arc.
    ''' </summary>
    Public Shared Function GetComEllipseArc(center As EspritGeometryBase.IComPoint,
                                            majorRadius As Double,
                                            startAngle As Double, endAngle As Double,
                                            Optional deltaZ As Double = 0,
                                            Optional minorRadius As Double = 0,
                                            Optional uVector As EspritGeometryBase.IComVector = Nothing,
                                            Optional vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComEllipseArc
        ' 0 again means equal radii. The variable name differs, but the object is an ellipse
        ' arc.
        If (minorRadius = 0) Then minorRadius = majorRadius
        If (uVector Is Nothing) Then uVector = ComGeometryUtilities.ComXVector
        If (vVector Is Nothing) Then vVector = ComGeometryUtilities.ComYVector
        Dim complexArc As EspritGeometry.ComEllipseArc = New EspritGeometry.ComEllipseArcClass()
        With complexArc
            .CenterPoint = center
            .DeltaZ = deltaZ
            .MajorRadius = majorRadius
            .MinorRadius = minorRadius
            .StartParameter = startAngle
            .EndParameter = endAngle
            .U = uVector
            .V = vVector
        End With
        Return complexArc
    End Function
#End Region

#Region "ComLine"
    ''' <returns>
    ''' An ESPRIT COM Line given a segment (to verify the origin and direction).
    ''' </returns>
    Public Shared Function GetComLine(alongSegment As EspritGeometryBase.IComSegment) As EspritGeometry.ComLine
        ' The direction runs from the start point to the end point and is normalised. A
        ' zero-length segment gives the zero vector.
        Return GetComLine(alongSegment.StartPoint, GetComVector(alongSegment))
    End Function
    ''' <returns>
    ''' A COM Line given a point of origin and a vector.
    ''' </returns>
    Public Shared Function GetComLine(throughPoint As EspritGeometryBase.IComPoint,
                                      withVector As EspritGeometryBase.IComVector) As EspritGeometry.ComLine
        Dim line As EspritGeometry.ComLine = New EspritGeometry.ComLineClass()
        With line
            .Point = throughPoint
            .Vector = withVector
        End With
        Return line
    End Function
#End Region

#Region "ComMatrix"
    ''' <returns>
    ''' An Esprit COM Matrix from an Esprit plane.
    ''' </returns>
    ''' <remarks>
    ''' ESPPLANE is a structure, therefore is passed by value not by reference however,
    ''' its attributes struct[Point P, Vector U, V, W] are Class, therefore passed by reference.
    ''' </remarks>
    Public Shared Function GetComMatrix(planeStructure As Esprit.ESPPLANE) As EspritGeometry.ComMatrix
        ' Values are copied component by component and nothing is normalised, so the matrix is
        ' orthonormal only when the plane is.
        Dim Matrix As EspritGeometry.ComMatrix = New EspritGeometry.ComMatrixClass()
        Matrix.P.SetXyz(planeStructure.X, planeStructure.Y, planeStructure.Z)
        Matrix.U.SetXyz(planeStructure.Ux, planeStructure.Uy, planeStructure.Uz)
        Matrix.V.SetXyz(planeStructure.Vx, planeStructure.Vy, planeStructure.Vz)
        Matrix.W.SetXyz(planeStructure.Wx, planeStructure.Wy, planeStructure.Wz)
        Return Matrix
    End Function
    ''' <returns>
    ''' An ESPRIT COM matrix given an origin (point) and 3 ESPRIT COM vectors.
    ''' </returns>
    Public Shared Function GetComMatrix(P As EspritGeometryBase.IComPoint,
                                        U As EspritGeometryBase.IComVector,
                                        V As EspritGeometryBase.IComVector,
                                        W As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' Nothing is normalised or checked for orthogonality; the matrix holds exactly the
        ' vectors supplied.
        Dim matrix As EspritGeometry.ComMatrix = New EspritGeometry.ComMatrixClass()
        matrix.P = P
        matrix.U = U
        matrix.V = V
        matrix.W = W
        Return matrix
    End Function
    ''' <returns>
    ''' An ESPRIT COM matrix given an origin (point), a W vector and a U vector.
    ''' </returns>
    Public Shared Function GetComMatrix(P As EspritGeometryBase.IComPoint,
                                        W As EspritGeometryBase.IComVector,
                                        U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' Here U is used as given: it must already be a unit vector perpendicular to W, or the
        ' frame will not be orthonormal. For example, W = Z and U = X give V = Y.
        Dim V As EspritGeometryBase.IComVector = CrossProduct(W, U, True)
        Return GetComMatrix(P, U, V, W)
    End Function
    ''' <returns>
    ''' An ESPRIT COM matrix given an origin (point), a W vector and a U direction vector.
    ''' </returns>
    Public Shared Function GetComMatrix(P As EspritGeometryBase.IComPoint,
                                        W As EspritGeometryBase.IComVector,
                                        directionU As EspritGeometryBase.IComVector,
                                        Optional recreateOrthogonalU As Boolean = True) As EspritGeometry.ComMatrix
        ' With recreateOrthogonalU, U is rebuilt as V × W, so a direction tilted toward W
        ' still yields an orthonormal frame. For example, W = (0,0,1) and directionU = (1,0,1)
        ' give V = (0,1,0) and U = (1,0,0). A directionU parallel to W makes V zero, and U
        ' with it; no exception is raised.
        Dim V As EspritGeometryBase.IComVector = CrossProduct(W, directionU, True)
        If (recreateOrthogonalU = True) Then
            directionU = CrossProduct(V, W, True)
        End If
        Return GetComMatrix(P, directionU, V, W)
    End Function

    ''' <returns>
    ''' An ESPRIT COM matrix given 3 ESPRIT COM vectors.
    ''' </returns>
    Public Shared Function GetComMatrix(U As EspritGeometryBase.IComVector,
                                        V As EspritGeometryBase.IComVector,
                                        W As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' P is not assigned; the matrix keeps the origin that ComMatrixClass starts with.
        Dim matrix As EspritGeometry.ComMatrix = New EspritGeometry.ComMatrixClass()
        matrix.U = U
        matrix.V = V
        matrix.W = W
        Return matrix
    End Function
    ''' <returns>
    ''' An ESPRIT COM matrix given a W vector and a U vector.
    ''' </returns>
    Public Shared Function GetComMatrix(W As EspritGeometryBase.IComVector, U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' This is the same construction without an origin; U must be unit length and
        ' perpendicular to W.
        Dim V As EspritGeometryBase.IComVector = CrossProduct(W, U, True)
        Return GetComMatrix(U, V, W)
    End Function
    ''' <returns>
    ''' An ESPRIT COM matrix given a W vector and a U direction vector.
    ''' </returns>
    Public Shared Function GetComMatrix(W As EspritGeometryBase.IComVector,
                                        directionU As EspritGeometryBase.IComVector,
                                        Optional recreateOrthogonalU As Boolean = True) As EspritGeometry.ComMatrix
        ' This behaves like the overload with P, but the new matrix's default origin is kept.
        Dim V As EspritGeometryBase.IComVector = CrossProduct(W, directionU, True)
        If (recreateOrthogonalU = True) Then
            directionU = CrossProduct(V, W, True)
        End If
        Return GetComMatrix(directionU, V, W)
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the 1st component aligned with the given axis and lying on one of the greater
    ''' components. Its components are normalized by default.
    ''' </summary>
    ''' <param name="axisLine">The vector of this line will serve as the U vector.</param>
    Public Shared Function GetComMatrixHavingU(axisLine As EspritGeometryBase.IComLine) As EspritGeometry.ComMatrix
        Return GetComMatrixHavingU(axisLine.Point, axisLine.Vector)
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the 1st component aligned with the given axis and lying on one of the greater
    ''' components. Its components are normalized by default.
    ''' </summary>
    ''' <param name="axisLine">The vector of this line will serve as the U vector.</param>
    ''' <param name="directionV">The V vector serves as the plane representative in 3 dimensional space.</param>
    Public Shared Function GetComMatrixHavingU(axisLine As EspritGeometryBase.IComLine,
                                               directionV As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Return GetComMatrixHavingU(axisLine.Point, axisLine.Vector, directionV)
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the 1st component aligned with the given axis vector and lying on one of the greater
    ''' components. Its components are normalized by default.
    ''' </summary>
    ''' <param name="P">The origin point serves as the origin coordinates.</param>
    ''' <param name="U">The 1st component axis values.</param>
    Public Shared Function GetComMatrixHavingU(P As EspritGeometryBase.IComPoint,
                                               U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' The helper V is world Y unless U is parallel to Y; then world Z is used so the cross
        ' product cannot vanish. The parallel test uses the dot product and expects U to be
        ' unit length.
        Dim directionV As EspritGeometry.ComVector = If(AreParallel(U, ComYVector), ComZVector, ComYVector)
        Return GetComMatrixHavingU(P, U, directionV)
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the 1st component aligned with the given axis vector and lying on one of the greater
    ''' components. Its components are normalized by default.
    ''' </summary>
    ''' <param name="P">The origin point serves as the origin coordinates.</param>
    ''' <param name="U">The 1st component axis values.</param>
    ''' <param name="directionV">The V vector serves as the plane representative in 3 dimensional space.</param>
    Public Shared Function GetComMatrixHavingU(P As EspritGeometryBase.IComPoint,
                                               U As EspritGeometryBase.IComVector,
                                               directionV As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' W = U × directionV, normalised, and V = W × U, so directionV only selects the plane
        ' and need not be perpendicular to U. For example, U = X and directionV = (1,1,0) give
        ' W = Z and V = Y. U itself is not normalised.
        Dim comCross As EspritGeometryBase.IComVector = CrossProduct(U, directionV, True)
        Dim comV As EspritGeometryBase.IComVector = CrossProduct(comCross, U, True)

        Return GetComMatrix(P, U, comV, comCross)
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the 1st component aligned with the given axis and lying on one of the greater
    ''' components. Its components are normalized by default.
    ''' </summary>
    ''' <param name="U">The 1st component axis values.</param>
    Public Shared Function GetComMatrixHavingU(U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' As in the overload with P, Z replaces Y when U lies along Y.
        Dim directionV As EspritGeometry.ComVector = If(AreParallel(U, ComYVector), ComZVector, ComYVector)
        Return GetComMatrixHavingU(U, directionV)
    End Function

    ''' <summary>
    ''' Creates an ESPRIT COM matrix with the 1st component aligned with the given axis vector and lying on one of the greater
    ''' components. Its components are normalized by default.
    ''' </summary>
    ''' <param name="U">The 1st component axis values.</param>
    ''' <param name="directionV">The V vector serves as the plane representative in 3 dimensional space.</param>
    Public Shared Function GetComMatrixHavingU(U As EspritGeometryBase.IComVector,
                                               directionV As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' This is the same construction as the overload with P, without an origin.
        Dim comCross As EspritGeometryBase.IComVector = CrossProduct(U, directionV, True)
        Dim comV As EspritGeometryBase.IComVector = CrossProduct(comCross, U, True)

        Return GetComMatrix(U, comV, comCross)
    End Function
#End Region

    ''' <returns>
    ''' A common extremity point between 2 given elements or returns nothing.
    ''' </returns>
    Public Shared Function GetCommonExtremity(firstElement As EspritGeometryBase.ComGeoBounded,
                                              secondElement As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint
        ' Pairs are tried in the order start–start, start–end, end–start, end–end. The point
        ' returned is the first element's own extremity object, not a copy.
        Dim extremities(1)() As EspritGeometryBase.IComPoint
        extremities(0) = GetExtremityPoints(firstElement)
        extremities(1) = GetExtremityPoints(secondElement)

        For firstCount As Integer = 0 To 1
            For secondCount As Integer = 0 To 1
                If (extremities(0)(firstCount).IsSame(extremities(1)(secondCount))) Then
                    Return extremities(0)(firstCount)
                End If
            Next
        Next

        Return Nothing
    End Function

#Region "ComPoint"
    ''' <returns>
    ''' An ESPRIT COM point assume ComOrigin as a reference point for the given point.
    ''' </returns>
    Public Shared Function GetComPoint(vector As EspritGeometryBase.IComVector) As EspritGeometry.ComPoint
        With vector
            Return GetComPoint(.X, .Y, .Z)
        End With
    End Function
    ''' <returns>
    ''' An ESPRIT COM point given 1 point and 1 vector.
    ''' </returns>
    Public Shared Function GetComPoint(referencePoint As EspritGeometryBase.IComPoint,
                                       vector As EspritGeometryBase.IComVector) As EspritGeometry.ComPoint
        With vector
            Return GetComPoint(referencePoint, .X, .Y, .Z)
        End With
    End Function

    ''' <returns>
    ''' An ESPRIT COM point given a reference point and a distance at an angle in degrees.
    ''' </returns>
    Public Shared Function GetComPoint(referencePoint As EspritGeometryBase.IComPoint,
                                       angleInDegrees As Double,
                                       distance As Double) As EspritGeometry.ComPoint
        ' The angle is measured from world X in the XY plane, and the reference Z is kept. For
        ' example, (1,1,0) at 90° and distance 5 gives about (1,6,0), because Cos of 90° in
        ' radians is a tiny non-zero value.
        Dim radians As Double = TrigonometryUtilities.D2R(angleInDegrees)

        Dim x As Double = distance * Math.Cos(radians)
        Dim y As Double = distance * Math.Sin(radians)
        Return GetComPoint(referencePoint, x, y, 0)
    End Function
    ''' <returns>
    ''' An ESPRIT COM point given a reference point, a normalized vector and a distance.
    ''' </returns>
    Public Shared Function GetComPoint(referencePoint As EspritGeometryBase.IComPoint,
                                       normalizedVector As EspritGeometryBase.IComVector,
                                       distance As Double) As EspritGeometry.ComPoint
        ' The offset is distance times the vector as given, so the true distance is covered
        ' only when the vector is a unit vector.
        With normalizedVector
            Return GetComPoint(referencePoint, distance * .X, distance * .Y, distance * .Z)
        End With
    End Function
    ''' <returns>
    ''' An ESPRIT COM point given a reference point and vectors' X, Y and Z coordinates.
    ''' </returns>
    Public Shared Function GetComPoint(referencePoint As EspritGeometryBase.IComPoint,
                                       X As Double, Y As Double, Z As Double) As EspritGeometry.ComPoint
        ' A new point is returned each time; the reference point is left unchanged.
        Dim point As EspritGeometry.ComPoint = New EspritGeometry.ComPointClass()
        With referencePoint
            point.SetXyz(.X + X, .Y + Y, .Z + Z)
        End With
        Return point
    End Function
    ''' <returns>
    ''' An ESPRIT COM point given vectors' X, Y and Z coordinates.
    ''' </returns>
    Public Shared Function GetComPoint(X As Double, Y As Double, Z As Double) As EspritGeometry.ComPoint
        Dim point As EspritGeometry.ComPoint = New EspritGeometry.ComPointClass()
        point.SetXyz(X, Y, Z)
        Return point
    End Function
    ''' <returns>
    ''' An ESPRIT COM Segment given 2 points.
    ''' </returns>
    Public Shared Function GetComSegment(startPoint As EspritGeometryBase.IComPoint,
                                         endPoint As EspritGeometryBase.IComPoint) As EspritGeometry.ComSegment
        Dim segment As EspritGeometry.ComSegment = New EspritGeometry.ComSegmentClass()
        segment.StartPoint = startPoint
        segment.EndPoint = endPoint
        Return segment
    End Function
#End Region

#Region "ComVector"
    ''' <returns>
    ''' An ESPRIT COM vector given an angle in degrees.
    ''' </returns>
    Public Shared Function GetComVector(angleInDegrees As Double) As EspritGeometry.ComVector
        ' Cos and Sin already give a unit vector; normalising it does not change the
        ' direction.
        Dim radians As Double = TrigonometryUtilities.D2R(angleInDegrees)
        Return GetComVector(Math.Cos(radians), Math.Sin(radians), 0, True)
    End Function
    ''' <returns>
    ''' An ESPRIT COM vector given a vector and a multiplier.
    ''' </returns>
    Public Shared Function GetComVector(vector As EspritGeometryBase.IComVector, multiplier As Double) As EspritGeometry.ComVector
        With vector
            Return GetComVector(.X * multiplier, .Y * multiplier, .Z * multiplier, False)
        End With
    End Function
    ''' <returns>
    ''' An ESPRIT COM vector given 2 points and an optional bollean (default is True)
    ''' to ajust the vector's magnitude to 1; otherwise magnitude is the point's distance.
    ''' </returns>
    Public Shared Function GetComVector(fromPoint As Esprit.IPoint,
                                        toPoint As Esprit.IPoint,
                                        Optional makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        ' The direction runs from fromPoint to toPoint. Coincident points give the zero vector
        ' even when makeUnitVector is True.
        With toPoint
            Return GetComVector(.X - fromPoint.X, .Y - fromPoint.Y, .Z - fromPoint.Z, makeUnitVector)
        End With
    End Function
    ''' <returns>
    ''' An ESPRIT COM vector given 2 points and an optional bollean (default is True)
    ''' to ajust the vector's magnitude to 1; otherwise magnitude is the point's distance.
    ''' </returns>
    Public Shared Function GetComVector(fromPoint As EspritGeometryBase.IComPoint,
                                        toPoint As EspritGeometryBase.IComPoint,
                                        Optional makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        With toPoint
            Return GetComVector(.X - fromPoint.X, .Y - fromPoint.Y, .Z - fromPoint.Z, makeUnitVector)
        End With
    End Function
    ''' <returns>
    ''' An ESPRIT COM vector given a point and an optional bollean (default is True)
    ''' to ajust the vector's magnitude to 1; otherwise magnitude is the point's distance.
    ''' </returns>
    Public Shared Function GetComVector(point As EspritGeometryBase.IComPoint,
                                        Optional makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        With point
            Return GetComVector(.X, .Y, .Z, makeUnitVector)
        End With
    End Function
    ''' <returns>
    ''' An ESPRIT COM vector given a segment and an optional bollean (default is True)
    ''' to ajust the vector's magnitude to 1; otherwise magnitude is the origin-end distance.
    ''' </returns>
    Public Shared Function GetComVector(comSegment As EspritGeometryBase.IComSegment,
                                        Optional makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        With comSegment
            Return GetComVector(.StartPoint, .EndPoint, makeUnitVector)
        End With
    End Function
    ''' <returns>
    ''' An ESPRIT COM vector given 3 coordinates points (X, Y, Z) with an optional bollean (default is True)
    ''' to ajust the vector's magnitude to 1; otherwise magnitude is the point's distance.
    ''' </returns>
    Public Shared Function GetComVector(X As Double, Y As Double, Z As Double,
                                        Optional makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        Dim vector As EspritGeometry.ComVector = New EspritGeometry.ComVectorClass()
        vector.SetXyz(X, Y, Z)
        ' A zero vector passes through TryNormalize unchanged, so a unit-vector request can
        ' still return a vector of length 0.
        If (makeUnitVector = True) Then TryNormalize(vector)
        Return vector
    End Function
#End Region

    ''' <summary>
    ''' The zero check keeps Normalize from being called on a zero vector. Any exception from
    ''' Normalize is swallowed and the vector is left as it was. The vector is changed in place,
    ''' so only vectors the caller owns should be passed.
    ''' </summary>
    Private Shared Sub TryNormalize(comVector As EspritGeometryBase.IComVector)
        If (ComGeometryUtilities.Magnitude(comVector) > 0) Then
            With comVector
                Try
                    .Normalize() ' Ajust vector to unit magnitude
                Catch ex As Exception
                End Try
            End With
        End If
    End Sub

    ''' <returns>
    ''' The element's extremity points or [0] start and [1] end.
    ''' </returns>
    Public Shared Function GetExtremityPoints(comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint()
        With comGeoBounded
            Return New EspritGeometryBase.IComPoint() {.ExtremityPoint(EspritGeometryBase.geoExtremityType.geoStartExtremity),
                                                       .ExtremityPoint(EspritGeometryBase.geoExtremityType.geoEndExtremity)}
        End With
    End Function

    ''' <returns>
    ''' The element's extremity tangents or [0] start and [1] end.
    ''' </returns>
    Public Shared Function GetExtremityTangents(comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComVector()
        With comGeoBounded
            Return New EspritGeometryBase.IComVector() {.ExtremityTangent(EspritGeometryBase.geoExtremityType.geoStartExtremity),
                                                        .ExtremityTangent(EspritGeometryBase.geoExtremityType.geoEndExtremity)}
        End With
    End Function

#Region "GetMidPoint: point routines"
    ''' <returns>
    ''' The mid-point from the given points.
    ''' </returns>
    Public Shared Function GetMidPoint(point1 As EspritGeometryBase.IComPoint,
                                       point2 As EspritGeometryBase.IComPoint) As EspritGeometry.ComPoint
        ' The result is the same midpoint as FindHalfWayPointBetween, reached through a
        ' temporary segment's middle snap point.
        Return CType(GetComSegment(point1, point2).SnapPoint(EspritGeometryBase.geoSnapType.geoMiddle), EspritGeometry.ComPoint)
    End Function
#End Region

#Region "Normal: vector routines"
    ''' <returns>
    ''' An arc's normal vector.
    ''' </returns>
    Public Shared Function GetNormal(arc As Esprit.IArc) As EspritGeometry.ComVector
        ' The Esprit arc supplies its W components directly, while the COM overloads derive
        ' the normal from U × V.
        With arc
            Return GetComVector(.Wx, .Wy, .Wz, True)
        End With
    End Function
    ''' <returns>
    ''' An arc's normal vector.
    ''' </returns>
    Public Shared Function GetNormal(comArc As EspritGeometryBase.IComArc) As EspritGeometryBase.IComVector
        With comArc
            ' normal = U × V, normalised. For example, U = X and V = Y give Z. The arc's
            ' stated orientation is not used.
            Return CrossProduct(.U, .V, True)
        End With
    End Function

    ''' <returns>
    ''' A circle's normal vector.
    ''' </returns>
    Public Shared Function GetNormal(circle As Esprit.ICircle) As EspritGeometry.ComVector
        With circle
            Return GetComVector(.Wx, .Wy, .Wz, True)
        End With
    End Function
    ''' <returns>
    ''' A circle's normal vector.
    ''' </returns>
    Public Shared Function GetNormal(comCircle As EspritGeometryBase.IComCircle) As EspritGeometryBase.IComVector
        With comCircle
            ' As for the arc, the normal is U × V, normalised.
            Return CrossProduct(.U, .V, True)
        End With
    End Function
#End Region

#Region "GetPointsAlong ComFeature, geometry, returns list of points along"
    ''' <param name="returnStepCount">A reference parameter to obtain the step count.</param>
    ''' <returns>
    ''' A list of points along an Esprit feature's chain with a maximum distance step.
    ''' </returns>
    Public Shared Function GetPointsAlong(comFeature As EspritFeatures.ComFeature,
                                          maximumStepAlong As Double,
                                          Optional ByRef featureUtility As EspritFeatures.FeatureUtility = Nothing,
                                          Optional ByRef returnStepCount As Integer = Nothing) As List(Of EspritGeometryBase.IComPoint)
        ' A zero maximum would divide by zero in GetStepAlong, so it is rejected here;
        ' negative values are accepted.
        If (maximumStepAlong = 0) Then Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")

        ' featureUtility is ByRef, so when Nothing is passed the caller's variable receives
        ' the shared FeatureUtilities.FeatureUtility.
        If (featureUtility Is Nothing) Then featureUtility = FeatureUtilities.FeatureUtility
        With comFeature
            ' The start and end come from snap points, so the end point is the exact extremity
            ' and not the result of PointAlong. Interior points lie at whole multiples of the
            ' step. For example, length 10 with maximum 3 gives points at 0, 2.5, 5, 7.5 and
            ' 10, which is the step count plus one. A zero-length feature yields only its
            ' start and end.
            Dim pointsAlong As New List(Of EspritGeometryBase.IComPoint) From {.SnapPoint(EspritGeometryBase.geoSnapType.geoStartExtremity)}

            Dim stepAlong As Double = GetStepAlong(.Length, maximumStepAlong, returnStepCount)
            For count As Integer = 1 To returnStepCount - 1
                pointsAlong.Add(featureUtility.PointAlong(comFeature, count * stepAlong))
            Next
            pointsAlong.Add(.SnapPoint(EspritGeometryBase.geoSnapType.geoEndExtremity))

            Return pointsAlong
        End With
    End Function
    ''' <param name="returnStepCount">A reference parameter to obtain the step count.</param>
    ''' <returns>
    ''' A list of points along an Esprit feature's chain with a maximum distance step.
    ''' </returns>
    Public Shared Function GetPointsAlong(comFeature As EspritFeatures.ComFeature,
                                          maximumStepAlong As Double,
                                          recalculateStepOverForEachElement As Boolean,
                                          Optional ByRef featureUtility As EspritFeatures.FeatureUtility = Nothing,
                                          Optional ByRef returnStepCount As Integer = Nothing) As List(Of EspritGeometryBase.IComPoint)
        If (recalculateStepOverForEachElement = False) Then
            Return GetPointsAlong(comFeature, maximumStepAlong, featureUtility, returnStepCount)
        End If

        If (maximumStepAlong = 0) Then Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")

        If (featureUtility Is Nothing) Then featureUtility = FeatureUtilities.FeatureUtility
        With comFeature
            Dim pointsAlong As New List(Of EspritGeometryBase.IComPoint) From {.SnapPoint(EspritGeometryBase.geoSnapType.geoStartExtremity)}

            ' Feature elements are indexed from 1 to Count. The step is recomputed for each
            ' element, so every element boundary appears in the result, even where the spacing
            ' across a boundary is shorter than the step.
            For count As Integer = 1 To .Count
                Dim element As EspritGeometryBase.ComGeoBounded = CType(CType(comFeature(count), EspritFeatures.IComFeatureElement).ElementObject, EspritGeometryBase.ComGeoBounded)
                pointsAlong.AddRange(GetPointsAlong(element, maximumStepAlong) _
                                     .Skip(1)) ' To avoid repeat of first point of last entry
            Next

            Return pointsAlong
        End With
    End Function
    ''' <summary>
    ''' A list of points along a bounded element with a maximum distance step.
    ''' </summary>
    ''' <param name="returnStepCount">A reference parameter to obtain the step count.</param>
    Public Shared Function GetPointsAlong(element As EspritGeometryBase.ComGeoBounded,
                                          maximumStepAlong As Double,
                                          Optional ByRef returnStepCount As Integer = Nothing) As List(Of EspritGeometryBase.IComPoint)
        If (maximumStepAlong = 0) Then Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")

        With element
            Dim pointsAlong As New List(Of EspritGeometryBase.IComPoint) From {.SnapPoint(EspritGeometryBase.geoSnapType.geoStartExtremity)}

            Dim stepAlong As Double = GetStepAlong(.Length, maximumStepAlong, returnStepCount)
            ' PointAlong measures a distance from the element's start, so count × step walks
            ' forward in even steps.
            For count As Integer = 1 To returnStepCount - 1
                pointsAlong.Add(.PointAlong(count * stepAlong))
            Next
            pointsAlong.Add(.SnapPoint(EspritGeometryBase.geoSnapType.geoEndExtremity))

            Return pointsAlong
        End With
    End Function
    ''' <param name="returnStepCount">A reference parameter to obtain the step count.</param>
    ''' <returns>
    ''' The rounded-up length between step-overs for the given length and step count maximum
    ''' permitted to either find out the step count only, the step along, or both simultaneously.
    ''' </returns>
    Public Shared Function GetStepAlong(length As Double,
                                        maximumStepAlong As Double,
                                        Optional ByRef returnStepCount As Integer = Nothing) As Double
        If (maximumStepAlong = 0) Then Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")

        ' Ceiling keeps every step at or below the maximum. For example, length 10 with
        ' maximum 3 gives 10 / 3 = 3.33, rounded up to 4 steps of 2.5, while length 9 gives
        ' exactly 3 steps of 3. Abs allows a negative maximum. A zero length gives 0 steps and
        ' a returned step of 0 / 0 = NaN. A quotient beyond the Integer range makes CInt throw
        ' OverflowException.
        returnStepCount = CInt(Math.Ceiling(length / Math.Abs(maximumStepAlong)))
        Return (length / returnStepCount)
    End Function
#End Region

#Region "GetPolarAngle:"
    ''' <returns>
    ''' The point's polar angle in radians within the polar axis margins.
    ''' </returns>
    ''' <param name="arc">The arc is both the container and the reference "clock".</param>
    ''' <remarks>
    ''' 0 radians for Current Point before X+ and a full rotation to upper Arc.StartAngle margin without includion.<br />
    ''' For Arc.StartAngle 0 through Arc.EndAngle 2*Pi radians.
    ''' </remarks>
    Public Shared Function GetPolarAngle(point As EspritGeometryBase.IComPoint,
                                         arc As EspritGeometryBase.IComArc) As Double
        Dim localX_Y_Z(2) As Double
        ' Math.Atan2 returns values between -π and π, so points below the arc's local X axis
        ' come back negative and not in the 0 to 2π range. The local Z is computed but not
        ' used.
        PlaneUtilities.GetXYZLocal(point, arc, localX_Y_Z(0), localX_Y_Z(1), localX_Y_Z(2))
        Return Math.Atan2(localX_Y_Z(1), localX_Y_Z(0))
    End Function
    ''' <returns>
    ''' The point's polar angle in radians within the polar axis margins.
    ''' </returns>
    ''' <param name="circle">The circle is both the container and the reference "clock".</param>
    ''' <remarks>
    ''' 0 radians for Current Point before X+ and a full rotation to upper Circle.StartAngle margin without includion.<br />
    ''' For Arc.StartAngle 0 through Arc.EndAngle 2*Pi radians.
    ''' </remarks>
    Public Shared Function GetPolarAngle(point As EspritGeometryBase.IComPoint,
                                         circle As EspritGeometryBase.IComCircle) As Double
        Dim localX_Y_Z(2) As Double
        ' The circle version works the same way: Atan2 of the local Y and X, between -π and π.
        PlaneUtilities.GetXYZLocal(point, circle, localX_Y_Z(0), localX_Y_Z(1), localX_Y_Z(2))
        Return Math.Atan2(localX_Y_Z(1), localX_Y_Z(0))
    End Function
#End Region

#Region "GetSnapPoints: returns points on the snap types"
    ''' <returns>
    ''' The given element's snap points of [0] start, [1] Middle and [2] end.
    ''' </returns>
    Public Shared Function GetSnapPoints(comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint()
        With comGeoBounded
            Return New EspritGeometryBase.IComPoint() {.SnapPoint(EspritGeometryBase.geoSnapType.geoStartExtremity),
                                                       .SnapPoint(EspritGeometryBase.geoSnapType.geoMiddle),
                                                       .SnapPoint(EspritGeometryBase.geoSnapType.geoEndExtremity)}
        End With
    End Function
#End Region

    ''' <summary>
    ''' The given element's snap tangents vectors of [0] start, [1] Middle and [2] end.
    ''' </summary>
    Public Shared Function GetSnapTangents(comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComVector()
        With comGeoBounded
            Return New EspritGeometryBase.IComVector() {.SnapTangent(EspritGeometryBase.geoSnapType.geoStartExtremity),
                                                        .SnapTangent(EspritGeometryBase.geoSnapType.geoMiddle),
                                                        .SnapTangent(EspritGeometryBase.geoSnapType.geoEndExtremity)}
        End With
    End Function

    Public Shared Function GetUnitVector(vector As EspritGeometryBase.IComVector) As EspritGeometry.ComVector
        ' The vector is cloned first so that normalising in place does not change the caller's
        ' vector.
        Dim clone As EspritGeometry.ComVector = CType(vector.Clone(), EspritGeometry.ComVector)
        TryNormalize(clone)
        Return clone
    End Function

    Public Shared Function GetWVector(featureChain As Esprit.FeatureChain) As EspritGeometry.ComVector
        ' The plane's W components are read and normalised, so a plane with a non-unit W still
        ' gives a unit vector.
        With featureChain.Plane
            Return GetComVector(.Wx, .Wy, .Wz, True)
        End With
    End Function
    Public Shared Function GetWVector(featurePtop As Esprit.FeaturePtop) As EspritGeometry.ComVector
        With featurePtop.Plane
            Return GetComVector(.Wx, .Wy, .Wz, True)
        End With
    End Function

    ''' <returns>
    ''' The distance between 2 points in the XY plane.
    ''' </returns>
    Public Shared Function GetXYDistance(firstPoint As EspritGeometryBase.IComPoint,
                                         secondPoint As EspritGeometryBase.IComPoint) As Double
        ' Z is ignored; (0,0,0) and (3,4,9) are 5 apart.
        Dim xDistance As Double = secondPoint.X - firstPoint.X
        Dim yDistance As Double = secondPoint.Y - firstPoint.Y
        Return Math.Sqrt(xDistance * xDistance + yDistance * yDistance)
    End Function
    ''' <returns>
    ''' The distance between 2 points in the YZ plane.
    ''' </returns>
    Public Shared Function GetYZDistance(firstPoint As EspritGeometryBase.IComPoint,
                                         secondPoint As EspritGeometryBase.IComPoint) As Double
        Dim yDistance As Double = secondPoint.Y - firstPoint.Y
        Dim zDistance As Double = secondPoint.Z - firstPoint.Z
        Return Math.Sqrt(yDistance * yDistance + zDistance * zDistance)
    End Function
    ''' <returns>
    ''' The distance between 2 points in the ZX plane.
    ''' </returns>
    Public Shared Function GetZXDistance(firstPoint As EspritGeometryBase.IComPoint,
                                         secondPoint As EspritGeometryBase.IComPoint) As Double
        Dim zDistance As Double = secondPoint.Z - firstPoint.Z
        Dim xDistance As Double = secondPoint.X - firstPoint.X
        Return Math.Sqrt(zDistance * zDistance + xDistance * xDistance)
    End Function

    ''' <summary>
    ''' Expects 2 point arrays containing [0] Box minima and [1] Box maxima.
    ''' </summary>
    Public Shared Function IsInsideBox(checkPoint As EspritGeometryBase.IComPoint,
                                       boxCorners() As EspritGeometryBase.IComPoint) As Boolean
        ' The bounds are inclusive and compared without tolerance, so points on a face count
        ' as inside. Index 0 must hold the minimum corner and index 1 the maximum on every
        ' axis; unordered corners give wrong answers.
        With checkPoint
            If (.X < boxCorners(0).X) Then
                Return False
            ElseIf (.Y < boxCorners(0).Y) Then
                Return False
            ElseIf (.Z < boxCorners(0).Z) Then
                Return False
            ElseIf (.X > boxCorners(1).X) Then
                Return False
            ElseIf (.Y > boxCorners(1).Y) Then
                Return False
            ElseIf (.Z > boxCorners(1).Z) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Expects 2 point arrays containing [0] Box minima and [1] Box maxima.
    ''' </summary>
    Public Shared Function IsInsideBoxXY(checkPoint As EspritGeometryBase.IComPoint,
                                         boxCorners() As EspritGeometryBase.IComPoint) As Boolean
        With checkPoint
            ' This is the same inclusive test without the Z bounds, so any height passes.
            If (.X < boxCorners(0).X) Then
                Return False
            ElseIf (.Y < boxCorners(0).Y) Then
                Return False
            ElseIf (.X > boxCorners(1).X) Then
                Return False
            ElseIf (.Y > boxCorners(1).Y) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <param name="firstCorners">
    ''' The 1st is contained if all (2) corners are contained (are inside).
    ''' Expects 2 point arrays containing [0] Box minima and [1] Box maxima.
    ''' </param>
    Public Shared Function IsInsideBox(firstCorners() As EspritGeometryBase.IComPoint,
                                       secondCorners() As EspritGeometryBase.IComPoint) As Boolean
        ' Only the first box's minimum is compared with the second box's minimum, and its
        ' maximum with the second box's maximum. Touching faces count as contained.
        With firstCorners(0)
            If (.X < secondCorners(0).X) Then
                Return False
            ElseIf (.Y < secondCorners(0).Y) Then
                Return False
            ElseIf (.Z < secondCorners(0).Z) Then
                Return False
            End If
        End With
        With firstCorners(1)
            If (.X > secondCorners(1).X) Then
                Return False
            ElseIf (.Y > secondCorners(1).Y) Then
                Return False
            ElseIf (.Z > secondCorners(1).Z) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <returns>
    ''' True or false if vector is parallel to X-axis.
    ''' </returns>
    Public Shared Function IsParallelToX(vector As EspritGeometryBase.IComVector,
                                         Optional ByRef returnDotProduct As Double = 0) As Boolean
        ' returnDotProduct keeps its sign: +1 means along +X and −1 along −X. Both count as
        ' parallel.
        Return AreParallel(vector, ComXVector, returnDotProduct)
    End Function
    ''' <returns>
    ''' True or false if vector is parallel to Y-axis.
    ''' </returns>
    Public Shared Function IsParallelToY(vector As EspritGeometryBase.IComVector,
                                         Optional ByRef returnDotProduct As Double = 0) As Boolean
        Return AreParallel(vector, ComYVector, returnDotProduct)
    End Function
    ''' <returns>
    ''' True or false if vector is parallel to Z-axis.
    ''' </returns>
    Public Shared Function IsParallelToZ(vector As EspritGeometryBase.IComVector,
                                         Optional ByRef returnDotProduct As Double = 0) As Boolean
        Return AreParallel(vector, ComZVector, returnDotProduct)
    End Function
    ''' <returns>
    ''' True or false depending if the Z-axis is parallel to the W vector.
    ''' </returns>
    ''' <remarks>
    ''' U vector dictates in which direction the X is embracing, W dictates how the plane is belonging to the Z-axis.
    ''' </remarks>
    Public Shared Function IsParallelToXYZ(comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        ' Only W is tested, and both +Z and −Z pass; U and V may point anywhere in the XY
        ' plane.
        Return AreParallel(comMatrix.W, ComZVector)
    End Function
    ''' <returns>
    ''' True or false depending if the X-axis is parallel to the W vector.
    ''' </returns>
    ''' <remarks>
    ''' U vector dictates in which direction the Y is embracing, W dictates how the plane is belonging to the X-axis.
    ''' </remarks>
    Public Shared Function IsParallelToYZX(comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        ' Both +X and −X pass as W.
        Return AreParallel(comMatrix.W, ComXVector)
    End Function
    ''' <returns>
    ''' True or false depending if the Y-axis is parallel to the W vector.
    ''' </returns>
    ''' <remarks>
    ''' U vector dictates in which direction the Z is embracing, W dictates how the plane is belonging to the Y-axis.
    ''' </remarks>
    Public Shared Function IsParallelToZXY(comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        ' Both +Y and −Y pass as W.
        Return AreParallel(comMatrix.W, ComYVector)
    End Function

    ''' <returns>
    ''' True or false if both matrices are the same from any point of view including point P and all 3 vectors.
    ''' </returns>
    Public Shared Function IsSame(firstMatrix As EspritGeometryBase.IComMatrix,
                                  secondMatrix As EspritGeometryBase.IComMatrix) As Boolean
        ' The checks stop at the first component that differs, in the order P, U, V, W.
        With firstMatrix
            If (.P.IsSame(secondMatrix.P) = False) Then
                Return False
            ElseIf (.U.IsSame(secondMatrix.U) = False) Then
                Return False
            ElseIf (.V.IsSame(secondMatrix.V) = False) Then
                Return False
            ElseIf (.W.IsSame(secondMatrix.W) = False) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <returns>
    ''' True or false if all 3 vectors from both matrices are identical.
    ''' </returns>
    Public Shared Function IsSameVectors(firstMatrix As EspritGeometryBase.IComMatrix,
                                         secondMatrix As EspritGeometryBase.IComMatrix) As Boolean
        ' P is not compared, so matrices with the same orientation at different origins match.
        With firstMatrix
            If (.U.IsSame(secondMatrix.U) = False) Then
                Return False
            ElseIf (.V.IsSame(secondMatrix.V) = False) Then
                Return False
            ElseIf (.W.IsSame(secondMatrix.W) = False) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <returns>
    ''' True or false when both points are identical only for their X and Y components.
    ''' </returns>
    Public Shared Function IsSameXY(firstPoint As EspritGeometryBase.IComPoint,
                                    secondPoint As EspritGeometryBase.IComPoint) As Boolean
        ' Each coordinate is tested separately, so points that differ by the tolerance in both
        ' X and Y still match, even though they are that tolerance × √2 apart.
        Return (SystemToleranceProvider.EqualWithinTolerance(firstPoint.X, secondPoint.X) AndAlso
                SystemToleranceProvider.EqualWithinTolerance(firstPoint.Y, secondPoint.Y))
    End Function

#Region "Is ComMatrix XYZ, YZX or ZXY"
    ''' <summary>
    ''' Determines if a given matrix is in XYZ orientation (the W vector being parallel to the Z-axis, U vector starting the X orientation
    ''' and V vector embedded in the XY plane).
    ''' </summary>
    Public Shared Function IsXYZ(comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        ' Matching needs P as well as all three vectors, so a matrix with the XYZ orientation
        ' at another origin returns False.
        Return IsSame(comMatrix, ComXYZMatrix)
    End Function

    ''' <summary>
    ''' Determines if a given matrix is in YZX orientation (the W vector being parallel to the X-axis, U vector starting the Y orientation
    ''' and V vector embedded in the YZ plane).
    ''' </summary>
    Public Shared Function IsYZX(comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return IsSame(comMatrix, ComYZXMatrix)
    End Function

    ''' <summary>
    ''' Determines if a given matrix is in ZXY orientation (the W vector being parallel to the Y-axis, U vector starting the Z orientation
    ''' and V vector embedded in the ZX plane).
    ''' </summary>
    Public Shared Function IsZXY(comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return IsSame(comMatrix, ComZXYMatrix)
    End Function
#End Region

    ''' <summary>
    ''' Returns true or false if geometry intersects.
    ''' </summary>
    ''' <param name="returnIntersections">Returns array of found intersections between geometry.
    ''' </param>
    Public Shared Function TryGetIntersections(element1 As EspritGeometryBase.ComGeoBase,
                                               element2 As EspritGeometryBase.ComGeoBase,
                                               ByRef returnIntersections() As EspritGeometry.ComPoint) As Boolean
        Try
            ' When Intersect or the cast throws, returnIntersections is never assigned and
            ' keeps whatever the caller passed in. Elements with no intersections give an
            ' empty array and False.
            returnIntersections = CType(GeoUtility.Intersect(element1, element2), IEnumerable).
                Cast(Of EspritGeometry.ComPoint).ToArray()
            Return returnIntersections.Any()
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <returns>
    ''' True or false if the provided arc has matching start/end angles.
    ''' </returns>
    Public Shared Function IsFull360(comArc As EspritGeometry.ComArc) As Boolean
        With comArc
            ' The arc is tested through its start and end snap points, so any arc whose ends
            ' coincide counts as full.
            Return .SnapPoint(EspritGeometryBase.geoSnapType.geoStartExtremity).IsSame(.SnapPoint(EspritGeometryBase.geoSnapType.geoEndExtremity))
        End With
    End Function

    ''' <returns>
    ''' Returns true if it is or mutes the given object to a COM geometric base element or null (nothing).
    ''' </returns>
    Public Shared Function IsComGeoBase(element As Object,
                                        Optional ByRef returnGeoElement As EspritGeometryBase.ComGeoBase = Nothing) As Boolean
        ' For a non-geometry object, returnGeoElement is set to Nothing and the result is
        ' False.
        returnGeoElement = TryCast(element, EspritGeometryBase.ComGeoBase)
        Return (returnGeoElement IsNot Nothing)
    End Function

    ''' <returns>
    ''' Returns true if it is or mutes the given object to a COM geometric bound element or null (nothing).
    ''' </returns>
    Public Shared Function IsComGeoBounded(element As Object,
                                           Optional ByRef returnGeoElement As EspritGeometryBase.ComGeoBounded = Nothing) As Boolean
        returnGeoElement = TryCast(element, EspritGeometryBase.ComGeoBounded)
        Return (returnGeoElement IsNot Nothing)
    End Function

#Region "IsParallelToZ: different definitions"
    ''' <returns>
    ''' True or false when the axis' line is parallel to the Z-axis.
    ''' </returns>
    Public Shared Function IsParallelToZ(axis As Esprit.IMachineAxis) As Boolean
        Return IsParallelToZ(axis.Line)
    End Function

    ''' <returns>
    ''' True or false when the given line's vector is parallel to the Z-axis.
    ''' </returns>
    Public Shared Function IsParallelToZ(line As EspritGeometryBase.IComLine) As Boolean
        ' The line's vector is compared as given, and the dot-product test needs it to be unit
        ' length: a line vector of (0,0,2) is not reported as parallel.
        Dim comVector As EspritGeometry.ComVector = New EspritGeometry.ComVectorClass()
        With line.Vector
            comVector.SetXyz(.X, .Y, .Z)
        End With
        Return ComGeometryUtilities.AreParallel(comVector, ComGeometryUtilities.ComZVector)
    End Function
#End Region

    ''' <returns>
    ''' True or false if a provided point is on any ComGeoBounded like a line, circle, arc or segment.
    ''' </returns>
    Public Shared Function IsPointOn(comGeoBounded As EspritGeometryBase.ComGeoBounded,
                                     point As EspritGeometryBase.IComPoint) As Boolean
        ' Two checks must both pass: the element's own IsPointOn, and pointOn coinciding with
        ' the query point. Both use the default system tolerance for every tolerance argument.
        Dim pointOn As EspritGeometryBase.IComPoint = GetComPoint(0, 0, 0)
        Dim dTolerance As Double = SystemToleranceProvider.DefaultSystemTolerance.Value
        Return (comGeoBounded.IsPointOn(point, dTolerance, dTolerance, pointOn) AndAlso point.IsSameTolerance(pointOn, dTolerance))
    End Function

    ''' <returns>
    ''' True or false if the magnitude equals 1.
    ''' </returns>
    Public Shared Function IsUnitVector(vector As EspritGeometryBase.IComVector) As Boolean
        ' The unit check compares the magnitude with 1 within the system tolerance.
        Return SystemToleranceProvider.EqualWithinTolerance(Magnitude(vector), 1)
    End Function

#Region "GetVectorMagnitude/Norm: lenght of a vector"
    ' Vector magnitude and norm of a given vector are the same
    ''' <returns>
    ''' The given vector's magnitude or norm.
    ''' </returns>
    Public Shared Function Magnitude(vector As EspritGeometryBase.IComVector) As Double
        ' This is √(X² + Y² + Z²); (3,4,0) gives 5.
        With vector
            Return Math.Sqrt(.X * .X + .Y * .Y + .Z * .Z)
        End With
    End Function
    Public Shared Function Norm(vector As EspritGeometryBase.IComVector) As Double
        With vector
            Return Math.Sqrt(.X * .X + .Y * .Y + .Z * .Z)
        End With
    End Function
#End Region

    ''' <summary>
    ''' Reverses a given vector's direction and returns it cloned.
    ''' </summary>
    Public Shared Function Reverse(vector As EspritGeometryBase.IComVector) As EspritGeometryBase.IComVector
        ' The vector is reversed on a clone, and the caller's vector keeps its direction.
        Dim clonedVector As EspritGeometryBase.IComVector = Clone(CType(vector, EspritGeometryBase.ComGeoBase))
        clonedVector.Reverse()
        Return clonedVector
    End Function

#Region "TranslateComArc,-ComComplexArc,-ComPoint,-ComSegment by X, Y, Z: changes parameter by ref"
    Public Shared Sub TranslateComArc(comArc As EspritGeometryBase.IComArc,
                                      XTranslation As Double,
                                      YTranslation As Double,
                                      ZTranslation As Double)
        ' Only the centre point moves. Radius, angles, U and V stay the same, so the whole arc
        ' shifts by the given amounts.
        With comArc.CenterPoint
            .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
        End With
    End Sub

    Public Shared Sub TranslateComComplexArc(comComplexArc As EspritGeometryBase.IComComplexArc,
                                             XTranslation As Double,
                                             YTranslation As Double,
                                             ZTranslation As Double)
        With comComplexArc.CenterPoint
            .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
        End With
    End Sub

    Public Shared Sub TranslateComPoint(comPoint As EspritGeometryBase.IComPoint,
                                        XTranslation As Double,
                                        YTranslation As Double,
                                        ZTranslation As Double)
        With comPoint
            .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
        End With
    End Sub

    Public Shared Sub TranslateComSegment(comSegment As EspritGeometryBase.IComSegment,
                                          XTranslation As Double,
                                          YTranslation As Double,
                                          ZTranslation As Double)
        ' Both endpoints move by the same amounts, so the segment keeps its length and
        ' direction.
        With comSegment
            With .StartPoint
                .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
            End With
            With .EndPoint
                .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
            End With
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Returns null on error.
    ''' </summary>
    Public Shared Function TryGetCurvature(firstDerivative As EspritGeometryBase.IComPoint,
                                           secondDerivative As EspritGeometryBase.IComPoint,
                                           Optional unit As EspritConstants.espUnitType = EspritConstants.espUnitType.espMetric) As Nullable(Of Double)
        ' The derivatives are turned into vectors without normalising, because their
        ' magnitudes are part of the formula.
        Return TryGetCurvature(GetComVector(firstDerivative, False), GetComVector(secondDerivative, False), unit)
    End Function
    ''' <summary>
    ''' Returns null on error.
    ''' </summary>
    Public Shared Function TryGetCurvature(firstDerivative As EspritGeometryBase.IComVector,
                                           secondDerivative As EspritGeometryBase.IComVector,
                                           Optional unit As EspritConstants.espUnitType = EspritConstants.espUnitType.espMetric) As Nullable(Of Double)
        ' The curvature is |r' × r''| / |r'|³, then divided by 1000 and scaled by 25.4 for
        ' non-metric units. For example, r' = (1,0,0) and r'' = (0,2,0) give |(0,0,2)| = 2,
        ' divided by 1, so the metric result is 0.002 and the other result 0.0508. Only a
        ' zero-length first derivative yields Nothing; exceptions from GeoUtility are passed
        ' on.
        Dim normFirst As Double = Norm(firstDerivative)

        If (normFirst = 0) Then
            Return Nothing
        End If

        Dim curvature As Double = Norm(GeoUtility.CrossProduct(firstDerivative, secondDerivative)) / (normFirst * normFirst * normFirst) / 1000
        Return If(unit = EspritConstants.espUnitType.espMetric, curvature, curvature * 25.4)
    End Function

#Region "TryGetLengthAlong: (Returns by ref.) returns true if element is still same after query"
    Public Shared Function TryGetLengthAlong(comGeoBounded As EspritGeometryBase.ComGeoBounded,
                                             pointOn As EspritGeometryBase.IComPoint,
                                             ByRef returnLengthAlong As Double) As Boolean
        ' A length is accepted only when it lies between 0 and the element length and
        ' PointAlong at that length gives back the queried point. This confirms the point is
        ' on the element. When False is returned after the range or point check,
        ' returnLengthAlong still holds the value that LengthAlong returned.
        Try
            returnLengthAlong = comGeoBounded.LengthAlong(pointOn)

            If (returnLengthAlong >= 0 AndAlso returnLengthAlong <= comGeoBounded.Length) Then
                Return comGeoBounded.PointAlong(returnLengthAlong).IsSame(pointOn)
            End If

        Catch ex As Exception
        End Try
        Return False
    End Function
#End Region

End Class
