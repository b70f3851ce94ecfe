Imports System.IO

''' <summary>
''' Helpers for path names.
''' </summary>
Public Class PathNameUtilities

#Region " Public Methods"

  ''' <summary>
  ''' A path name that no file or folder uses comes back unchanged; otherwise numbers from 1 up
  ''' are put before the extension until a free name is found: "C:\Parts\Part" gives
  ''' "C:\Parts\Part1", "Part.esp" gives "Part1.esp".
  ''' </summary>
  Public Shared Function GetUniqueFileName(ByVal pathName As String) As String
    If Not PathExists(pathName) Then Return pathName

    Dim count As Integer = 0
    Dim uniqueName As String
    Do
      count += 1
      uniqueName = pathName.InsertAheadOfExtension(count.ToString)
    Loop While PathExists(uniqueName)
    Return uniqueName
  End Function

  ''' <summary>
  ''' True when the path name ends in the extension, compared without regard to case. The
  ''' extension may be given with or without its leading dot.
  ''' </summary>
  Public Shared Function HasExtension(ByVal pathName As String, ByVal extension As String) As Boolean
    If String.IsNullOrEmpty(pathName) OrElse String.IsNullOrEmpty(extension) Then Return False
    If Not extension.StartsWith(".") Then extension = "." & extension
    Return String.Equals(Path.GetExtension(pathName), extension, StringComparison.OrdinalIgnoreCase)
  End Function

#End Region

#Region " Private Methods"

  Private Shared Function PathExists(ByVal pathName As String) As Boolean
    Return File.Exists(pathName) OrElse Directory.Exists(pathName)
  End Function

#End Region

End Class
