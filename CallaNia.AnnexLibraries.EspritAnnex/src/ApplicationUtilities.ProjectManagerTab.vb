Partial Public Class ApplicationUtilities

    ''' <summary>
    ''' Adds a tab to the project manager that shows the window given by its handle, e.g. a form's
    ''' Handle. The icon is given by its handle too.
    ''' </summary>
    Public Shared Function AddProjectManagerTab(ByVal espritApplication As Esprit.Application, ByVal windowHandle As IntPtr,
                                                ByVal caption As String, ByVal iconHandle As IntPtr,
                                                Optional ByVal toolTip As String = Nothing) As Esprit.PMTab
        Return espritApplication.AddPMTab(windowHandle.ToInt32(), caption, iconHandle.ToInt32(), toolTip)
    End Function

End Class
