Imports System.IO

''' <summary>
''' Folder helpers that report failure as False instead of throwing.
''' </summary>
Public Class DirectoryUtilities

#Region " Public Methods"

  ''' <summary>
  ''' Creates the folder, with any missing parents, when it does not exist yet. Returns True when
  ''' the folder exists afterward; False for an empty path or when it can't be created.
  ''' </summary>
  Public Shared Function TryGetDirectory(ByVal folder As String) As Boolean
    If String.IsNullOrWhiteSpace(folder) Then Return False
    Try
      If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
    Catch ex As Exception
      Return False
    End Try
    Return Directory.Exists(folder)
  End Function

#End Region

End Class
