Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' This class inherits ApplicationUtilities class. This contains commonly used ESPRIT related utilities, functions for dialogs and forms, and other functions.
''' </summary>
''' <remarks></remarks>
Public Class ApplicationUtilitiesActive
    Inherits ApplicationUtilities
#Region "Utility"
    ''' <summary>The active culture info of the ESPRIT interface</summary>
    Public Shared ReadOnly Property ActiveCultureInfo As Globalization.CultureInfo
        Get
            ' Like every shortcut here, this throws if no manager has been constructed or after
            ' NullifyComObjects, because ActiveConfiguration is then Nothing.
            Return ApplicationUtilities.GetCultureInfo(ActiveConfiguration.Language)
        End Get
    End Property
    ''' <summary>The active language type interface selection of the ESPRIT interface</summary>
    Public Shared ReadOnly Property ActiveLanguage As EspritConstants.espLanguage
        Get
            Return ActiveConfiguration.Language
        End Get
    End Property
#End Region
#Region "Configuration Related"

    ''' <summary>Approximation tolerance of the active ESPRIT configuration object.  This is a shortcut.</summary>
    Public Shared Property ApproximationTolerance() As Double
        Get
            Return ActiveConfiguration.ApproximationTolerance
        End Get
        Set(ByVal value As Double)
            ActiveConfiguration.ApproximationTolerance = value
        End Set
    End Property

    Public Shared ReadOnly Property EspritUserFolder() As String
        Get
            ' For a TempDir of C:\Temp this gives C:\Temp\USER. Path.Combine adds the separator
            ' only when it is missing.
            Return System.IO.Path.Combine(Application.TempDir, "USER")
        End Get
    End Property
    Public Shared Function GetAddIn() As EspritCommands.AddIn
        Return Application.AddIn
    End Function
    ''' <summary>
    ''' Returns an active file directory from configuration object.
    ''' </summary>
    ''' <param name="fileType"></param>
    ''' <returns></returns>
    ''' <remarks>This version return the directory without subfolder name</remarks>
    Public Shared Function GetFileDirectory(ByVal fileType As EspritConstants.espFileType) As String
        Dim lConfiguration As Esprit.Configuration = ActiveConfiguration
        Dim ActiveFileDirectory As String
        ActiveFileDirectory = lConfiguration.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocationActive)
        'If active is undefined, use local
        If Directory.Exists(ActiveFileDirectory) = False Then
            ActiveFileDirectory = lConfiguration.GetFileDirectory(fileType)
        End If
        Return ActiveFileDirectory
    End Function
    ''' <summary>
    ''' Returns an active file directory plus subfolder from configuration object..
    ''' </summary>
    ''' <param name="fileType"></param>
    ''' <param name="SubFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileDirectory(ByVal fileType As EspritConstants.espFileType, ByVal subFolder As String) As String
        Dim lConfiguration As Esprit.Configuration = ActiveConfiguration
        Dim ActiveFileDirectory As String
        ActiveFileDirectory = lConfiguration.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocationActive)
        'If active is undefined, use local
        If Directory.Exists(Path.Combine(ActiveFileDirectory, subFolder)) = False Then
            ActiveFileDirectory = lConfiguration.GetFileDirectory(fileType)
        End If
        Return Path.Combine(ActiveFileDirectory, subFolder)
    End Function
    Public Shared Function GetFileLocation(ByVal fileType As EspritConstants.espFileType) As String
        Select Case fileType
            ' These two types resolve to a file rather than a folder, so existence is tested with
            ' File.Exists.
            Case EspritConstants.espFileType.espFileCutcom, EspritConstants.espFileType.espFileXylib
                Dim lConfiguration As Esprit.Configuration = ActiveConfiguration
                Dim ActiveFileDirectory As String
                ActiveFileDirectory = lConfiguration.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocationActive)
                'If active is undefined, use local
                If File.Exists(ActiveFileDirectory) = False Then
                    ActiveFileDirectory = lConfiguration.GetFileDirectory(fileType)
                End If
                Return ActiveFileDirectory
            Case Else
                Return GetFileDirectory(fileType)
        End Select
    End Function
    ''' <summary>
    ''' Height comes first in the argument list, ahead of width.
    ''' </summary>
    Public Shared Sub SetBmpSize(ByVal height As Integer, ByVal width As Integer)
        With ActiveConfiguration.BmpFile
            .Height = height 'Height of bitmap in pixels (OpenGL, text, work plane)
            .Width = width  'Width of bitmap in pixels (Windows, Metafile)
        End With
    End Sub
    ''' <summary>
    ''' Sets the current processing state for the application (ESPRIT or OpenBuild).
    ''' </summary>
    ''' <param name="processing">Flag indicating whether processing is starting or stopping. Defaults to True (starting)</param>
    ''' <remarks>
    ''' Updates both the application's processing state and command processing state.
    ''' </remarks>
    Public Shared Sub SetProcessingStates(Optional ByVal processing As Boolean = True)
        ' Both flags always receive the same value.
        With Application
            .CommandProcessingState = processing
            .Processing = processing
        End With
    End Sub
    ''' <summary>
    ''' Starts processing for the application by setting processing states to True.
    ''' </summary>
    ''' <remarks>
    ''' Calls SetProcessingStates(True) to start processing.
    ''' </remarks>
    Public Shared Sub StartProcessing()
        ' The optional argument defaults to True.
        SetProcessingStates()
    End Sub
    ''' <summary>
    ''' Stops processing for the application by setting processing states to False.
    ''' </summary>
    ''' <remarks>
    ''' Calls SetProcessingStates(False) to stop processing.
    ''' </remarks>
    Public Shared Sub StopProcessing()
        SetProcessingStates(False)
    End Sub
    Public Shared Property UseDefaultAttributes As Boolean
        Get
            ' Reads and writes the live configuration, so a change applies to the host application
            ' itself.
            Return ActiveConfiguration.UseDefaultAttributes
        End Get
        Set(ByVal value As Boolean)
            ActiveConfiguration.UseDefaultAttributes = value
        End Set
    End Property
#End Region
End Class
