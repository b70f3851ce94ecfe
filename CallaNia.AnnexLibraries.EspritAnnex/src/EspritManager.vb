Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.InteropServices
Imports EspritProperties

Partial Public Class EspritManager
  ''' <summary>
  ''' Single shared instance. The derived annex manager also stores into this same field, through
  ''' the protected constructor.
  ''' </summary>
  Private Shared _EspritManager As EspritManager

  ''' <summary>
  ''' Stores only the first manager passed in. GetEspritManager has already filled the field before
  ''' a derived constructor gets here, so this never replaces the existing instance.
  ''' </summary>
  Protected Sub New(manager As EspritManager)
    If _EspritManager Is Nothing Then
      _EspritManager = manager
    End If
  End Sub
  Private Sub New(espritApplication As Esprit.Application)
    ' Fills the application-wide objects once and attaches the application events handled below.
    _Application = espritApplication
    With espritApplication
      _AddIn = .AddIn
      _Configuration = .Configuration
      _Menus = .Menus
      _OutputWindow = .OutputWindow
      _Windows = .Windows
      _Tools = .Tools
      _TechnologyUtility(0) = .TechnologyUtility
      _ApplicationWindow = New CallaNia.AnnexLibraries.UtilityAnnex.FormUtilities.WindowWrapper(New IntPtr(.HWND))
    End With
    AddHandler espritApplication.AfterDocumentClose, AddressOf Application_AfterDocumentClose
    AddHandler espritApplication.AfterDocumentOpen, AddressOf Application_AfterDocumentOpen
    AddHandler espritApplication.AfterTemplateOpen, AddressOf Application_AfterTemplateOpen
    AddHandler espritApplication.BeforeQuit, AddressOf Application_BeforeQuit
  End Sub

  ''' <summary>
  ''' Only the first call uses espritApplication. Later calls return the existing instance and
  ''' ignore the argument.
  ''' </summary>
  Public Shared Function GetEspritManager(espritApplication As Esprit.Application) As EspritManager
    If _EspritManager Is Nothing Then
      _EspritManager = New EspritManager(espritApplication)
    End If
    Return _EspritManager
  End Function

  Public Shared ReadOnly Property AddIn() As EspritCommands.AddIn
    Get
      Return _AddIn
    End Get
  End Property
  Private Shared _AddIn As EspritCommands.AddIn

  Public Shared ReadOnly Property Application() As Esprit.Application
    Get
      Return _Application
    End Get
  End Property
  Private Shared _Application As Esprit.Application

  Public Shared ReadOnly Property ApplicationWindow As System.Windows.Forms.IWin32Window
    Get
      Return _ApplicationWindow
    End Get
  End Property
  Private Shared _ApplicationWindow As System.Windows.Forms.IWin32Window

  Public Shared ReadOnly Property Configuration() As Esprit.Configuration
    Get
      Return _Configuration
    End Get
  End Property
  Private Shared _Configuration As Esprit.Configuration

  Public Shared ReadOnly Property Menus() As EspritMenus.Menus
    Get
      Return _Menus
    End Get
  End Property
  Private Shared _Menus As EspritMenus.Menus

  Public Shared ReadOnly Property OutputWindow() As Esprit.OutputWindow
    Get
      Return _OutputWindow
    End Get
  End Property
  Private Shared _OutputWindow As Esprit.OutputWindow

  Public Shared ReadOnly Property Ribbon() As ESPRIT.NetApi.Ribbon.IRibbon
    Get
      If _Ribbon Is Nothing Then
        Try
          ' If the cast fails, _Ribbon stays Nothing. Every later access retries the cast and can
          ' still return Nothing, so callers must check the result.
          _Ribbon = DirectCast(CType(Application, Esprit.IDualApplication).Ribbon, ESPRIT.NetApi.Ribbon.IRibbon)
        Catch ex As Exception
        ' Ignore this; it probably means we aren't using .NET for this revision of Esprit.
        End Try
      End If

      Return _Ribbon
    End Get
  End Property
  Private Shared _Ribbon As ESPRIT.NetApi.Ribbon.IRibbon
 
  Public Shared ReadOnly Property Document() As Esprit.Document
    Get
      ' When nothing is cached, this asks the host for its active document and raises
      ' initialization for it. If the host has no document either, Nothing is returned.
      If _Document Is Nothing Then
        If CType(Application, Esprit.IDualApplication).Document IsNot Nothing Then
            Dim fullDocumentPath As String = CType(CType(CType(Application, Esprit.IDualApplication).Document, Esprit.IDualDocument).DocumentProperties, Esprit.IDocumentProperties).Path
            ' An empty or whitespace path means the document has never been saved. That is
            ' reported as not a file operation.
            Dim isFileOperation As Boolean = Not String.IsNullOrWhiteSpace(fullDocumentPath)

          RaiseInitializeDocument(fullDocumentPath, isFileOperation)
        End If
      End If
      Return _Document
    End Get
  End Property
  Private Shared _Document As Esprit.Document

  Public Shared ReadOnly Property DocumentCustomProperties() As CustomProperties
    Get
      Return _DocumentCustomProperties
    End Get
  End Property
  Private Shared _DocumentCustomProperties As CustomProperties

  Public Shared ReadOnly Property DocumentProperties() As Esprit.DocumentProperties
    Get
      Return _DocumentProperties
    End Get
  End Property
  Private Shared _DocumentProperties As Esprit.DocumentProperties

  Public Shared ReadOnly Property FeatureRecognition() As Esprit.FeatureRecognition
    Get
      Return _FeatureRecognition
    End Get
  End Property
  Private Shared _FeatureRecognition As Esprit.FeatureRecognition

  Public Shared ReadOnly Property GraphicsCollection() As Esprit.GraphicsCollection
    Get
      Return _GraphicsCollection
    End Get
  End Property
  Private Shared _GraphicsCollection As Esprit.GraphicsCollection

  Public Shared ReadOnly Property Group() As Esprit.Group
    Get
      Return _Group
    End Get
  End Property
  Private Shared _Group As Esprit.Group

  Public Shared ReadOnly Property PartOperations() As Esprit.PartOperations
    Get
      Return _PartOperations
    End Get
  End Property
  Private Shared _PartOperations As Esprit.PartOperations

  Public Shared ReadOnly Property SolidSession() As EspritSolids.SolidSession
    Get
      Return _SolidSession
    End Get
  End Property
  Private Shared _SolidSession As EspritSolids.SolidSession

  Public Shared ReadOnly Property SystemUnit() As EspritConstants.espUnitType
    Get
      If Document Is Nothing Then
        ' Callers must check for this value before converting units, because no document means no
        ' system unit.
        Return EspritConstants.espUnitType.espUnknownUnit 'to indicate the units are not available
      Else
        Return CType(Document, Esprit.IDualDocument).SystemUnit
      End If
    End Get
  End Property

  Public Shared ReadOnly Property TechnologyUtility() As EspritTechnology.TechnologyUtility
    Get
      ' Slot 0 takes priority when it is set. Slot 1 is a fallback created here at most once.
      ' FinalReleaseComObjects releases both slots.
      If _TechnologyUtility(0) IsNot Nothing Then
        Return _TechnologyUtility(0)
      Else
        If _TechnologyUtility(1) Is Nothing Then
          _TechnologyUtility(1) = New EspritTechnology.TechnologyUtilityClass()
        End If
        Return _TechnologyUtility(1)
      End If
    End Get
  End Property
  ''' <remarks>Final release comObjects in the FinalReleaseComObjects method.</remarks>
  Private Shared ReadOnly _TechnologyUtility(1) As EspritTechnology.TechnologyUtility

  Public Shared ReadOnly Property Tools() As EspritTools.Tools
    Get
      Return _Tools
    End Get
  End Property
  Private Shared _Tools As EspritTools.Tools

  Public Shared ReadOnly Property Windows() As Esprit.Windows
    Get
      Return _Windows
    End Get
  End Property
  Private Shared _Windows As Esprit.Windows

  Public Shared Event AfterDocumentClose(espritIsShuttingDown As Boolean)

  Public Shared Event BeforeDocumentClose()

  Public Shared Event InitializeDocument(fileName As String)

  Private Shared Sub Application_AfterDocumentClose()
    'a document can be closed when shutting down Esprit; in this case, don't try to create a default document when closing this document
    RaiseEvent AfterDocumentClose(espritIsShuttingDown)
  End Sub
  Private Shared Sub Application_AfterDocumentOpen(fileName As String)
    RaiseInitializeDocument(fileName, True)
  End Sub
  Private Shared Sub Application_AfterTemplateOpen(fileName As String)
    RaiseInitializeDocument(fileName, True)
  End Sub

  Private Shared Sub Application_BeforeQuit()
    'a document can be closed when shutting down Esprit; in this case, don't try to create a default document when closing this document
    espritIsShuttingDown = True
  End Sub

  Private Shared espritIsShuttingDown As Boolean

  ''' <summary>
  ''' Takes the application's document and what derives from it, resets the axes, hooks the
  ''' document's BeforeDocumentClose and raises InitializeDocument.
  ''' </summary>
  ''' <param name="fileName">The document's file; empty when it was never saved.</param>
  ''' <param name="isFileOperation">True when the document came from a file.</param>
  Private Shared Sub RaiseInitializeDocument(fileName As String, isFileOperation As Boolean)
    If _Document IsNot Nothing Then
      RemoveHandler _Document.BeforeDocumentClose, AddressOf Document_BeforeDocumentClose
    End If
    _Document = _Application.Document
    If _Document IsNot Nothing Then
      _DocumentProperties = _Document.DocumentProperties
      _DocumentCustomProperties = _Document.CustomProperties
      _FeatureRecognition = _Document.FeatureRecognition
      _GraphicsCollection = _Document.GraphicsCollection
      _Group = _Document.Group
      _PartOperations = _Document.PartOperations
      _SolidSession = _Document.SolidSession
      AddHandler _Document.BeforeDocumentClose, AddressOf Document_BeforeDocumentClose
    End If
    _Origin = Nothing
    _XAxis = Nothing
    _YAxis = Nothing
    _ZAxis = Nothing
    RaiseEvent InitializeDocument(fileName)
  End Sub

  Private Shared Sub Document_BeforeDocumentClose()
    RaiseEvent BeforeDocumentClose()
    ' The closing document is dropped, so Document asks the host for the next one.
    RemoveHandler _Document.BeforeDocumentClose, AddressOf Document_BeforeDocumentClose
    _Document = Nothing
  End Sub

  ''' <summary>Manage the release of COM objects.</summary>
  ''' <remarks>
  ''' <para>Microsoft provides the following guidance:</para>
  ''' <para>Never use more than one dot when working with Primary Interop Assembly (PIA) COM objects.</para>
  ''' <para>Never use Option Strict Off in VB.NET projects using PIAs.</para>
  ''' <para>Never use ReleaseComObject, only use FinalReleaseComObject.</para>
  ''' <para>Never use FinalReleaseComObject inside a loop.</para>
  ''' <para>Never use Collect and WaitForPendingFinalizers.</para>
  ''' <para>Measure to see if releasing COM objects is too aggressive; if the test is too short, the customer experience may be sub-optimal.</para>
  '''<para>Should you make these adjustments when:
  '''  Startup takes a long time (>4 s)?
  '''  No
  ''' </para>
  '''<para>Transition between UX pages is not smooth (> 0.25 s)?
  '''  No
  ''' </para>
  ''' <para>Background instance takes a lot of memory (> 20 MB)?
  '''  No
  '''  </para>
  ''' <para>Disconnecting from Esprit takes a long time (> 2 s)?
  '''  No
  ''' </para>
  ''' 
  '''</remarks>
  Protected Friend Shared Sub FinalReleaseComObjects()
    ' The fields are released but keep their references. After this call the properties return
    ' released wrappers and must not be used.
    If _AddIn IsNot Nothing Then
      Marshal.FinalReleaseComObject(_AddIn)
    End If

    If _Configuration IsNot Nothing Then
      Marshal.FinalReleaseComObject(_Configuration)
    End If

    If _Menus IsNot Nothing Then
      Marshal.FinalReleaseComObject(_Menus)
    End If

    If _OutputWindow IsNot Nothing Then
      Marshal.FinalReleaseComObject(_OutputWindow)
    End If

    If _PartOperations IsNot Nothing Then
      Marshal.FinalReleaseComObject(_PartOperations)
    End If

    If _DocumentCustomProperties IsNot Nothing Then
      Marshal.FinalReleaseComObject(_DocumentCustomProperties)
    End If

    If _DocumentProperties IsNot Nothing Then
      Marshal.FinalReleaseComObject(_DocumentProperties)
    End If

    If _FeatureRecognition IsNot Nothing Then
      Marshal.FinalReleaseComObject(_FeatureRecognition)
    End If

    If _GraphicsCollection IsNot Nothing Then
      Marshal.FinalReleaseComObject(_GraphicsCollection)
    End If

    If _Group IsNot Nothing Then
      Marshal.FinalReleaseComObject(_Group)
    End If

    If _SolidSession IsNot Nothing Then
      Marshal.FinalReleaseComObject(_SolidSession)
    End If

    If _TechnologyUtility(0) IsNot Nothing Then
      Marshal.FinalReleaseComObject(_TechnologyUtility(0))
    End If

    If _TechnologyUtility(1) IsNot Nothing Then
      Marshal.FinalReleaseComObject(_TechnologyUtility(1))
    End If

    If _Tools IsNot Nothing Then
      Marshal.FinalReleaseComObject(_Tools)
    End If

    If _Windows IsNot Nothing Then
      Marshal.FinalReleaseComObject(_Windows)
    End If

    ' The document and then the application are released last, after the objects obtained from
    ' them.
    If _Document IsNot Nothing Then
      Marshal.FinalReleaseComObject(_Document)
    End If

    If _Application IsNot Nothing Then
      Marshal.FinalReleaseComObject(_Application)
    End If
  End Sub

  Public Shared Function GetActiveWindow() As Esprit.Window
    ' Returns Nothing while Windows has not been set.
    Return Windows?.ActiveWindow
  End Function

  Private Shared Function InitializeAxis(ux As Double, uy As Double, uz As Double) As Esprit.Line
    ' Builds a line through Origin with direction (ux, uy, uz); for example, (1, 0, 0) gives the X
    ' axis. Returns Nothing when there is no document.
    Return Document?.GetLine(Origin, ux, uy, uz)
  End Function

  Public Shared ReadOnly Property Origin() As Esprit.Point
    Get
      If Document Is Nothing Then
        Return Nothing
      Else
        ' Nothing is cached while there is no document. Once created, the same point is reused.
        If _Origin Is Nothing Then
          _Origin = Document.GetPoint(0, 0, 0)
        End If
        Return _Origin
      End If
    End Get
  End Property
  Private Shared _Origin As Esprit.Point

  Public Shared ReadOnly Property XAxis() As Esprit.Line
    Get
      ' If no document exists yet, the field stays Nothing and creation is retried on the next
      ' access.
      If _XAxis Is Nothing Then
        _XAxis = InitializeAxis(1, 0, 0)
      End If
      Return _XAxis
    End Get
  End Property
  Private Shared _XAxis As Esprit.Line

  Public Shared ReadOnly Property YAxis() As Esprit.Line
    Get
      If _YAxis Is Nothing Then
        _YAxis = InitializeAxis(0, 1, 0)
      End If
      Return _YAxis
    End Get
  End Property
  Private Shared _YAxis As Esprit.Line

  Public Shared ReadOnly Property ZAxis() As Esprit.Line
    Get
      If _ZAxis Is Nothing Then
        _ZAxis = InitializeAxis(0, 0, 1)
      End If
      Return _ZAxis
    End Get
  End Property
  Private Shared _ZAxis As Esprit.Line

End Class
