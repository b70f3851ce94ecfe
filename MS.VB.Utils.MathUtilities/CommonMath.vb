''' <summary>
''' Comparisons within a tolerance.
''' </summary>
Public Class CommonMath

    ''' <summary>
    ''' True when A and B differ by no more than Tolerance.
    ''' </summary>
    Public Shared Function IsEqual(ByVal A As Double, ByVal B As Double, ByVal Tolerance As Double) As Boolean
        Return CallaNia.AnnexLibraries.EspritAnnex.SystemTolerance.EqualWithinTolerance(A, B, Tolerance)
    End Function

End Class
