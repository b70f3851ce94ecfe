''' <summary>
''' A folder: its sub-folders and files, and the shared folder operations.
''' </summary>
Public Class FolderEx
    Implements IElement

    Private _Info As DirectoryInfo

    Public Sub New(ByVal Path As String)
        _Info = New DirectoryInfo(Path)
    End Sub

    Public ReadOnly Property Name() As String Implements IElement.Name
        Get
            Return _Info.Name
        End Get
    End Property

    Public ReadOnly Property FullName() As String Implements IElement.FullName
        Get
            Return _Info.FullName
        End Get
    End Property

    ''' <summary>
    ''' Adds the sub-folders (not recursive), sorted by name, to the list.
    ''' </summary>
    Public Sub GetSubFolders(ByRef Elements As List(Of IElement))
        Dim Paths() As String = Directory.GetDirectories(_Info.FullName)
        Array.Sort(Paths, StringComparer.OrdinalIgnoreCase)
        For Each Path As String In Paths
            Elements.Add(New FolderEx(Path))
        Next
    End Sub

    ''' <summary>
    ''' Adds the files directly in the folder, sorted by name, to the list.
    ''' </summary>
    Public Sub GetFiles(ByRef Elements As List(Of IElement))
        Dim Paths() As String = Directory.GetFiles(_Info.FullName)
        Array.Sort(Paths, StringComparer.OrdinalIgnoreCase)
        For Each Path As String In Paths
            Elements.Add(New FileEx(Path))
        Next
    End Sub

    ''' <summary>
    ''' Creates the folder (and its parents) when missing.
    ''' </summary>
    Public Shared Sub Create(ByVal Path As String)
        If Not Directory.Exists(Path) Then Directory.CreateDirectory(Path)
    End Sub

    ''' <summary>
    ''' Deletes the folder with everything in it; a missing folder is no error.
    ''' </summary>
    Public Shared Sub Delete(ByVal Path As String)
        If Directory.Exists(Path) Then Directory.Delete(Path, True)
    End Sub

    ''' <summary>
    ''' Deletes everything in the folder and keeps the folder.
    ''' </summary>
    Public Shared Sub DeleteElements(ByVal Path As String)
        If Not Directory.Exists(Path) Then Return
        For Each File As String In Directory.GetFiles(Path)
            IO.File.Delete(File)
        Next
        For Each SubFolder As String In Directory.GetDirectories(Path)
            Directory.Delete(SubFolder, True)
        Next
    End Sub

    ''' <summary>
    ''' Moves (renames) a folder. When the destination exists: with IsBackup it is first renamed to
    ''' BackupPrefix &amp; its name (an older backup is deleted), else with IsOverwrite it is deleted,
    ''' else the move fails.
    ''' </summary>
    Public Shared Sub Move(ByVal SourcePath As String, ByVal DestinationPath As String, ByVal IsOverwrite As Boolean, ByVal BackupPrefix As String, ByVal IsBackup As Boolean)
        If Directory.Exists(DestinationPath) Then
            If IsBackup Then
                Dim BackupPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(DestinationPath.TrimEnd(IO.Path.DirectorySeparatorChar)), BackupPrefix & IO.Path.GetFileName(DestinationPath.TrimEnd(IO.Path.DirectorySeparatorChar)))
                Delete(BackupPath)
                Directory.Move(DestinationPath, BackupPath)
            ElseIf IsOverwrite Then
                Delete(DestinationPath)
            Else
                Throw New IOException("Folder exists: " & DestinationPath)
            End If
        End If
        Dim Parent As String = IO.Path.GetDirectoryName(DestinationPath.TrimEnd(IO.Path.DirectorySeparatorChar))
        If Not String.IsNullOrEmpty(Parent) Then Create(Parent)
        Directory.Move(SourcePath, DestinationPath)
    End Sub

End Class
