' Keeps each tool's user field folder on disk in step with the document's tool list. After a
' document, new document or template opens, _Tools is pointed at that document's Tools collection,
' so the delete and modify events follow the active document. Deleting a tool removes its folder,
' and changing a tool's ID moves the folder to the path for the new ID. Both handlers ignore all
' errors.
Imports System.IO

Imports EspritTools

Imports MS.ESP.Templates
Imports MS.ESP.Utils.ExMachineDefinition
Imports MS.VB.Utils.ExplorerUtilities

Public Class TechnologyService
    Inherits ITechnologyService

#Region "Constructor"
    Public Sub New(ByRef Connect As IConnect)
        MyBase.New(Connect)
    End Sub
#End Region

#Region "Event"
    ''' <summary>
    ''' Because this is a WithEvents field, each reassignment detaches the handlers from the
    ''' previous collection.
    ''' </summary>
    Protected WithEvents _Tools As Tools

    Protected Sub _Application_AfterDocumentOpen(ByVal FileName As String) Handles _Application.AfterDocumentOpen
        MyBase._Application_AfterDocumentOpen(FileName)
        _Tools = CType(_Document.Tools, Tools)
    End Sub

    Protected Sub _Application_AfterNewDocumentOpen() Handles _Application.AfterNewDocumentOpen
        MyBase._Application_AfterNewDocumentOpen()
        _Tools = CType(_Document.Tools, Tools)
    End Sub

    Protected Sub _Application_AfterTemplateOpen(ByVal FileName As String) Handles _Application.AfterTemplateOpen
        MyBase._Application_AfterTemplateOpen(FileName)
        _Tools = CType(_Document.Tools, Tools)
    End Sub

    Private Sub _Tools_OnDelete(ByVal Tool As Object) Handles _Tools.OnDelete
        Try
            Dim FilePath As String = ITool.GetUSERFieldFolderPath(CType(Tool, EspritTechnology.Tool).ToolID)
            If Not Directory.Exists(FilePath) Then Return
            FolderEx.Delete(FilePath)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub _Tools_OnModify(ByVal OldName As String, ByVal CLCode As Integer, ByVal Tool As Object) Handles _Tools.OnModify
        Try
            Dim NewToolID As String = CType(Tool, EspritTechnology.Tool).ToolID
            ' The comparison ignores case, so renaming Drill1 to DRILL1, or a modify that keeps
            ' the ID, leaves the folder in place.
            If String.Compare(OldName, NewToolID, True) = 0 Then Return
            Dim NewPath As String
            Dim OldPath As String = ITool.GetUSERFieldFolderPath(OldName)
            ' A tool with no existing folder needs no move.
            If Not Directory.Exists(OldPath) Then Return
            NewPath = ITool.GetUSERFieldFolderPath(NewToolID)
            FolderEx.Move(OldPath, NewPath, False, "bak_", False)
        Catch ex As Exception

        End Try
    End Sub
#End Region


End Class
