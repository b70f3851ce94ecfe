Imports System.IO

''' <summary>
''' File helpers that report failure as False instead of throwing.
''' </summary>
Public Class FileUtilities

#Region " Public Methods"

  ''' <summary>
  ''' True when the existing file can be opened for writing: it is not read-only and no other
  ''' process holds it locked. The file is not changed. A missing file gives False.
  ''' </summary>
  Public Shared Function Writable(ByVal pathName As String) As Boolean
    Try
      If (File.GetAttributes(pathName) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then Return False
      Using stream As New FileStream(pathName, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
      End Using
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Moves (renames) the file. Returns False when it can't be moved, for example when the
  ''' destination exists already.
  ''' </summary>
  Public Shared Function TryMoveFile(ByVal sourcePathName As String, ByVal destinationPathName As String) As Boolean
    Try
      File.Move(sourcePathName, destinationPathName)
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Deletes the file. Returns True when no file is left at the path, so a file that was never
  ''' there also gives True.
  ''' </summary>
  Public Shared Function TryDeleteFile(ByVal pathName As String) As Boolean
    Try
      If File.Exists(pathName) Then File.Delete(pathName)
    Catch ex As Exception
      Return False
    End Try
    Return Not File.Exists(pathName)
  End Function

#End Region

End Class
