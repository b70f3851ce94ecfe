' Checks one Part Transfer template file. It tries to load the file as XML into a PartTransfer
' Template against the current document and logs whether that worked. It then logs whether the
' template's MachineType exactly matches the name of the folder that holds the file.
' PartTransferFolderChecker creates one instance for each file in each machine-type subfolder, and
' this class's own exceptions are rethrown to that caller.
Option Strict Off

Imports System.IO

Public Class PartTransferChecker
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
        ' The Template is created outside the inner Try. A failed ReadXML is logged and not
        ' rethrown, so the machine-type comparison below still runs against whatever MachineType
        ' the Template holds.
        Dim Template As New MS.ESP.Cmds.PartTransfer.Template
        Try
            Try
                Template.ReadXML(_TargetPath, _Application.Document)
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Try to read xml file.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "File is readable.", DateAndTime.Now)
            Catch ex As Exception
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Try to read xml file.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "File is broken.", DateAndTime.Now)
            End Try

            ' Example: for ...\Part Transfer\ABC\t.xml the parent is ...\Part Transfer\ABC, so
            ' Path.GetFileName yields ABC, and that must equal Template.MachineType.
            Dim ParentFolderPath As String = Path.GetDirectoryName(_TargetPath)
            ' This is a case-sensitive equality test against the name of the last folder in the
            ' parent directory path.
            If String.Equals(Path.GetFileName(ParentFolderPath), Template.MachineType) Then
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check machine type name in template.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Machine type name is same as parent folder.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check machine type name in template.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Machine type name should be same as parent folder.", DateAndTime.Now)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
