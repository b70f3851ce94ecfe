Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class AddInUtilities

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

            OutputWindowUtilities.WriteTrace(TraceLevel.Error, StringUtilities.SafeFormat(message, MemberDoesNotExistError, objectDescription), Nothing)
            Return False
        End If
        Return True

    End Function

End Class
