Imports Esprit
Imports ESPRIT.OptionsConfiguration
    ''' <summary>
    ''' This class provides utilities to support backup file copy
    ''' </summary>
Public Class AutoSaveUtilities
    ''' <summary>
    ''' Check if the autosave option is on
    ''' </summary>
    ''' <returns><c>True</c> if autosave is enabled; otherwise <c>False</c>.</returns>
    Public Shared Function AutoSaveEnabled() As Boolean
        ' A new configuration is built on every call, so each call reflects the options as they
        ' currently are.
        Return Factory.CreateConfiguration(True).AutoSave.AutoSaveEnabled
    End Function
    ''' <summary>
    ''' Check if Backup to the File Folder option is selected.
    ''' </summary>
    ''' <returns><c>True</c> if backups go to the file folder; otherwise <c>False</c>.</returns>
    Public Shared Function BackUpToFileFolder() As Boolean
        Return Factory.CreateConfiguration(True).AutoSave.BackUpToFileFolder
    End Function
    ''' <summary>
    ''' Get the alternate backup folder name
    ''' </summary>
    ''' <returns>The alternate backup folder.</returns>
    Public Shared Function BackUpFolder() As String
        Return Factory.CreateConfiguration(True).AutoSave.BackUpFolder
    End Function
    ''' <summary>
    ''' Try to save a .bak file based on options
    ''' </summary>
    ''' <returns><c>True</c> if the backup file was written; otherwise <c>False</c>.</returns>
    Public Shared Function TrySaveBackupFile() As Boolean
        'First check if the current document is saved
        Dim filePath = EspritManager.DocumentProperties.Path
        Dim success As Boolean
        ' An unsaved document has no path, so no backup is attempted and the result is False.
        If Not String.IsNullOrWhiteSpace(filePath) Then
            Dim bakFile As String
            If AutoSaveUtilities.BackUpToFileFolder() Then
                ' The suffix is appended after the extension. For example, part.esp becomes
                ' part.esp_bak beside the document.
                bakFile = filePath + "_bak"
            Else
                Dim bakFolder As String = AutoSaveUtilities.BackUpFolder()
                ' If the configured backup folder does not exist, the backup falls back to the
                ' document's own folder instead of failing.
                If System.IO.Directory.Exists(bakFolder) Then
                    bakFile = System.IO.Path.Combine(bakFolder, System.IO.Path.GetFileName(filePath) + "_bak")
                Else
                    bakFile = filePath + "_bak"
                End If
            End If

            ' Exceptions from saving are swallowed. Success depends only on the backup file
            ' existing afterwards.
            Try
                'Now Write
                EspritManager.Document.SaveCopyAs(bakFile)
                success = System.IO.File.Exists(bakFile)
            Catch ex As Exception

            End Try
        End If
        Return success

    End Function

End Class
