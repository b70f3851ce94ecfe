' Checks a package's Technology folder: it logs whether the folder exists and, if it does, hands
' its contents to child checkers. With PostPackages only the Custom Settings subfolder is checked.
' Otherwise every .ems machine setup file in the folder is checked and counted, and then the Part
' Transfer, Custom Settings and Auto Park subfolders are passed to their folder checkers. All
' children share this instance's application, log manager, check type and package name, so their
' records go into one log in call order.
Option Strict Off

Imports System.IO
Imports MS.VB.Utils.ExplorerUtilities

Public Class TechnologyFolderChecker
    Inherits IChecker

#Region " Constructor "

    Public Sub New(ByRef Application As Esprit.Application, ByRef LogManager As LogManager, ByVal TargetPath As String, Optional ByVal CheckType As CheckTypes = CheckTypes.Unknown, Optional ByVal PackageName As String = "")
        MyBase.New(Application, LogManager, TargetPath, CheckType, , PackageName)
        ' No _TargetName is set here; folder-level records from this class pass an empty file name
        ' instead.
        _FolderName = "Technology"
    End Sub

#End Region

#Region " Methods "

    Public Overrides Sub DoCheck()
        Try
            If Directory.Exists(_TargetPath) = True Then
                _LogManager.Add(_PackageName, _FolderName, "", "Check folder existence.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Folder is existing.", DateAndTime.Now)
                _CheckElements()
            Else
                ' A missing Technology folder is a Warning, and no sub-check runs.
                _LogManager.Add(_PackageName, _FolderName, "", "Check folder existence.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Folder is not existing.", DateAndTime.Now)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub _CheckElements()
        Try
            ' In the full run the order fixes the log sequence: machine setups, then part
            ' transfer, custom settings and auto park. An exception in any step skips the steps
            ' after it.
            If CheckType = CheckTypes.PostPackages Then
                _CheckCustomSettings()
            Else
                _CheckMachineSetups()
                _CheckPartTransfers()
                _CheckCustomSettings()
                _CheckAutoPark()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region " MachineSetup "

    Private Sub _CheckMachineSetups()
        Try
            Dim FolderEx As New FolderEx(_TargetPath)
            Dim FileList As New List(Of IElement)
            Dim FileNameList As New List(Of String)
            FolderEx.GetFiles(FileList)
            For Each File As FileEx In FileList
                ' The comparison ignores case, so .EMS and .Ems also count. Other files are
                ' neither checked nor counted.
                If (String.Compare(File.Extension, ".ems", True) = 0) Then
                    Dim Checker As New MachineSetupChecker(_Application, _LogManager, File.FullName, _CheckType, _PackageName)
                    Checker.DoCheck()
                    ' The name is added only after DoCheck returns normally. A file whose check
                    ' throws ends this method through the rethrow before the count is logged.
                    FileNameList.Add(File.Name)
                End If
            Next

            ' An even count of 2 or more is fine. An odd count above 1 falls into the odd-count
            ' branch, and a count of 0 or 1 reaches the "less than two" branch.
            If FileNameList.Count > 1 AndAlso FileNameList.Count Mod 2 = 0 Then
                _LogManager.Add(_PackageName, _FolderName, "", "Check number of machine setups.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Number of machine setups is two or more.", DateAndTime.Now)
            ElseIf FileNameList.Count > 1 Then
                _LogManager.Add(_PackageName, _FolderName, "", "Check number of machine setups.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Number of Machine Setup is not even.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, "", "Check number of machine setups.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Number of machine setups is less than two.", DateAndTime.Now)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " CustomSettings "

    Private Sub _CheckCustomSettings()
        ' This method does not test whether the joined subfolder path exists; the child checker
        ' receives it either way.
        Dim CustomSettingsChecker As New CustomSettingsFolderChecker(_Application, _LogManager, Path.Combine(_TargetPath, "Custom Settings"), _CheckType, _PackageName)
        CustomSettingsChecker.DoCheck()
    End Sub

#End Region

#Region " PartTransfer "

    Private Sub _CheckPartTransfers()
        ' PartTransferFolderChecker returns without logging when this subfolder is missing.
        Dim PartTransferChecker As New PartTransferFolderChecker(_Application, _LogManager, Path.Combine(_TargetPath, "Part Transfer"), _CheckType, _PackageName)
        PartTransferChecker.DoCheck()
    End Sub

#End Region

#Region " AutoPark "

    Private Sub _CheckAutoPark()
        Dim AutoParkFolderChecker As New AutoParkFolderChecker(_Application, _LogManager, Path.Combine(_TargetPath, "Auto Park"), _CheckType, _PackageName)
        AutoParkFolderChecker.DoCheck()
    End Sub

#End Region

#End Region

End Class
