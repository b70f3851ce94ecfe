''' <summary>
''' The host's main window as the owner of a form (Form.Show(owner)).
''' </summary>
Public Class ESPRITWindow
    Implements System.Windows.Forms.IWin32Window

    Private _Handle As IntPtr

    Public Sub New(ByVal Handle As Integer)
        _Handle = New IntPtr(Handle)
    End Sub

    Public Sub New(ByVal Handle As IntPtr)
        _Handle = Handle
    End Sub

    Public ReadOnly Property Handle() As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
        Get
            Return _Handle
        End Get
    End Property

End Class
