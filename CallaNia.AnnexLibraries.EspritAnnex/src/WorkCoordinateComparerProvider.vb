''' <summary>
''' Supplies equality comparers for Esprit work coordinates, for dictionaries, sets and LINQ.
''' WorkCoordinateEqualityComparer checks NumberStandard, NumberAdditional, rotary clearance and
''' rotate type, then passes the geometry to WorkCoordinateOrientationDataEqualityComparer. That
''' comparer checks both planes structurally and the offsets and angle within the system tolerance.
''' Both constructors are Friend, so outside the assembly the instances come from the
''' WorkCoordinateComparerProvider module, which creates each one on first use and shares it.
''' </summary>
Public NotInheritable Class WorkCoordinateEqualityComparer
    Inherits EqualityComparer(Of Esprit.IWorkCoordinate)

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' The exact checks run before the tolerance and plane checks, and the first mismatch returns
    ''' False. Both arguments must be non-Nothing, because their members are read without a check.
    ''' </summary>
    Public Overrides Function Equals(ByVal workCoordinate1 As Esprit.IWorkCoordinate,
                                     ByVal workCoordinate2 As Esprit.IWorkCoordinate) As Boolean
        With workCoordinate1
            If .NumberStandard <> workCoordinate2.NumberStandard Then
                Return False
            End If
            If .NumberAdditional <> workCoordinate2.NumberAdditional Then
                Return False
            End If
            ' Rotary clearance is a Double, so it only has to agree within
            ' SystemToleranceProvider's tolerance.
            If Not SystemToleranceProvider.EqualWithinTolerance(.RotaryClearance, workCoordinate2.RotaryClearance) Then
                Return False
            End If
            If .RotateType <> workCoordinate2.RotateType Then
                Return False
            End If
            ' The shared orientation comparer adds the plane, offset and angle checks, so all of
            ' those must also match.
            If Not WorkCoordinateComparerProvider.WorkCoordinateOrientationComparer.Equals(workCoordinate1,
                                                                              workCoordinate2) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' The hash comes only from the fields compared exactly (numbers and rotate type), so
    ''' coordinates that compare equal always share a hash.
    ''' </summary>
    Public Overrides Function GetHashCode(ByVal workCoordinate As Esprit.IWorkCoordinate) As Integer
        Return workCoordinate.NumberStandard.GetHashCode() Xor
               workCoordinate.NumberAdditional.GetHashCode() Xor
               workCoordinate.RotateType.GetHashCode()
    End Function
End Class

Public NotInheritable Class WorkCoordinateOrientationDataEqualityComparer
    Inherits EqualityComparer(Of Esprit.IWorkCoordinate)

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Plane and WorkPlane go through the structural plane comparer, and the three offsets and
    ''' Angle must each agree within tolerance; the first mismatch returns False.
    ''' </summary>
    Public Overrides Function Equals(ByVal workCoordinate1 As Esprit.IWorkCoordinate,
                                     ByVal workCoordinate2 As Esprit.IWorkCoordinate) As Boolean
        With workCoordinate1
            If Not PlaneStructureComparerProvider.PlaneStructureComparer.Equals(.Plane,
                                                                                workCoordinate2.Plane) Then
                Return False
            End If
            If Not PlaneStructureComparerProvider.PlaneStructureComparer.Equals(.WorkPlane,
                                                                                workCoordinate2.WorkPlane) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.XOffset, workCoordinate2.XOffset) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.YOffset, workCoordinate2.YOffset) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.ZOffset, workCoordinate2.ZOffset) Then
                Return False
            End If
            If Not SystemToleranceProvider.EqualWithinTolerance(.Angle, workCoordinate2.Angle) Then
                Return False
            End If
        End With
        Return True
    End Function

    Public Overrides Function GetHashCode(ByVal workCoordinate As Esprit.IWorkCoordinate) As Integer
        ' Every compared field is matched within tolerance or structurally, so no field can
        ' be hashed consistently; a constant hash keeps equal items together.
        Return 0
    End Function
End Class

''' <summary>
''' HideModuleName keeps the module name out of IntelliSense, so callers see the two comparer
''' properties directly.
''' </summary>
<HideModuleName>
Public Module WorkCoordinateComparerProvider
    ''' <summary>
    ''' Created on the first read and then reused; nothing resets it, so every caller gets the same
    ''' instance.
    ''' </summary>
    Private _WorkCoordinateComparer As WorkCoordinateEqualityComparer
    Public ReadOnly Property WorkCoordinateComparer As WorkCoordinateEqualityComparer
        Get
            If _WorkCoordinateComparer Is Nothing Then
                _WorkCoordinateComparer = New WorkCoordinateEqualityComparer
            End If
            Return _WorkCoordinateComparer
        End Get
    End Property

    Private _WorkCoordinateOrientationComparer As WorkCoordinateOrientationDataEqualityComparer
    Public ReadOnly Property WorkCoordinateOrientationComparer As WorkCoordinateOrientationDataEqualityComparer
        Get
            If _WorkCoordinateOrientationComparer Is Nothing Then
                _WorkCoordinateOrientationComparer = New WorkCoordinateOrientationDataEqualityComparer
            End If
            Return _WorkCoordinateOrientationComparer
        End Get
    End Property
End Module
