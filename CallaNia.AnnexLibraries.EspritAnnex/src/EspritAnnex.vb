Imports EspritConstants
Imports EspritMenus
Imports EspritSolids
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Allows saving and recalling suppression states for part operations.
''' One-step undo is supported.
''' </summary>
Public Class ConfigurationManager

#Region " Private Constants "
  ''' <summary>
  ''' The name used for document custom properties defined by this class.
  ''' </summary>
  Private Const ConfigurationManagerPropertiesName As String = "CallaNia_ConfigurationManager"
#End Region

#Region " Private Members "
  ''' <summary>
  ''' The backing store for the ConfigurationManagerProperties property.
  ''' </summary>
  Private Shared myConfigurationManagerProperties As EspritProperties.CustomProperties

  ''' <summary>
  ''' The document custom properties that the cached container was found in or added to.
  ''' </summary>
  Private Shared myDocumentCustomProperties As EspritProperties.CustomProperties
#End Region

#Region " Private Properties "
  ''' <summary>
  ''' Gets the custom properties container used to hold
  ''' saved part operation suppression configurations.
  ''' </summary>
  ''' <value>An Esprit custom properties collection.</value>
  Private Shared ReadOnly Property ConfigurationManagerProperties As EspritProperties.CustomProperties
    Get
      ' Cached in a shared field, so later calls on the same document's properties reuse the
      ' container found or created then. A new container is added only when the lookup reports none
      ' exists.
      Dim customProperties As EspritProperties.CustomProperties = EspritManager.DocumentCustomProperties
      If myConfigurationManagerProperties Is Nothing OrElse customProperties IsNot myDocumentCustomProperties Then
        myDocumentCustomProperties = customProperties
        If Not CustomPropertyUtilities.HasCustomProperties(customProperties, ConfigurationManagerPropertiesName, myConfigurationManagerProperties) Then
          myConfigurationManagerProperties = CustomPropertyUtilities.AddCustomProperties(customProperties, ConfigurationManagerPropertiesName, False, True, Nothing, Nothing)
        End If
      End If
      Return myConfigurationManagerProperties
    End Get
  End Property

  ''' <summary>
  ''' Determines whether a list holds a name, ignoring letter case.
  ''' </summary>
  Private Shared Function ContainsName(ByVal names As List(Of String), ByVal name As String) As Boolean
    Return names.Exists(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
  End Function
#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Activates a saved configuration.
  ''' </summary>
  ''' <param name="configurationName">The name of the saved configuration.</param>
  Public Shared Sub ActivateSavedConfiguration(ByVal configurationName As String)
    RecallSavedConfiguration(configurationName)
  End Sub

  ''' <summary>
  ''' Gets the names of saved part operation suppression configurations.
  ''' </summary>
  ''' <returns>A list of strings representing the names of saved configurations.</returns>
  Public Shared Function GetSavedConfigurationNames() As List(Of String)
    Dim savedConfigurations As New List(Of String)
    With ConfigurationManagerProperties
      ' Esprit collections are indexed from 1, so the loop runs 1 to Count; an empty container
      ' runs zero times.
      For index As Integer = 1 To .Count
        Dim configProperty As EspritProperties.CustomProperty = .Item(index)
        ' Only sub-sets (espCustomProperties entries, as SaveConfiguration adds them) are listed as
        ' configuration names; entries of other types are skipped.
        If configProperty.VariableType = EspritConstants.espPropertyType.espCustomProperties Then
          savedConfigurations.Add(configProperty.Name)
        End If
      Next index
    End With
    Return savedConfigurations
  End Function

  ''' <summary>
  ''' Creates a unique configuration name from a base name
  ''' by appending numeric values.
  ''' </summary>
  ''' <param name="baseName">The base name to start the new name with.</param>
  ''' <returns>The new name.</returns>
  ''' <remarks>Does not actually save a configuration by the new name.</remarks>
  Public Shared Function GetUniqueConfigurationName(ByVal baseName As String) As String
    Dim returnName As String
    Dim configNames As List(Of String) = GetSavedConfigurationNames()
    ' Names are compared without regard to letter case.
    If ContainsName(configNames, baseName) Then
      Dim suffix As Integer = 0
      ' Suffixes start at 1 with no separator: with "Setup" and "Setup1" already saved, the
      ' result is "Setup2".
      Do
        suffix += 1
        returnName = baseName & suffix
      Loop While ContainsName(configNames, returnName) ' keep looping until a unique name is found
    Else
      returnName = baseName
    End If
    Return returnName
  End Function

  ''' <summary>
  ''' Applies a saved set of suppression states for part operations.
  ''' Does not handle errors if saved part operation states no longer apply.
  ''' </summary>
  ''' <param name="configurationName">The name of the saved configuration. String is not case sensitive.</param>
  Public Shared Sub RecallSavedConfiguration(ByVal configurationName As String)
    Dim configurationProperties As EspritProperties.CustomProperties = Nothing
    ' An unknown name does nothing.
    If CustomPropertyUtilities.HasCustomProperties(ConfigurationManagerProperties, configurationName, configurationProperties) Then
      Dim currentCustomProperty As EspritProperties.CustomProperty = Nothing
      For Each currentPartOperation As Esprit.PartOperation In EspritManager.PartOperations
        ' Operations are matched by Key. An operation with no saved value keeps its current
        ' state, and saved keys with no matching operation are ignored.
        If CustomPropertyUtilities.HasCustomBoolean(configurationProperties, currentPartOperation.Key, currentCustomProperty) Then
          currentPartOperation.Suppress = CType(currentCustomProperty.Value, Boolean)
        End If
      Next currentPartOperation
    End If
  End Sub

  ''' <summary>
  ''' Removes a saved configuration.
  ''' </summary>
  ''' <param name="configurationName">The name of the saved configuration. String is not case sensitive.</param>
  Public Shared Sub RemoveSavedConfiguration(ByVal configurationName As String)
    CustomPropertyUtilities.RemoveCustomProperty(ConfigurationManagerProperties, configurationName)
  End Sub

  ''' <summary>
  ''' Changes the name of a saved configuration.
  ''' </summary>
  ''' <param name="oldName">The old configuration name. String is not case sensitive.</param>
  ''' <param name="newName">The new configuration name. String is not case sensitive.</param>
  Public Shared Sub RenameSavedConfiguration(ByVal oldName As String, ByVal newName As String)
    Dim oldProperties As EspritProperties.CustomProperties = Nothing
    If CustomPropertyUtilities.HasCustomProperties(ConfigurationManagerProperties, oldName, oldProperties) Then
      ' The copy must be made before the removal below, since removing oldName discards the
      ' source container.
      Dim copiedParent As EspritProperties.CustomProperty = CustomPropertyUtilities.CCustomProperty(oldProperties).Copy(ConfigurationManagerProperties)
      CustomPropertyUtilities.RemoveCustomProperty(ConfigurationManagerProperties, oldName)
      CustomPropertyUtilities.AddCustomProperties(ConfigurationManagerProperties, newName, CustomPropertyUtilities.CCustomProperties(copiedParent), Nothing)
    End If
  End Sub

  ''' <summary>
  ''' Removes any saved configuration and saves a new configuration with the same name.
  ''' </summary>
  ''' <param name="configurationName">The name of the saved configuration. String is not case sensitive.</param>
  Public Shared Function ReplaceSavedConfiguration(ByVal configurationName As String) As EspritProperties.CustomProperties
    ' Removal comes first because saving under an existing name with generateUniqueName False is
    ' documented above to raise an exception.
    CustomPropertyUtilities.RemoveCustomProperty(ConfigurationManagerProperties, configurationName)
    Return SaveConfiguration(configurationName, False)
  End Function

  ''' <summary>
  ''' Determines whether a configuration name is in the list of saved configurations.
  ''' </summary>
  ''' <param name="configurationName">The name of the saved configuration. String is not case sensitive.</param>
  Public Shared Function SavedConfigurationExists(ByVal configurationName As String) As Boolean
    Return ContainsName(GetSavedConfigurationNames(), configurationName)
  End Function

  ''' <summary>
  ''' Saves current part operation suppression states to a container
  ''' that will persist with the part.
  ''' </summary>
  ''' <param name="baseName">The configuration name to save settings under. String is not case sensitive.</param>
  ''' <param name="generateUniqueName">False or omitted if an exception must occur when saving a configuration with an existing name.</param>
  Public Shared Function SaveConfiguration(ByVal baseName As String, Optional ByVal generateUniqueName As Boolean = False) As EspritProperties.CustomProperties
    If generateUniqueName Then
      ' The returned container may carry a different name than the one passed in.
      baseName = GetUniqueConfigurationName(baseName)
    End If
    Dim cManagerProperties As EspritProperties.CustomProperties = CustomPropertyUtilities.AddCustomProperties(ConfigurationManagerProperties, baseName, False, True, Nothing, Nothing)
    ' Every current operation is stored, suppressed or not, so a recall restores all of them.
    For Each currentPartOperation As Esprit.PartOperation In EspritManager.PartOperations
      ' Source data and key stays the same, suppression status may be different
      CustomPropertyUtilities.AddCustomBoolean(cManagerProperties, currentPartOperation.Key, currentPartOperation.Suppress, False, True, Nothing, Nothing)
    Next currentPartOperation
    Return cManagerProperties
  End Function
#End Region

End Class

Partial Public NotInheritable Class ConnectionManager
  Implements IConnectionManager

  Private _EspritAddIn As IEspritAddIn
  Private ReadOnly addInConnectionsManager As New ConnectionsManager

  Private espritApplication As Esprit.Application
  Private espritIsShuttingDown As Boolean

  ''' <summary>
  ''' Returns the number of connected AddIns.
  ''' </summary>
  Public ReadOnly Property ConnectionCount As Integer Implements IConnectionManager.ConnectionCount
    Get
      ' Reads the shared count across all add-ins, not a count for this instance.
      Return ConnectionsManager.ConnectionCount
    End Get
  End Property

  ''' <summary>
  ''' Returns this AddIn (so you can raise and handle events without needing Disconnected references).
  ''' </summary>
  Public ReadOnly Property EspritAddIn As IEspritAddIn Implements IConnectionManager.EspritAddIn
    Get
      Return _EspritAddIn
    End Get
  End Property

  Public Event AddInConnect As IConnectionManager.AddInConnectEventHandler Implements IConnectionManager.AddInConnect
  Public Event AddInDisconnect As IConnectionManager.AddInDisconnectEventHandler Implements IConnectionManager.AddInDisconnect
  Public Event DocumentClosed As IConnectionManager.DocumentClosedEventHandler Implements IConnectionManager.DocumentClosed
  Public Event DocumentInitialize As IConnectionManager.DocumentInitializeEventHandler Implements IConnectionManager.DocumentInitialize
  Public Event EspritApplicationShutdown As IConnectionManager.EspritApplicationShutdownEventHandler Implements IConnectionManager.EspritApplicationShutdown

  ''' <summary>
  ''' Connects an AddIn: keeps it, takes the host application, attaches the application events
  ''' handled below, counts the connection and raises AddInConnect.
  ''' </summary>
  Public Sub OnConnection(ByVal espritAddIn As IEspritAddIn, ByVal callingApplication As Object) Implements IConnectionManager.OnConnection
    _EspritAddIn = espritAddIn
    espritApplication = DirectCast(callingApplication, Esprit.Application)
    AddHandler espritApplication.AfterDocumentOpen, AddressOf EspritApplication_AfterDocumentOpen
    AddHandler espritApplication.AfterTemplateOpen, AddressOf EspritApplication_AfterTemplateOpen
    AddHandler espritApplication.AfterDocumentClose, AddressOf EspritApplication_AfterDocumentClose
    AddHandler espritApplication.BeforeQuit, AddressOf EspritApplication_BeforeQuit
    ConnectionsManager.Add(Me, espritApplication)
    RaiseEvent AddInConnect(espritApplication)
  End Sub

  ''' <summary>
  ''' Disconnects the AddIn: raises AddInDisconnect (and EspritApplicationShutdown when the host
  ''' shuts down), uncounts the connection, disposes its connections manager (which releases the
  ''' host's objects once the host shuts down and no AddIn is left) and detaches the application events.
  ''' </summary>
  Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode) Implements IConnectionManager.OnDisconnection
    RaiseEvent AddInDisconnect()
    If RemoveMode = Extensibility.ext_DisconnectMode.ext_dm_HostShutdown Then
      RaiseEvent EspritApplicationShutdown()
    End If
    ConnectionsManager.Remove(Me, RemoveMode)
    addInConnectionsManager.Dispose()
    If espritApplication IsNot Nothing Then
      RemoveHandler espritApplication.AfterDocumentOpen, AddressOf EspritApplication_AfterDocumentOpen
      RemoveHandler espritApplication.AfterTemplateOpen, AddressOf EspritApplication_AfterTemplateOpen
      RemoveHandler espritApplication.AfterDocumentClose, AddressOf EspritApplication_AfterDocumentClose
      RemoveHandler espritApplication.BeforeQuit, AddressOf EspritApplication_BeforeQuit
    End If
  End Sub

  Private Sub EspritApplication_AfterDocumentClose()
    ' Passes whether BeforeQuit fired earlier, so handlers can tell a close during shutdown from
    ' an ordinary close.
    RaiseEvent DocumentClosed(espritIsShuttingDown)
  End Sub

  Private Sub EspritApplication_AfterDocumentOpen(ByVal fileName As String)
    RaiseEvent DocumentInitialize(espritApplication.Document, fileName)
  End Sub

  ''' <summary>
  ''' Opening a template raises the same DocumentInitialize event as opening a document.
  ''' </summary>
  Private Sub EspritApplication_AfterTemplateOpen(ByVal fileName As String)
    RaiseEvent DocumentInitialize(espritApplication.Document, fileName)
  End Sub

  Private Sub EspritApplication_BeforeQuit()
    espritIsShuttingDown = True
  End Sub

#Region "Implements IDisposable"

  Private disposedValue As Boolean

  ' IDisposable
  Protected Sub Dispose(ByVal disposing As Boolean)
    ' FinalReleaseComObject drops every runtime reference to the application object, so any
    ' later call through espritApplication on this instance fails. The disposedValue check keeps
    ' the release to one time.
    If Not Me.disposedValue Then
      If espritApplication IsNot Nothing Then
        ' Release the dispatch interface pointers.
        Runtime.InteropServices.Marshal.FinalReleaseComObject(espritApplication)
      End If
    End If

    Me.disposedValue = True
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class

<HideModuleName()>
Public Module ResourcesManager
  Public Sub SetCulture(culture As Globalization.CultureInfo)
    ' Later resource lookups use this culture.
    My.Resources.Resources.Culture = culture
  End Sub
End Module

''' <summary>
''' Tracks information for all AddInConnectionManagers.
''' </summary>
Public NotInheritable Class ConnectionsManager
  Implements IDisposable

#Region " Private Members "
  ''' <summary>
  ''' Contains ConnectionManagers that are currently connected.
  ''' </summary>
  Private Shared ReadOnly connectedAddIns As New Generic.Dictionary(Of String, IConnectionManager)

  ''' <summary>
  ''' Contains ConnectionManagers that have disconnected.
  ''' </summary>
  ''' <remarks>Contains references to disconnected ConnectionManagers. Should be emptied at end-of-process.</remarks>
  Private Shared ReadOnly disconnectedAddIns As New Generic.List(Of IConnectionManager)

  ''' <summary>
  ''' True if the Esprit Application is in the process of shutting down.
  ''' </summary>
  ''' <remarks>When this is True, connected AddIns have no option but to terminate their connection.</remarks>
  Private Shared espritIsShuttingDown As Boolean

  ''' <summary>
  ''' Contains the number of connected AddIns.
  ''' </summary>
  Private Shared _ConnectionCount As Integer
#End Region

  ''' <summary>
  ''' Returns the number of connected AddIns.
  ''' </summary>
  Public Shared ReadOnly Property ConnectionCount As Integer
    Get
      Return _ConnectionCount
    End Get
  End Property

  ''' <summary>
  ''' Returns True when the Esprit Application is shutting down
  ''' and all AddIns have disconnected.
  ''' </summary>
  ''' <remarks>If ShutdownFinished is True, the AddInConnectionsManager can dispose of its objects and terminate.</remarks>
  Public ReadOnly Property ShutdownFinished As Boolean
    Get
      ' Reads shared fields, so every instance gives the same answer.
      Return espritIsShuttingDown AndAlso _ConnectionCount = 0
    End Get
  End Property

#Region " Internal Methods "
  ''' <summary>
  ''' Raises the ConnectionCount and adds caller to the "connected" list.
  ''' </summary>
  ''' <param name="connection">The ConnectionManager to add.</param>
  ''' <param name="espritApplication">The active EspritApplication.</param>
  Friend Shared Sub Add(ByVal connection As IConnectionManager, ByVal espritApplication As Esprit.Application)
    Dim addIn As IEspritAddIn = connection.EspritAddIn
    Dim addInName As String = addIn.Name
    Dim addInTraceLevel As TraceLevel = addIn.OutputWindowTraceLevel

    Dim previousConnection As IConnectionManager = Nothing
    With connectedAddIns
      ' Entries are keyed by add-in Name, so two add-ins sharing a Name occupy one slot. Only a
      ' first connection by a name raises the count; a reconnect replaces the entry and parks
      ' the old one for disposal, leaving the count unchanged.
      If Not .TryGetValue(addInName, previousConnection) Then
        ' AddIn is connecting for the first time
        _ConnectionCount += 1
        ' The first connection in the process creates the annex manager with the application
        ' passed in here.
        If _ConnectionCount = 1 Then
          EspritAnnexManager.GetEspritAnnexManager(espritApplication)
          OutputWindowUtilities.WriteTrace(TraceLevel.Info, "AnnexLibraries ConnectionsManager initialized; TraceLevel = " & My.Settings.OutputWindowTraceLevel.ToString(), CStr(Nothing))
        End If
      Else
        ' AddIn just connected again, ensure only one reference
        disconnectedAddIns.Add(previousConnection)
        .Remove(addInName)
      End If
      .Add(addInName, connection)
    End With

    ' Logs when either the add-in's own trace level or the global level is Info or higher.
    If addInTraceLevel >= TraceLevel.Info OrElse OutputWindowUtilities.TraceLevel >= TraceLevel.Info Then
      OutputWindowUtilities.WriteLine("(" & ConnectionCount & ") " & addInName & " has connected; FriendlyName = " & addIn.FriendlyName & "; TraceLevel = " & addInTraceLevel.ToString)
    End If
  End Sub

  ''' <summary>
  ''' Lowers the ConnectionCount and removes caller from the "connected" list.
  ''' </summary>
  ''' <param name="connection">The ConnectionManager to remove.</param>
  ''' <param name="disconnectMode"></param>
  Friend Shared Sub Remove(ByVal connection As IConnectionManager, ByVal disconnectMode As Integer)
    ' A missing connection, add-in or name skips everything below, including the shutdown flag
    ' update.
    Dim addInName As String = connection?.EspritAddIn?.Name

    If addInName IsNot Nothing Then
      Dim previousConnection As IConnectionManager = Nothing
      With connectedAddIns
        If .TryGetValue(addInName, previousConnection) Then
          _ConnectionCount -= 1
          disconnectedAddIns.Add(previousConnection)
          .Remove(addInName)

          ' The Integer is tested as a Boolean: any non-zero mode logs. For example, with two
          ' add-ins connected, a non-zero disconnect logs a remaining ConnectionCount of 1.
          If disconnectMode Then
            Dim addIn As IEspritAddIn = connection.EspritAddIn
            If addIn.OutputWindowTraceLevel >= TraceLevel.Info OrElse OutputWindowUtilities.TraceLevel >= TraceLevel.Info Then
              OutputWindowUtilities.WriteLine(addInName & " has disconnected; FriendlyName = " & addIn.FriendlyName & "; remaining ConnectionCount = " & _ConnectionCount)
            End If
          End If
        End If

        ' Set on every call whose name was found or not, so a later non-zero disconnect clears
        ' the flag again. A mode of zero marks the application as shutting down.
        espritIsShuttingDown = (disconnectMode = 0)
      End With
    End If
  End Sub
#End Region

#Region " Protected Methods "
  ''' <summary>
  ''' Disposes of ConnectionsManager object data.
  ''' </summary>
  Private Shared Sub FinalReleaseComObjects()
    ' Order matters: shared geometry and feature objects go first, then every add-in connection,
    ' and the annex manager last so it holds the final COM reference. Any exception ends the
    ' sequence and skips all remaining releases.
    Try
      ' Release COM objects
      ComGeometryUtilities.FinalReleaseComObjects()
      FeatureUtilities.FinalReleaseComObjects()

      ' Release references to connected and disconnected AddIns
      For Each connection As IDisposable In connectedAddIns.Values
        connection.Dispose()
      Next

      For Each connection As IDisposable In disconnectedAddIns
        connection.Dispose()
      Next

      ' Ensure the EspritAnnexManager releases the last COM object reference
      EspritAnnexManager.FinalReleaseComObjects()
    Catch ex As Exception
      ' Ideally we should not throw exceptions we can't handle
      ' If something goes wrong, we can only hope that the garbage collector will handle it.
    End Try
  End Sub
#End Region

#Region "Implements IDisposable"
  Private disposedValue As Boolean

  Protected Sub Dispose(ByVal disposing As Boolean)
    If Not Me.disposedValue Then
      ' Releases only once the application is shutting down and the count has reached zero.
      ' disposedValue is set even when nothing was released, so a later Dispose call on this
      ' instance does not retry.
      If ShutdownFinished Then
        FinalReleaseComObjects()
      End If
    End If
    Me.disposedValue = True
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class


Public Class MenuUtilitiesActive
    Inherits MenuUtilities


    Overloads Public Shared Function GetMenus() As Menus
        Return ApplicationManagerBase.Application.Menus
    End Function


    ''' <summary>
    ''' The menu collection indexer can throw for an unknown name. The exception is swallowed, so a
    ''' missing menu returns False and leaves returnMenu as Nothing.
    ''' </summary>
    Overloads Public Shared Function MenuExists(ByVal menuName As String, Optional ByRef returnMenu As Menu = Nothing) As Boolean
        returnMenu = Nothing
        Try
            returnMenu = GetMenus()(menuName)
        Catch ex As Exception
            'Suppress
        End Try
        Return returnMenu IsNot Nothing
    End Function


End Class


Public Class OutputWindowUtilitiesActive
    Inherits OutputWindowUtilities


    Overloads Public Shared Sub ChangeFont(
    ByVal newFontName As String,
    Optional ByVal newFontSize As Decimal = 0,
    Optional ByVal bold As Boolean = False,
    Optional ByVal italic As Boolean = False)


        With ApplicationManager.ActiveOutputWindow
            .FontFamily = newFontName
            ' CInt rounds to the nearest integer and sends halves to even, so 10.5 becomes 10 and
            ' 11.5 becomes 12. An omitted size (0) leaves the window's size as it is.
            If newFontSize <> 0 Then .FontSize = CInt(newFontSize)
            ' Italic and bold are set independently, and False resets each one to normal rather
            ' than leaving the window's current style.
            .FontStyle = If(italic = True,
                espFontStyle.espItalic,
                espFontStyle.espNormal)
            .FontWeight = If(bold = True,
                espFontWeight.espBold,
                espFontWeight.espNormal)
        End With


    End Sub


    ''' <summary>
    ''' Always clears the output window, whereas ShowOutputWindow clears only on request.
    ''' </summary>
    Overloads Public Shared Sub InitializeOutputWindow()
        With ApplicationManager.ActiveOutputWindow
            .Clear()
            .Visible = True
        End With
    End Sub


    Overloads Public Shared Sub ShowOutputWindow(Optional ByVal clear As Boolean = False)
        With ApplicationManager.ActiveOutputWindow
            If clear Then
                .Clear()
            End If
            .Visible = True
        End With
    End Sub


    Overloads Public Shared Sub WriteBlankLine()
        ApplicationManager.ActiveOutputWindow.Text(vbNewLine)
    End Sub


    ''' <summary>
    ''' Values are joined with tabs into one line. With no values only a newline is written, and
    ''' Nothing elements become empty columns.
    ''' </summary>
    Overloads Public Shared Sub WriteColumns(ParamArray values() As String)
        ApplicationManager.ActiveOutputWindow.Text(String.Join(ControlChars.Tab, values) & vbNewLine)
    End Sub


    Overloads Public Shared Sub WriteLine(ByVal text As String)
        ApplicationManager.ActiveOutputWindow.Text(text & vbNewLine)
    End Sub


    Overloads Public Shared Sub WriteTrace(
        ByVal minimumTraceLevel As System.Diagnostics.TraceLevel,
        ByVal traceMessage As String,
        Optional ByVal callerName As String = Nothing)


        ' Writes only when the class's TraceLevel is at least the requested level. For example, a
        ' Warning message appears at Warning, Info or Verbose and is dropped at Error or Off.
        If TraceLevel >= minimumTraceLevel Then
            If callerName Is Nothing Then
                ' GetCallingAssembly names the assembly whose code called WriteTrace, so a default
                ' prefix identifies the calling add-in rather than this library.
                callerName = System.Reflection.Assembly.GetCallingAssembly().GetName().Name
            End If
            WriteLine(callerName & ": " & traceMessage)
        End If


    End Sub


    ''' <summary>
    ''' A call with exactly two strings after the level binds to the other overload, because Visual
    ''' Basic prefers a match without ParamArray expansion, so there the second string becomes the
    ''' caller name. Only three or more strings, or an explicit array, reach this overload.
    ''' </summary>
    Overloads Public Shared Sub WriteTrace(
        ByVal minimumTraceLevel As System.Diagnostics.TraceLevel,
        ByVal callerName As String,
        ByVal ParamArray traceMessages() As String)


        If TraceLevel >= minimumTraceLevel Then
            If callerName Is Nothing Then
                callerName = System.Reflection.Assembly.GetCallingAssembly().GetName().Name
            End If
            Dim writePrefix As String = callerName & ": "
            With ApplicationManager.ActiveOutputWindow
                ' Every message gets the same prefix on its own line. An empty array writes
                ' nothing, since GetUpperBound(0) is -1.
                For messageIndex As Integer = 0 To traceMessages.GetUpperBound(0)
                    .Text(writePrefix & traceMessages(messageIndex) & vbNewLine)
                Next
            End With
        End If


    End Sub


End Class


Public Class PlaneUtilitiesActive
    Inherits PlaneUtilities


    ''' <summary>
    ''' Adds a plane under planeName when none exists. By default it makes the plane active whether
    ''' or not it was just created.
    ''' </summary>
    Overloads Public Shared Function GetPlane(ByVal planeName As String, Optional ByVal makeActive As Boolean = True) As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        If Not PlaneExists(planeName, returnPlane) Then
            returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(planeName)
        End If
        If makeActive Then
            DocumentManagerBase.ActiveDocument.ActivePlane = returnPlane
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function GetXYZPlane() As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        Dim newOriginAndVectors As Esprit.ESPPLANE = GetXYZPlaneStructure()
        ' A plane with matching origin and vectors is reused whatever its name. Only then is a
        ' plane looked up by XYZPlaneName. A plane found by name is returned as it is, even if its
        ' vectors differ, and only a newly added plane gets SetOriginAndVectors. Unlike GetPlane,
        ' this never changes the active plane.
        If Not TryGetPlane(newOriginAndVectors, returnPlane) Then
            If Not PlaneExists(XYZPlaneName, returnPlane) Then
                returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(XYZPlaneName)
                SetOriginAndVectors(returnPlane, newOriginAndVectors)
            End If
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function GetYZXPlane() As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        Dim newOriginAndVectors As Esprit.ESPPLANE = GetYZXPlaneStructure()
        If Not TryGetPlane(newOriginAndVectors, returnPlane) Then
            If Not PlaneExists(YZXPlaneName, returnPlane) Then
                returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(YZXPlaneName)
                SetOriginAndVectors(returnPlane, newOriginAndVectors)
            End If
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function GetZXYPlane() As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        Dim newOriginAndVectors As Esprit.ESPPLANE = GetZXYPlaneStructure()
        If Not TryGetPlane(newOriginAndVectors, returnPlane) Then
            If Not PlaneExists(ZXYPlaneName, returnPlane) Then
                returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(ZXYPlaneName)
                SetOriginAndVectors(returnPlane, newOriginAndVectors)
            End If
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function PlaneExists(
    ByVal name As String,
    Optional ByRef returnPlane As Esprit.Plane = Nothing) As Boolean


        ' Cleared first so a failed lookup never hands back a plane from an earlier call. An
        ' unknown name throws inside the indexer and is suppressed.
        returnPlane = Nothing
        Try
            returnPlane = DocumentManagerBase.ActiveDocument.Planes(name)
        Catch ex As Exception
            '          Suppress
        End Try
        Return returnPlane IsNot Nothing


    End Function


    ''' <summary>
    ''' Removing a plane that does not exist is not an error, because any exception from Remove is
    ''' suppressed.
    ''' </summary>
    Overloads Public Shared Sub RemovePlane(ByVal planeName As String)


        Try
            DocumentManagerBase.ActiveDocument.Planes.Remove(planeName)
        Catch ex As Exception
            'Suppress
        End Try


    End Sub


    Overloads Public Shared Function TryGetPlane(ByVal matchingOriginAndVectors As Esprit.ESPPLANE, Optional ByRef returnPlane As Esprit.Plane = Nothing) As Boolean
        Dim returnValue As Boolean


        ' The ByRef parameter itself is the loop variable, so after a pass with no match it still
        ' holds the last plane in the collection. The reset below is what makes a False result
        ' come with Nothing.
        For Each returnPlane In DocumentManagerBase.ActiveDocument.Planes
            If OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) Then
                returnValue = True
                Exit For
            End If
        Next
        If Not returnValue Then
            returnPlane = Nothing
        End If
        Return returnValue


    End Function


    Overloads Public Shared Function TryGetWorkPlane(ByVal matchingOriginAndVectors As Esprit.ESPPLANE, Optional ByRef returnPlane As Esprit.Plane = Nothing) As Boolean
        Dim returnValue As Boolean


        ' The loop variable is the ByRef parameter, as in TryGetPlane, and the reset after the
        ' loop clears it on a miss. AndAlso skips the origin and vector comparison for planes that
        ' are not work planes.
        For Each returnPlane In DocumentManagerBase.ActiveDocument.Planes
            If returnPlane.IsWork _
            AndAlso OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) Then
                returnValue = True
                Exit For
            End If
        Next
        If Not returnValue Then
            returnPlane = Nothing
        End If
        Return returnValue


    End Function


End Class


Public Class FaceLimits


    Private _U As ParametricLimits
    Private _V As ParametricLimits
    ''' <summary>
    ''' The U and V limits are read once here. Later changes to the face are not reflected in this
    ''' object.
    ''' </summary>
    Public Sub New(ByVal solidFace As SolidFace)
        Dim uMin As Double
        Dim uMax As Double
        Dim vMin As Double
        Dim vMax As Double


        solidFace.FaceLimits(uMin, uMax, vMin, vMax)
        _U = New ParametricLimits(uMin, uMax)
        _V = New ParametricLimits(vMin, vMax)


    End Sub


    Public ReadOnly Property U As ParametricLimits


        Get
            Return _U
        End Get


    End Property


    Public ReadOnly Property V As ParametricLimits
        Get
            Return _V
        End Get
    End Property


End Class


Public Class ParametricLimits


    Private _RangeRaw As Double
    Private _Average As Double
    Private _MinRaw As Double
    Private _MaxRaw As Double


    Private _Min As Nullable(Of Double)
    Private _Max As Nullable(Of Double)
    Private _Range As Nullable(Of Double)
    Private _Extremities() As Double
    Private _ThirdPosts() As Double


    Public Function GetCoordinate(ByVal percent As Decimal) As Double


        ' Linear interpolation from MinRaw toward MaxRaw, e.g. min 2, max 10, percent 25 gives 2 +
        ' 8 * 0.25 = 4. Percent is not clamped, so 150 gives 14 and negative values fall below
        ' MinRaw.
        Return _MinRaw + _RangeRaw * CDbl(percent / 100)


    End Function


    Public Sub New(ByVal min As Double, ByVal max As Double)
        _MinRaw = min
        _MaxRaw = max
        ' Average and range are derived once here, e.g. min 2 and max 10 give average 6 and range
        ' 8. If min is greater than max the range is negative.
        _Average = (_MaxRaw + _MinRaw) / 2
        _RangeRaw = _MaxRaw - _MinRaw
    End Sub


    Friend ReadOnly Property Average As Double
        Get
            Return _Average
        End Get
    End Property


    Friend Property MinRaw As Double
        Get
            Return _MinRaw
        End Get
        Set(ByVal value As Double)
            ' Average and range are recalculated only when the value actually changes.
            If _MinRaw <> value Then
                _MinRaw = value
                _Average = (_MaxRaw + _MinRaw) / 2
                _RangeRaw = _MaxRaw - _MinRaw
            End If
        End Set
    End Property


    Friend Property MaxRaw As Double
        Get
            Return _MaxRaw
        End Get
        Set(ByVal value As Double)
            If _MaxRaw <> value Then
                _MaxRaw = value
                _Average = (_MaxRaw + _MinRaw) / 2
                _RangeRaw = _MaxRaw - _MinRaw
            End If
        End Set
    End Property


    Public ReadOnly Property Min As Nullable(Of Double)
        Get
            Return _Min
        End Get
    End Property


    Public ReadOnly Property Max As Nullable(Of Double)
        Get
            Return _Max
        End Get
    End Property


    Public ReadOnly Property Range As Nullable(Of Double)
        Get
            Return _Range
        End Get
    End Property


    Public ReadOnly Property Extremities As Double()
        Get
            If _Extremities Is Nothing Then
                _Extremities = New Double() _
                {_MinRaw,
                _MaxRaw}
            End If
            Return _Extremities
        End Get
    End Property


    Public ReadOnly Property ThirdPosts() As Double()
        Get
            If _ThirdPosts Is Nothing Then
                ' With MinRaw 0 and MaxRaw 9 the posts are 3, 4.5 and 6: the two third points with
                ' the midpoint between them. The array is built on first read and kept from then
                ' on.
                Dim third As Double = _RangeRaw / 3
                _ThirdPosts = New Double() _
                {_MinRaw + third,
                _Average,
                _MaxRaw - third}
            End If
            Return _ThirdPosts
        End Get
    End Property


End Class
