' Implements the COM-registered entry point of an Esprit add-in, with its name, description and
' load behaviour taken from the assembly and project resources, and its trace level and previous
' language read from project settings. Handlers attach to the connection manager's events when the
' ConnectionManager property first assigns the WithEvents field. Document initialisation stores
' the document's Operations collection in the module-level operations field, which is what makes
' Main's CL-output handler fire. Application shutdown releases that COM object again.
Imports System.Diagnostics.CodeAnalysis
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex.AddInUtilities


''' <summary>The core of the add-in.</summary>
<ComVisible(True)> _
<ClassInterface(ClassInterfaceType.None)> _
<Guid("6ef14806-df4f-466a-94f5-58dfe0225c75")> _
<ProgId("FeatureLocator.Connect")> _
Public NotInheritable Class Connect
  Inherits EspritAddIn


#Region "Constructors"


  ''' <summary>
  ''' COM activation creates the class through this public parameterless constructor, so it must
  ''' stay even though no managed code calls it.
  ''' </summary>
  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Sub New()

    MyBase.New()

  End Sub


#End Region


#Region "Method overloads"


  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  <ComRegisterFunction()> _
  Public Shared Sub RegisterFunction(ByVal t As Type)

    ' The last argument is the same -1 that LoadBehavior returns, so the registered value and the
    ' property agree.
    AddInRegistrationUtilities.RegisterEspritAddIn( _
       AddInRegistrationUtilities.GetFullyQualifiedName(t), My.Resources.AddInFriendlyName, My.Resources.AddInDescription, _
       -1)

  End Sub


#End Region


#Region "Properties"


  Private WithEvents _ConnectionManager As IConnectionManager


  Protected Overrides ReadOnly Property ConnectionManager() As IConnectionManager

    Get
      ' Created lazily on first access; assigning the WithEvents field is what attaches the two
      ' Handles methods below.
      If (_ConnectionManager Is Nothing) Then _ConnectionManager = New EspritAnnex.ConnectionManager()
      Return _ConnectionManager
    End Get

  End Property


  Public Overrides ReadOnly Property Description() As String
    Get
      Return My.Resources.AddInDescription
    End Get
  End Property


  Public Overrides ReadOnly Property FriendlyName() As String

    Get
      Return My.Resources.AddInFriendlyName
    End Get

  End Property


  Protected Overrides ReadOnly Property LoadBehavior() As Integer

    Get
      Return -1
    End Get

  End Property


  Public Overrides ReadOnly Property Name() As String
    Get
      ' Reflects the assembly's own name, so renaming the assembly changes this value.
      Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
    End Get
  End Property


  Public Overrides ReadOnly Property OutputWindowTraceLevel() As System.Diagnostics.TraceLevel
    Get
      Return My.Settings.OutputWindowTraceLevel
    End Get
  End Property


  Protected Overrides Property PreviousLanguage() As System.Nullable(Of Integer)
    Get
      ' If reading the setting throws, the getter ends without a Return and yields an empty
      ' Nullable.
      Try
        Return My.Settings.PreviousLanguage
      Catch exception As System.Exception
      End Try
    End Get
    Set(ByVal language As System.Nullable(Of Integer))
      With My.Settings
        ' An empty value leaves the stored setting unchanged rather than clearing it.
        If language.HasValue Then
          .PreviousLanguage = language.Value
          .Save()
        End If
      End With
    End Set
  End Property


  Protected Overrides Property ResourcesCulture() As System.Globalization.CultureInfo
    Get
      Return My.Resources.Culture()
    End Get
    Set(ByVal value As System.Globalization.CultureInfo)
      My.Resources.Culture = value
    End Set
  End Property


#End Region


#Region "Event handlers"


  ' Declarative event handler (just finds the associated event and attaches the following sub):
  Private Sub _ConnectionManager_DocumentInitialize( _
      ByVal espritDocument As Esprit.Document, ByVal fileName As String) Handles _ConnectionManager.DocumentInitialize

    If espritDocument Is Nothing Then Return
    With CType(espritDocument, Esprit.IDualDocument)
      ' Assigning Main's WithEvents operations field subscribes Operations_BeforeClfileOutput to
      ' this document's operations.
      operations = .Operations
      If Not MemberExists(espritDocument, operations, "Document.Operations") Then Return
    End With

  End Sub


  ' Declarative event handler (just finds the associated event and attaches the following sub):
  Private Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown

    ' FinalReleaseComObject drops every reference the runtime wrapper holds on the Esprit object.
    If operations IsNot Nothing Then Runtime.InteropServices.Marshal.FinalReleaseComObject(operations)

  End Sub


#End Region


End Class
