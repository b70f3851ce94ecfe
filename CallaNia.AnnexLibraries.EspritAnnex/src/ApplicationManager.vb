''' <summary>
''' Manages application setup and utilities for working with ESPRIT objects, given an Esprit.Application object <see cref="ApplicationManager(esprit.application)">New Constructor</see>, the application manager will populate the object and can be referred into using properties of this class.  The methodology for this constructor is to generate objects that can then be used without passing in additional object information.
''' </summary>
''' <remarks></remarks>
Public Class ApplicationManager
    Inherits ApplicationManagerBase
#Region "Active Configuration Objects"
    'primary active configuration object used, as of v1.3 it is not thread safe
    '''<summary>Active Customized ESPRIT Configuration Object.  Note: Not thread safe</summary>
    Private Shared _ActiveConfiguration As Esprit.Configuration
    '''<summary>Active Customized ESPRIT Configuration Object.  Note: Not thread safe</summary>
    Public Shared ReadOnly Property ActiveConfiguration() As Esprit.Configuration
        Get
            Return _ActiveConfiguration
        End Get
    End Property
    '''<summary>Active Customized ESPRIT Output Window Object.  Note: Not thread safe</summary>
    Private Shared _ActiveOutputWindow As Esprit.OutputWindow
    '''<summary>Active Customized ESPRIT Output Window Object.  Note: Not thread safe</summary>
    Public Shared ReadOnly Property ActiveOutputWindow() As Esprit.OutputWindow
        Get
            Return _ActiveOutputWindow
        End Get
    End Property
#End Region

    Public Sub New(ByVal espritApplication As Esprit.Application)
        MyBase.New(espritApplication)
    End Sub
    ''' <summary>
    ''' Runs inside the base constructor, before this class's constructor body, so the shared fields
    ''' are filled by the time New returns. With a Nothing application, the previous configuration
    ''' and output window stay in place.
    ''' </summary>
    Private Shared Sub OnSetApplicationHandler() Handles MyBase.OnSetApplication
        If Not Application Is Nothing Then
            With Application
                _ActiveConfiguration = .Configuration
                _ActiveOutputWindow = .OutputWindow
            End With
        End If
    End Sub
    ''' <summary>
    ''' Shadows, not Overrides: a call made through ApplicationManagerBase releases only the
    ''' application. The configuration and output window are released before their parent
    ''' application.
    ''' </summary>
    Protected Friend Shared Shadows Sub FinalReleaseComObjects()
        If Not _ActiveConfiguration Is Nothing Then
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(_ActiveConfiguration)
        End If
        If Not _ActiveOutputWindow Is Nothing Then
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(_ActiveOutputWindow)
        End If
        ApplicationManagerBase.FinalReleaseComObjects()
    End Sub
    ''' <summary>
    ''' Call after FinalReleaseComObjects so that no property hands out a released object.
    ''' </summary>
    Protected Friend Shared Shadows Sub NullifyComObjects()
        _ActiveConfiguration = Nothing
        _ActiveOutputWindow = Nothing
        ApplicationManagerBase.NullifyComObjects()
    End Sub

End Class
