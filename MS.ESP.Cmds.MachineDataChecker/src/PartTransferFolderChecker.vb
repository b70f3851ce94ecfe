' Walks the Part Transfer folder. Each subfolder returned by FolderEx.GetSubFolders is treated as
' a machine-type folder, and its name is graded against _MachineTypeNames and
' _OldMachineTypeNames. Each file inside that subfolder then goes to a new PartTransferChecker,
' which shares this checker's application, log manager, check type and package name. GetFiles is
' never called on the Part Transfer folder itself, so files placed directly in it are not checked.
Option Strict Off

Imports System.IO
Imports MS.VB.Utils.ExplorerUtilities

Public Class PartTransferFolderChecker
    Inherits IChecker

#Region " Constructor "

    Public Sub New(ByRef Application As Esprit.Application, ByRef LogManager As LogManager, ByVal TargetPath As String, Optional ByVal CheckType As CheckTypes = CheckTypes.Unknown, Optional ByVal PackageName As String = "")
        MyBase.New(Application, LogManager, TargetPath, CheckType, , PackageName)
        _FolderName = "Technology\Part Transfer"
        _TargetName = Path.GetFileName(TargetPath)
    End Sub

#End Region

#Region " Methods "

    Public Overrides Sub DoCheck()
        Try
            ' If the folder does not exist, DoCheck returns without writing any log entry.
            If Directory.Exists(_TargetPath) = True Then
                _CheckTemplates()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub _CheckTemplates()
        Try
            Dim FolderEx As New FolderEx(_TargetPath)
            Dim FolderList As New List(Of IElement)
            FolderEx.GetSubFolders(FolderList)
            ' For Each casts each IElement to FolderEx here and to FileEx below. An element of
            ' another type would throw InvalidCastException, and that exception propagates out of
            ' DoCheck.
            For Each Folder As FolderEx In FolderList
                _CheckTemplateFolderName(Folder.Name)

                Dim FileList As New List(Of IElement)
                Folder.GetFiles(FileList)
                For Each File As FileEx In FileList
                    Dim Checker As New PartTransferChecker(_Application, _LogManager, File.FullName, _CheckType, _PackageName)
                    ' Each file is checked whatever its extension. An exception from one
                    ' PartTransferChecker stops the remaining files and folders.
                    Checker.DoCheck()
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' A name missing from _MachineTypeNames gives Caution. A name found there that is also in
    ''' _OldMachineTypeNames gives Caution asking for the latest name. Any other name gives
    ''' Information. Exceptions are swallowed, so the file checks for this folder still run.
    ''' </summary>
    Private Sub _CheckTemplateFolderName(ByVal FolderName As String)
        Try
            If _MachineTypeNames.Contains(FolderName) = False Then
                _LogManager.Add(_PackageName, _FolderName, FolderName, "Check folder name.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "File name is unknown machine type name.", DateAndTime.Now)
            Else
                If _OldMachineTypeNames.Contains(FolderName) = True Then
                    _LogManager.Add(_PackageName, _FolderName, FolderName, "Check folder name.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "File name is old machine type name. Please use the latest name.", DateAndTime.Now)
                Else
                    _LogManager.Add(_PackageName, _FolderName, FolderName, "Check folder name.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "File name is one of machine type names.", DateAndTime.Now)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes the machine type name from IPackageChecker, keeps only its last path segment, and
    ''' returns True when that segment contains an uppercase S or W. Contains is case-sensitive. A
    ''' Nothing name makes Contains throw, and the catch turns that into False.
    ''' </summary>
    Protected Function _ArePartTransferTemplatesRequired() As Boolean
        Dim Ret As Boolean = False
        Try
            Dim MachineTypeName As String = IPackageChecker.GetMachineTypeName()
            MachineTypeName = Path.GetFileName(MachineTypeName)
            If (MachineTypeName.Contains("S")) Or (MachineTypeName.Contains("W")) = True Then
                Ret = True
            End If
        Catch ex As Exception
        End Try

        Return Ret
    End Function

#End Region

End Class
