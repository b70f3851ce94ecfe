''' <summary>
''' The host's main window as the owner of a form (Form.Show(owner)): 024's WindowWrapper.
''' </summary>
Public Class ESPRITWindow
    Inherits CallaNia.AnnexLibraries.UtilityAnnex.FormUtilities.WindowWrapper

    Public Sub New(ByVal Handle As Integer)
        MyBase.New(New IntPtr(Handle))
    End Sub

    Public Sub New(ByVal Handle As IntPtr)
        MyBase.New(Handle)
    End Sub

End Class
