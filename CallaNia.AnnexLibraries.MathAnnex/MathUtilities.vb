''' <summary>
''' Shared helpers for plain numbers: even step-overs and random integers.
''' </summary>
Public Class MathUtilities

    Private Shared ReadOnly _Random As New Random()

    ''' <summary>
    ''' The largest step not above <paramref name="stepOver"/> that divides the range from
    ''' <paramref name="startValue"/> to <paramref name="endValue"/> into equal steps;
    ''' <paramref name="count"/> gets the number of steps.
    ''' </summary>
    Public Shared Function EvenStepOver(ByVal startValue As Double, ByVal endValue As Double, ByVal stepOver As Double, ByRef count As Integer) As Double
        Dim range As Double = Math.Abs(endValue - startValue)
        count = CInt(Math.Ceiling(range / stepOver))
        If count < 1 Then
            count = 1
            Return range
        End If
        Return range / count
    End Function

    ''' <summary>
    ''' A random integer from <paramref name="minValue"/> to <paramref name="maxValue"/>; the
    ''' maximum itself is one of the results only when <paramref name="inclusive"/> is True.
    ''' </summary>
    Public Shared Function GetRandom(ByVal minValue As Integer, ByVal maxValue As Integer, ByVal inclusive As Boolean) As Integer
        SyncLock _Random
            Return _Random.Next(minValue, If(inclusive, maxValue + 1, maxValue))
        End SyncLock
    End Function

End Class
