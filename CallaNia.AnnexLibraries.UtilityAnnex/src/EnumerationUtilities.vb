''' <summary>
''' Helpers over the members of an enumeration. T must be an Enum; other structures throw
''' ArgumentException.
''' </summary>
Public Class EnumerationUtilities

#Region " Public Methods"

  ''' <summary>
  ''' The largest value any member of the enumeration has, as an Integer.
  ''' </summary>
  Public Shared Function GetMaxEnumValue(Of T As Structure)() As Integer
    Return [Enum].GetValues(GetType(T)).Cast(Of Object)().Max(Function(value) Convert.ToInt32(value))
  End Function

  ''' <summary>
  ''' Every member name with its value. Several names of one value each get their own entry.
  ''' </summary>
  Public Shared Function ToDictionary(Of T As Structure)() As Dictionary(Of String, T)
    Dim result As New Dictionary(Of String, T)
    For Each name As String In [Enum].GetNames(GetType(T))
      result.Add(name, CType([Enum].Parse(GetType(T), name), T))
    Next
    Return result
  End Function

#End Region

End Class
