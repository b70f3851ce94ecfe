''' <summary>
''' Chooses how a hole feature is offset.
''' </summary>
Public Class PTopOffsetStrategyFactory

    ''' <summary>
    ''' The strategy that moves the feature's points along its axis (the W axis of its plane).
    ''' Nothing when no offset distance can be found: the feature has no points, no plane or a
    ''' plane without a W direction.
    ''' </summary>
    Public Shared Function Create(ByVal Document As Esprit.Document, ByVal PTop As Esprit.FeaturePtop) As PTopOffsetStrategy
        If PTop Is Nothing OrElse PTop.Count = 0 OrElse PTop.Plane Is Nothing Then Return Nothing
        With PTop.Plane
            Dim Length As Double = Math.Sqrt(.Wx * .Wx + .Wy * .Wy + .Wz * .Wz)
            If Length < 0.000001 Then Return Nothing
            Return New PTopOffsetStrategy(Document, PTop, .Wx / Length, .Wy / Length, .Wz / Length)
        End With
    End Function

End Class
