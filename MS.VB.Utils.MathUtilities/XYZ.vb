''' <summary>
''' A point or vector in 3D.
''' </summary>
Public Class XYZ

    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double

    Public Sub New()
    End Sub

    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Me.X = X
        Me.Y = Y
        Me.Z = Z
    End Sub

    ''' <summary>
    ''' Copies the coordinates into Target (020's IStation and ITool).
    ''' </summary>
    Public Sub CopyTo(ByVal Target As XYZ)
        Target.X = X
        Target.Y = Y
        Target.Z = Z
    End Sub

End Class
