' Embeds a Windows Forms control in a new Esprit project manager tab, keeping the returned tab and
' its window handle for the read-only properties.
Imports System.Windows.Forms

Public Class PMTabHost
    ''' <summary>Esprit PMTab</summary>
    Private _PMTab As Esprit.PMTab
    ''' <summary>PMTab window handle</summary>
    Private _TabHandle As Integer

    Public Sub New(ByVal espritApplication As Esprit.Application, ByVal userControl As Control, ByVal caption As String, ByVal icon As Drawing.Icon)
        ' When this exits early, no tab is created and PMTab stays Nothing.
        If DesignMode Then
            Exit Sub
        End If

        InitializeComponent()

        Controls.Add(userControl)

        ' Reading Handle forces the host window to exist before Esprit receives it; icon must not
        ' be Nothing.
        _PMTab = ApplicationUtilities.AddProjectManagerTab(espritApplication, Handle, caption, icon.Handle, Nothing)
        _TabHandle = _PMTab.HWND
        userControl.Dock = DockStyle.Fill
    End Sub
    Public ReadOnly Property PMTab As Esprit.PMTab
        Get
            Return _PMTab
        End Get
    End Property
    Public ReadOnly Property TabHandle As Integer
        Get
            Return _TabHandle
        End Get
    End Property
End Class
