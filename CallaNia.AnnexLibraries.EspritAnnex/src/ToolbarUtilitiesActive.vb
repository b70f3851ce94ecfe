''' <summary>
''' Handy wrappers for ToolbarUtilities that remove the need for passing in the current application.
''' </summary>
''' <remarks>All methods work on the current active toolbars.</remarks>
Public Class ToolbarUtilitiesActive
    Inherits ToolbarUtilities

    ''' <summary>
    ''' Shadows hides every base overload of this name when called through this class. The
    ''' application-taking overloads stay reachable through ToolbarUtilities.
    ''' </summary>
    Public Shared Shadows Function CreateToolbar(ByVal toolbarName As String, Optional ByVal makeVisible As Boolean = False) As Esprit.ToolBar
        Return ToolbarUtilities.CreateToolbar(ApplicationManager.ActiveToolbars, toolbarName, makeVisible)
    End Function
    Public Shared Shadows Function GetToolbar(ByVal toolbarName As String, Optional ByVal toolbarNumber As Integer = 0) As Esprit.ToolBar
        Return ToolbarUtilities.GetToolbar(ApplicationManager.ActiveToolbars, toolbarName, toolbarNumber)
    End Function
    Public Shared Shadows Sub RemoveToolbar(ByVal toolbarName As String)
        ToolbarUtilities.RemoveToolbar(ApplicationManager.ActiveToolbars, toolbarName)
    End Sub
    Public Shared Shadows Function ToolbarExists(ByVal toolbarName As String, Optional ByRef returnToolbar As Esprit.ToolBar = Nothing) As Boolean
        Return ToolbarUtilities.ToolbarExists(ApplicationManager.ActiveToolbars, toolbarName, returnToolbar)
    End Function
End Class
