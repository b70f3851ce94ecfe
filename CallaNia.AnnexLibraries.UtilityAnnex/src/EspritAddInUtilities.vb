Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Folders of the host installation that add-ins use. The install folder is the parent of the
''' running program's folder (X\Prog gives X), and each add-in's folder sits under X\AddIns.
''' </summary>
Public Class EspritAddInUtilities

#Region " Fields"

  Private Const AddInsFolderName As String = "AddIns"

  Private Const DataFolderName As String = "Data"

  Private Const UserFolderName As String = "USER"

  Private Const TechnologyFolderName As String = "Technology"

  Private Shared ReadOnly HostKeyNames() As String = {"Software\Wow6432Node\D.P.Technology\esprit", "Software\D.P.Technology\esprit"}

#End Region

#Region " Public Methods"

  ''' <summary>
  ''' Sets returnDataFolder to the add-in's data folder, X\AddIns\&lt;addInName&gt;\Data, and returns
  ''' whether that folder exists. The path is set either way, so a missing folder can be
  ''' reported.
  ''' </summary>
  Public Shared Function HasDataFolder(ByVal addInName As String, ByRef returnDataFolder As String) As Boolean
    returnDataFolder = Path.Combine(GetInstallPath(), AddInsFolderName, addInName, DataFolderName)
    Return Directory.Exists(returnDataFolder)
  End Function

  ''' <summary>
  ''' Sets returnFolder to the sub-folder of the user's technology folder,
  ''' &lt;host folder&gt;\USER\Technology\&lt;subFolderName&gt;, and returns whether that folder exists. The
  ''' host folder is the host's registry value CurrentPath (the install folder when it is not
  ''' set). The path is set either way, so a missing folder can be reported.
  ''' </summary>
  Public Shared Function HasUserTechnologySubFolder(ByVal subFolderName As String, ByRef returnFolder As String) As Boolean
    returnFolder = Path.Combine(GetHostPath(), UserFolderName, TechnologyFolderName, subFolderName)
    Return Directory.Exists(returnFolder)
  End Function

#End Region

#Region " Private Methods"

  ''' <summary>
  ''' The parent of the folder of the program that runs (the host), or of this library when no
  ''' program assembly is known.
  ''' </summary>
  Private Shared Function GetInstallPath() As String
    Dim programAssembly As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
    Dim programFolder As String = Path.GetDirectoryName(programAssembly.Location)
    Dim installFolder As DirectoryInfo = Directory.GetParent(programFolder)
    Return If(installFolder IsNot Nothing, installFolder.FullName, programFolder)
  End Function

  ''' <summary>
  ''' The registry value CurrentPath under HKLM Software\[Wow6432Node\]D.P.Technology\esprit, or
  ''' the install folder when it is not set.
  ''' </summary>
  Private Shared Function GetHostPath() As String
    For Each keyName As String In HostKeyNames
      Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyName)
        If key Is Nothing Then Continue For
        Dim value As Object = key.GetValue("CurrentPath")
        If value IsNot Nothing AndAlso CStr(value) <> "" Then Return CStr(value)
      End Using
    Next
    Return GetInstallPath()
  End Function

#End Region

End Class
