''' <summary>
''' A 4x4 homogeneous transformation matrix (row-major; a point is a column vector with w = 1).
''' New gives the identity.
''' </summary>
Public Class Matrix4x4

    Private _M(3, 3) As Double

    Public Sub New()
        For i As Integer = 0 To 3
            _M(i, i) = 1.0
        Next
    End Sub

    Default Public Property Item(ByVal Row As Integer, ByVal Column As Integer) As Double
        Get
            Return _M(Row, Column)
        End Get
        Set(ByVal Value As Double)
            _M(Row, Column) = Value
        End Set
    End Property

    ''' <summary>
    ''' The product A * B (B is applied first).
    ''' </summary>
    Public Shared Function Multiply(ByVal A As Matrix4x4, ByVal B As Matrix4x4) As Matrix4x4
        Dim Result As New Matrix4x4
        For i As Integer = 0 To 3
            For j As Integer = 0 To 3
                Dim Sum As Double = 0.0
                For k As Integer = 0 To 3
                    Sum += A(i, k) * B(k, j)
                Next
                Result(i, j) = Sum
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' The point P transformed by M (rotation and translation).
    ''' </summary>
    Public Shared Function Multiply(ByVal M As Matrix4x4, ByVal P As XYZ) As XYZ
        Return New XYZ( _
            M(0, 0) * P.X + M(0, 1) * P.Y + M(0, 2) * P.Z + M(0, 3), _
            M(1, 0) * P.X + M(1, 1) * P.Y + M(1, 2) * P.Z + M(1, 3), _
            M(2, 0) * P.X + M(2, 1) * P.Y + M(2, 2) * P.Z + M(2, 3))
    End Function

    Public Shared Function CreateTranslationMatrix(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Matrix4x4
        Dim Result As New Matrix4x4
        Result(0, 3) = X
        Result(1, 3) = Y
        Result(2, 3) = Z
        Return Result
    End Function

    ''' <summary>
    ''' Rotation about X by Angle degrees (counter-clockwise looking down the axis).
    ''' </summary>
    Public Shared Function CreateXRotationMatrix(ByVal Angle As Double) As Matrix4x4
        Dim C As Double = Math.Cos(Angle * Math.PI / 180.0), S As Double = Math.Sin(Angle * Math.PI / 180.0)
        Dim Result As New Matrix4x4
        Result(1, 1) = C : Result(1, 2) = -S
        Result(2, 1) = S : Result(2, 2) = C
        Return Result
    End Function

    ''' <summary>
    ''' Rotation about Y by Angle degrees.
    ''' </summary>
    Public Shared Function CreateYRotationMatrix(ByVal Angle As Double) As Matrix4x4
        Dim C As Double = Math.Cos(Angle * Math.PI / 180.0), S As Double = Math.Sin(Angle * Math.PI / 180.0)
        Dim Result As New Matrix4x4
        Result(0, 0) = C : Result(0, 2) = S
        Result(2, 0) = -S : Result(2, 2) = C
        Return Result
    End Function

    ''' <summary>
    ''' Rotation about Z by Angle degrees.
    ''' </summary>
    Public Shared Function CreateZRotationMatrix(ByVal Angle As Double) As Matrix4x4
        Dim C As Double = Math.Cos(Angle * Math.PI / 180.0), S As Double = Math.Sin(Angle * Math.PI / 180.0)
        Dim Result As New Matrix4x4
        Result(0, 0) = C : Result(0, 1) = -S
        Result(1, 0) = S : Result(1, 1) = C
        Return Result
    End Function

    ''' <summary>
    ''' World to local: the local system has axes U, V and W = U x V (normalized) at Origin
    ''' (Nothing: the world origin).
    ''' </summary>
    Public Shared Function CreateTransformMatrixToLocalCoord(ByVal U As XYZ, ByVal V As XYZ, ByVal Origin As XYZ) As Matrix4x4
        Dim Axes()() As Double = _Axes(U, V)
        Dim O As XYZ = If(Origin, New XYZ(0, 0, 0))
        Dim Result As New Matrix4x4
        For i As Integer = 0 To 2
            Result(i, 0) = Axes(i)(0) : Result(i, 1) = Axes(i)(1) : Result(i, 2) = Axes(i)(2)
            Result(i, 3) = -(Axes(i)(0) * O.X + Axes(i)(1) * O.Y + Axes(i)(2) * O.Z)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Local to world: the inverse of CreateTransformMatrixToLocalCoord.
    ''' </summary>
    Public Shared Function CreateTransformMatrixToWorldCoord(ByVal U As XYZ, ByVal V As XYZ, ByVal Origin As XYZ) As Matrix4x4
        Dim Axes()() As Double = _Axes(U, V)
        Dim O As XYZ = If(Origin, New XYZ(0, 0, 0))
        Dim Result As New Matrix4x4
        For i As Integer = 0 To 2
            Result(0, i) = Axes(i)(0) : Result(1, i) = Axes(i)(1) : Result(2, i) = Axes(i)(2)
        Next
        Result(0, 3) = O.X : Result(1, 3) = O.Y : Result(2, 3) = O.Z
        Return Result
    End Function

    ' The unit axes U, V (made perpendicular to U) and W = U x V.
    Private Shared Function _Axes(ByVal U As XYZ, ByVal V As XYZ) As Double()()
        Dim Ux() As Double = _Unit(U.X, U.Y, U.Z)
        Dim Dot As Double = V.X * Ux(0) + V.Y * Ux(1) + V.Z * Ux(2)
        Dim Vx() As Double = _Unit(V.X - Dot * Ux(0), V.Y - Dot * Ux(1), V.Z - Dot * Ux(2))
        Dim Wx() As Double = {Ux(1) * Vx(2) - Ux(2) * Vx(1), Ux(2) * Vx(0) - Ux(0) * Vx(2), Ux(0) * Vx(1) - Ux(1) * Vx(0)}
        Return New Double()() {Ux, Vx, Wx}
    End Function

    Private Shared Function _Unit(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Double()
        Dim Length As Double = Math.Sqrt(X * X + Y * Y + Z * Z)
        If Length = 0.0 Then Throw New ArgumentException("Zero-length axis")
        Return New Double() {X / Length, Y / Length, Z / Length}
    End Function

End Class
