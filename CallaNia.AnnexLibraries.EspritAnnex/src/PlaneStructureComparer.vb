' Compares Esprit planes value by value: two planes count as equal when none of the twelve
' differences in X, Y, Z and the Ux to Wz components is reported over tolerance by
' SystemToleranceProvider.OverTolerance. The module exposes one shared comparer instance, created
' the first time it is read. The comparer's Friend constructor means code outside this assembly
' can only get the instance through the module property.
Imports Esprit
Imports Eq = System.Collections.Generic.EqualityComparer(Of Esprit.ESPPLANE)

<HideModuleName()>
Public Module PlaneStructureComparerProvider

    Private _PlaneStructureComparer As PlaneStructureEqualityComparer

    Public ReadOnly Property PlaneStructureComparer As PlaneStructureEqualityComparer
        Get
            ' The instance is built on the first read and then reused, so every caller shares the
            ' same comparer.
            If _PlaneStructureComparer Is Nothing Then _PlaneStructureComparer = New PlaneStructureEqualityComparer
            Return _PlaneStructureComparer
        End Get
    End Property
End Module

Public NotInheritable Class PlaneStructureEqualityComparer
    Inherits Eq

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Each component is tested on its own, so equality within tolerance is not transitive: A may
    ''' equal B and B may equal C while A differs from C.
    ''' </summary>
    Public Overrides Function Equals(ByVal plane1 As ESPPLANE, ByVal plane2 As ESPPLANE) As Boolean

        ' Differences are taken as plane1 minus plane2. The first component reported over
        ' tolerance ends the comparison with False, and later components are not checked.
        If SystemToleranceProvider.OverTolerance(plane1.X - plane2.X) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Y - plane2.Y) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Z - plane2.Z) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Ux - plane2.Ux) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Uy - plane2.Uy) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Uz - plane2.Uz) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Vx - plane2.Vx) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Vy - plane2.Vy) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Vz - plane2.Vz) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Wx - plane2.Wx) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Wy - plane2.Wy) Then Return False
        If SystemToleranceProvider.OverTolerance(plane1.Wz - plane2.Wz) Then Return False

        Return True

    End Function

    Public Overrides Function GetHashCode(ByVal planeStructure As ESPPLANE) As Integer
        ' Planes equal within tolerance may differ in every component, so only a constant hash agrees with Equals.
        Return 0
    End Function
End Class
