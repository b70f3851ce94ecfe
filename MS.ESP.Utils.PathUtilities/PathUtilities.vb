Imports Microsoft.Win32

''' <summary>
''' The host's folders: its install folder is the registry value CurrentPath under the host's
''' registry key in HKLM; its data folders are under "Data" there. A module,
''' so callers that import the namespace may call its members unqualified.
''' </summary>
Public Module PathUtilities

    Private ReadOnly _HostKeyNames() As String = {"Software\Wow6432Node\D.P.Technology\esprit", "Software\D.P.Technology\esprit"}

    ''' <summary>
    ''' The host's data folder's sub-folder, e.g. GetDataFolder("Technology") gives
    ''' &lt;install folder&gt;\Data\Technology. The folder need not exist.
    ''' </summary>
    Public Function GetDataFolder(ByVal Name As String) As String
        Return Path.Combine(Path.Combine(_GetInstallFolder(), "Data"), Name)
    End Function

    ''' <summary>
    ''' The folder for the user's own data: &lt;install folder&gt;\USER.
    ''' </summary>
    Public Function GetUSERFolder() As String
        Return Path.Combine(_GetInstallFolder(), "USER")
    End Function

    Private Function _GetInstallFolder() As String
        For Each KeyName As String In _HostKeyNames
            Using Key As RegistryKey = Registry.LocalMachine.OpenSubKey(KeyName)
                If Key Is Nothing Then Continue For
                Dim Value As Object = Key.GetValue("CurrentPath")
                If Value IsNot Nothing AndAlso CStr(Value) <> "" Then Return CStr(Value)
            End Using
        Next
        Throw New DirectoryNotFoundException("The host's install folder (registry value CurrentPath) is not set.")
    End Function

End Module
