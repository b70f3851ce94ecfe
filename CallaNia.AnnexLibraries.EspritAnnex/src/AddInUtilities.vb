Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritCommands
Public Class AddInUtilities

#Region " Private declarations "

    ''' <summary>
    ''' The install path is the parent of the running application's folder, and the add-ins folder
    ''' sits under it. Example: app folder X\Bin gives X and X\AddIns.
    ''' </summary>
    Private Shared ReadOnly progPath As String = My.Application.Info.DirectoryPath
    Private Shared ReadOnly _EspritInstallPath As String = Directory.GetParent(progPath).FullName
    Private Shared ReadOnly _AddInsBaseDirectory As String = Path.Combine(_EspritInstallPath, ShortFolderNameAddIns) '"C:\Programm\SW\ESPRIT\AddIns\"

    ''' <summary>
    ''' This is a constant, so its use in the shared field initialiser above does not depend on
    ''' declaration order.
    ''' </summary>
    Private Const ShortFolderNameAddIns As String = "AddIns"

#End Region ' End of Private declarations

#Region " Properties "

    Public Shared ReadOnly Property AddInsBaseDirectory As String
        Get
            Return _AddInsBaseDirectory
        End Get
    End Property

    ''' <summary>
    ''' Deletes the commands in the order the sequence yields them.
    ''' </summary>
    Public Shared Sub DeleteCommands(ByVal addIn As AddIn, ByVal commands As IEnumerable(Of Integer))
        With addIn
            For Each command As Integer In commands
                .DeleteCommand(command)
            Next
        End With
    End Sub

    ''' <summary>
    '''     Stores path to ESPRIT NC directory. Read-Only property.
    ''' </summary>
    Public Shared ReadOnly Property EspritInstallPath As String
        Get
            Return _EspritInstallPath
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Checks for the existence of a data folder associated with a particular Add-In name.
    ''' </summary>
    ''' <param name="addInName">The name of the Add-In</param>
    ''' <param name="returnDataFolder">BY REFERENCE - a string that will be set with the full data folder path</param>
    ''' <remarks>If the data folder exists, it will be added to the ESPRIT Open File Folder path, and set to shared</remarks>
    Public Shared Function HasDataFolder(ByVal addInName As String, ByRef returnDataFolder As String) As Boolean
        Return EspritAddInUtilities.HasDataFolder(addInName, returnDataFolder)
    End Function

    ''' <summary>
    ''' Fallback message used when the resource string is missing; {0} takes the object description.
    ''' </summary>
    Protected Const MemberDoesNotExistError As String = "Error! {0} is null!"

    ''' <summary>
    '''     Returns true if object is not null, false otherwise.
    ''' </summary>
    ''' <param name="testObject">Object to test.</param>
    ''' <param name="objectDescription">Object description to be used in the error message.</param>
    ''' <returns>Returns true if object is not null, false otherwise.</returns>
    Public Shared Function MemberExists(ByVal testObject As Object, ByVal objectDescription As String) As Boolean
        ' A non-null object returns True with no output. A null one writes an error trace and
        ' returns False. The resource text is preferred so the message can be localised, and the
        ' constant is also passed to SafeFormat.
        If testObject Is Nothing Then
            ' show error message if the specified object is null
            Dim message As String = If(ResourcesUtilities.GetString(My.Resources.ResourceManager, "MemberDoesNotExistError", My.Resources.Culture), MemberDoesNotExistError)

            OutputWindowUtilities.WriteTrace(TraceLevel.Error, StringUtilities.SafeFormat(message, MemberDoesNotExistError, objectDescription), callerName:=Nothing)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    '''     Returns true if object is not null, false otherwise; the error goes to the output window
    '''     of the document's application.
    ''' </summary>
    ''' <param name="document">The document the object belongs to.</param>
    ''' <param name="testObject">Object to test.</param>
    ''' <param name="objectDescription">Object description to be used in the error message.</param>
    Public Shared Function MemberExists(ByVal document As Esprit.Document, ByVal testObject As Object, ByVal objectDescription As String) As Boolean
        If testObject Is Nothing Then
            Dim message As String = If(ResourcesUtilities.GetString(My.Resources.ResourceManager, "MemberDoesNotExistError", My.Resources.Culture), MemberDoesNotExistError)

            OutputWindowUtilities.WriteTrace(document.Application, TraceLevel.Error, StringUtilities.SafeFormat(message, MemberDoesNotExistError, objectDescription))
            Return False
        End If
        Return True

    End Function

End Class
