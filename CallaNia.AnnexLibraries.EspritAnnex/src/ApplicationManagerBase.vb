' Keeps one ESPRIT application reference shared by every instance; constructing sets it and raises
' OnSetApplication so handlers such as ApplicationManager's can cache objects from it. Teardown
' calls FinalReleaseComObjects before NullifyComObjects, since release needs the reference still
' set.
Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries.UtilityAnnex.FormUtilities

Public Class ApplicationManagerBase
#Region "Application Management"
    Public Shared Event OnSetApplication()
    Private Shared _Application As Esprit.Application
    Protected Friend Shared Sub FinalReleaseComObjects()
        'only release if Application given
        If Not _Application Is Nothing Then
            Marshal.FinalReleaseComObject(_Application)
        End If
    End Sub
    Protected Friend Shared Sub NullifyComObjects()
        _Application = Nothing
    End Sub
    Public Shared ReadOnly Property Application As Esprit.Application
        Get
            Return _Application
        End Get
    End Property

    Private Shared _ApplicationWindow As IWin32Window
    Public Shared ReadOnly Property ApplicationWindow As IWin32Window
        Get
            'only create if necessary
            If _ApplicationWindow Is Nothing Then
                ' Built once, on first read, from the application's HWND; later reads return the
                ' same wrapper.
                _ApplicationWindow = New WindowWrapper(_Application.HWND)
            End If
            'this is a window wrapper for HWND
            Return _ApplicationWindow
        End Get
    End Property

    Public Sub New(ByVal espritApplication As Esprit.Application)
        _Application = espritApplication
        ' Raised after the field is assigned so handlers reading Application see the new object.
        RaiseEvent OnSetApplication()
    End Sub
#End Region
End Class
