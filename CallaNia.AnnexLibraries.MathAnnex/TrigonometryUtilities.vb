''' <summary>
''' Shared helpers for angles: degrees and radians, full sweeps.
''' </summary>
Public Class TrigonometryUtilities

    Private Const AngleTolerance As Double = 0.000000001

    ''' <summary>
    ''' Radians to degrees.
    ''' </summary>
    Public Shared Function R2D(ByVal radians As Double) As Double
        Return radians * 180.0 / Math.PI
    End Function

    ''' <summary>
    ''' Degrees to radians.
    ''' </summary>
    Public Shared Function D2R(ByVal degrees As Double) As Double
        Return degrees * Math.PI / 180.0
    End Function

    ''' <summary>
    ''' True when the sweep from <paramref name="startAngle"/> to <paramref name="endAngle"/>
    ''' (radians) is a full circle.
    ''' </summary>
    Public Shared Function SweepIsTwicePi(ByVal startAngle As Double, ByVal endAngle As Double) As Boolean
        Return Math.Abs(Math.Abs(endAngle - startAngle) - 2.0 * Math.PI) < AngleTolerance
    End Function

End Class
