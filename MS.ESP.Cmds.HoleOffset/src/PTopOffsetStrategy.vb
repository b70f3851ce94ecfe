''' <summary>
''' Moves each point of a hole feature along the hole axis by the distance that puts it on the
''' reference element: the height of a line (its point nearest the hole's axis line through the
''' point) or of an arc's centre, measured along the axis. Surfaces, solids and edges: the host
''' intersects the point's axis line with them (the intersection nearest the point counts); where
''' the host gives no intersection a point stays.
''' </summary>
Public Class PTopOffsetStrategy

    Private _Document As Esprit.Document
    Private _PTop As Esprit.FeaturePtop
    ' The unit hole axis.
    Private _Ax As Double, _Ay As Double, _Az As Double

    Public Sub New(ByVal Document As Esprit.Document, ByVal PTop As Esprit.FeaturePtop, ByVal Ax As Double, ByVal Ay As Double, ByVal Az As Double)
        _Document = Document
        _PTop = PTop
        _Ax = Ax
        _Ay = Ay
        _Az = Az
    End Sub

    Public Sub OffsetPtop(ByVal Reference As Esprit.GraphicObject)
        For Index As Integer = 1 To _PTop.Count
            Dim Point As Esprit.Point = _PTop.Item(Index)
            Dim Distance As Double
            If Not _GetDistance(Point, Reference, Distance) Then Continue For
            Point.X += Distance * _Ax
            Point.Y += Distance * _Ay
            Point.Z += Distance * _Az
        Next
        _Document.Refresh()
    End Sub

    ' The signed distance along the axis from the point to the reference; False when there is none.
    Private Function _GetDistance(ByVal Point As Esprit.Point, ByVal Reference As Esprit.GraphicObject, ByRef Distance As Double) As Boolean
        If TypeOf Reference Is Esprit.Line Then
            Dim Line As Esprit.Line = CType(Reference, Esprit.Line)
            Dim Qx As Double = Line.X, Qy As Double = Line.Y, Qz As Double = Line.Z
            _NearestOnLine(Point, Line, Qx, Qy, Qz)
            Distance = _AlongAxis(Point, Qx, Qy, Qz)
            Return True
        ElseIf TypeOf Reference Is Esprit.Arc Then
            Dim Arc As Esprit.Arc = CType(Reference, Esprit.Arc)
            Distance = _AlongAxis(Point, Arc.X, Arc.Y, Arc.Z)
            Return True
        End If
        Dim Intersections() As EspritGeometry.ComPoint = Nothing
        If Not CallaNia.AnnexLibraries.EspritAnnex.GeometryUtilities.TryGetIntersections(_Document.GetLine(Point, _Ax, _Ay, _Az), Reference, Intersections) Then Return False
        Distance = Double.MaxValue
        For Each Intersection As EspritGeometry.ComPoint In Intersections
            Dim D As Double = _AlongAxis(Point, Intersection.X, Intersection.Y, Intersection.Z)
            If Math.Abs(D) < Math.Abs(Distance) Then Distance = D
        Next
        Return True
    End Function

    ' The signed distance along the axis from Point to (X, Y, Z).
    Private Function _AlongAxis(ByVal Point As Esprit.Point, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Double
        Return (X - Point.X) * _Ax + (Y - Point.Y) * _Ay + (Z - Point.Z) * _Az
    End Function

    ' The point of the line nearest the axis line through Point (the line's own point when the two
    ' are parallel).
    Private Sub _NearestOnLine(ByVal Point As Esprit.Point, ByVal Line As Esprit.Line, ByRef Qx As Double, ByRef Qy As Double, ByRef Qz As Double)
        Dim B As Double = Line.Ux * _Ax + Line.Uy * _Ay + Line.Uz * _Az
        Dim C As Double = Line.Ux * Line.Ux + Line.Uy * Line.Uy + Line.Uz * Line.Uz
        Dim Denominator As Double = C - B * B
        If Denominator < 0.000000001 Then Return
        Dim Rx As Double = Line.X - Point.X, Ry As Double = Line.Y - Point.Y, Rz As Double = Line.Z - Point.Z
        Dim D As Double = _AlongAxis(Point, Line.X, Line.Y, Line.Z)
        Dim E As Double = Rx * Line.Ux + Ry * Line.Uy + Rz * Line.Uz
        Dim T As Double = (B * D - E) / Denominator
        Qx = Line.X + T * Line.Ux
        Qy = Line.Y + T * Line.Uy
        Qz = Line.Z + T * Line.Uz
    End Sub

End Class
