Imports System.IO
Imports System.Reflection

''' <summary>
''' Folders of the host installation that add-ins use. The install folder is the parent of the
''' running program's folder (X\Prog gives X), and each add-in's folder sits under X\AddIns.
''' </summary>
Public Class EspritAddInUtilities

#Region " Fields"

  Private Const AddInsFolderName As String = "AddIns"

  Private Const DataFolderName As String = "Data"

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

#End Region

End Class
