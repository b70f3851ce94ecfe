' Lazily creates and caches one equality comparer each for VBA code modules, components and
' references, so callers share a single instance of each through this module. The comparers have
' Friend constructors, so code outside the assembly can only get them from here. Code modules are
' equal when their line counts match and their full text matches ignoring case. Components are
' matched by type and name, and references by type, version, name, GUID and path. Each hash code
' uses only fields that Equals also requires to match.
Imports Microsoft.Vbe.Interop

Public Module VbeComparerProvider

    Private _CodeModuleComparer As VBCodeModuleEqualityComparer
    Public ReadOnly Property CodeModuleComparer As VBCodeModuleEqualityComparer
        Get
            ' Created on the first read; every later read returns the same cached instance.
            If _CodeModuleComparer Is Nothing Then
                _CodeModuleComparer = New VBCodeModuleEqualityComparer()
            End If

            Return _CodeModuleComparer
        End Get
    End Property

    Private _VBComponentOrientationComparer As VBComponentEqualityComparer
    Public ReadOnly Property VBComponentOrientationComparer As VBComponentEqualityComparer
        Get
            If _VBComponentOrientationComparer Is Nothing Then
                _VBComponentOrientationComparer = New VBComponentEqualityComparer()
            End If

            Return _VBComponentOrientationComparer
        End Get
    End Property

    Private _VBReferenceOrientationComparer As VBReferenceEqualityComparer
    Public ReadOnly Property VBReferenceOrientationComparer As VBReferenceEqualityComparer
        Get
            If _VBReferenceOrientationComparer Is Nothing Then
                _VBReferenceOrientationComparer = New VBReferenceEqualityComparer()
            End If

            Return _VBReferenceOrientationComparer
        End Get
    End Property
End Module

Public NotInheritable Class VBCodeModuleEqualityComparer : Inherits EqualityComparer(Of CodeModule)


    Friend Sub New()
    End Sub

    ''' <summary>
    ''' The two cheap count checks run first, so the full module text is read only when the sizes
    ''' match; a 10-line and a 12-line module return False without any text being fetched.
    ''' </summary>
    Public Overrides Function Equals(x As CodeModule, y As CodeModule) As Boolean
        If x.CountOfDeclarationLines <> y.CountOfDeclarationLines Then _
            Return False

        If x.CountOfLines <> y.CountOfLines Then _
            Return False

        ' The comparison ignores case, so modules whose text differs only in letter case (for
        ' example "Dim X" and "dim x") are equal.
        If Not x.Lines(1, x.CountOfLines).Equals(y.Lines(1, y.CountOfLines), StringComparison.OrdinalIgnoreCase) _
            Then Return False

        Return True
    End Function

    Public Overrides Function GetHashCode(obj As CodeModule) As Integer
        ' The text is uppercased before hashing, so modules that Equals treats as equal despite
        ' differing case still give the same hash.
        Return VbeUtilities.GetCode(obj).ToUpperInvariant.GetHashCode
    End Function

End Class

Public NotInheritable Class VBComponentEqualityComparer : Inherits EqualityComparer(Of VBComponent)

    Friend Sub New()
    End Sub

    Public Overrides Function Equals(x As VBComponent, y As VBComponent) As Boolean
        If x.Type <> y.Type Then _
            Return False

        If Not x.Name.Equals(y.Name, StringComparison.OrdinalIgnoreCase) _
            Then Return False

        Return True
    End Function

    Public Overrides Function GetHashCode(obj As VBComponent) As Integer
        ' Type is left out of the hash; this stays consistent because components that are equal
        ' always share a name.
        Return obj.Name.ToUpperInvariant.GetHashCode
    End Function

End Class

Public NotInheritable Class VBReferenceEqualityComparer : Inherits EqualityComparer(Of Reference)

    Friend Sub New()
    End Sub

    Public Overrides Function Equals(x As Reference, y As Reference) As Boolean
        If x.Type <> y.Type Then _
            Return False

        If x.Major <> y.Major Then _
            Return False

        If x.Minor <> y.Minor Then _
            Return False

        If Not x.Name.Equals(y.Name, StringComparison.OrdinalIgnoreCase) _
            Then Return False

        If Not x.Guid.Equals(y.Guid) _
            Then Return False

        If Not x.FullPath.Equals(y.FullPath, StringComparison.OrdinalIgnoreCase) _
            Then Return False

        Return True
    End Function

    Public Overrides Function GetHashCode(obj As Reference) As Integer
        ' Hashes on the GUID alone; equal references always share a GUID, and references that
        ' differ only in version or path land on the same hash and are told apart by Equals.
        Return obj.Guid.GetHashCode
    End Function

End Class
