' Checks a package's Templates folder. It logs whether the folder exists, runs a TemplateChecker
' on every .est file that FolderEx.GetFiles returns, and then grades how many templates were
' checked. A missing folder is only a Caution, and it skips both the per-file checks and the count
' check. All TemplateCheckers share this checker's application, log manager, check type and
' package name, and each one opens its template in that single application in turn.
Option Strict Off

Imports System.IO
Imports MS.VB.Utils.ExplorerUtilities

Public Class TemplatesFolderChecker
    Inherits IChecker

#Region " Constructor "

    Public Sub New(ByRef Application As Esprit.Application, ByRef LogManager As LogManager, ByVal TargetPath As String, Optional ByVal CheckType As CheckTypes = CheckTypes.Unknown, Optional ByVal PackageName As String = "")
        MyBase.New(Application, LogManager, TargetPath, CheckType, , PackageName)
        ' No _TargetName is set; the folder-level records here pass an empty file name.
        _FolderName = "Templates"
    End Sub

#End Region

#Region " Methods "

    Public Overrides Sub DoCheck()
        Try
            If Directory.Exists(_TargetPath) = True Then
                _LogManager.Add(_PackageName, _FolderName, "", "Check folder existence.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Folder is existing.", DateAndTime.Now)
                _CheckTemplates()
            Else
                _LogManager.Add(_PackageName, _FolderName, "", "Check folder existence.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "Folder is not existing.", DateAndTime.Now)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub _CheckTemplates()
        Try
            Dim FolderEx As New FolderEx(_TargetPath)
            Dim FileList As New List(Of IElement)
            Dim NumOfTempaltes As Integer = 0
            FolderEx.GetFiles(FileList)
            For Each File As FileEx In FileList
                ' The extension match ignores case, so .EST counts too. Other files are skipped
                ' and left out of the count.
                If (String.Compare(File.Extension, ".est", True) = 0) Then
                    Dim Checker As New TemplateChecker(_Application, _LogManager, File.FullName, _CheckType, _PackageName)
                    ' TemplateChecker.DoCheck can throw from its colour checks. Such an
                    ' exception ends the loop, so the remaining templates and the count check are
                    ' skipped.
                    Checker.DoCheck()
                    ' The counter goes up after DoCheck returns. A template that failed to open
                    ' still counts, because TemplateChecker logs that failure and returns
                    ' normally.
                    NumOfTempaltes = NumOfTempaltes + 1
                End If
            Next

            ' An even count of 2 or more is fine. An odd count above 1 falls into the odd-count
            ' branch, and a count of 0 or 1 reaches the "less than two" branch.
            If NumOfTempaltes > 1 AndAlso NumOfTempaltes Mod 2 = 0 Then
                ' Example: four templates log Information, three log the odd-count Warning, and
                ' one logs the less-than-two Warning.
                _LogManager.Add(_PackageName, _FolderName, "", "Check number of templates.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Number of templates is two or more.", DateAndTime.Now)
            ElseIf NumOfTempaltes > 1 Then
                _LogManager.Add(_PackageName, _FolderName, "", "Check number of templates.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Number of templates is not even.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, "", "Check number of templates.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Number of templates is less than two.", DateAndTime.Now)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
