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
#End Region

#Region " Private Properties "
  ''' <summary>
  ''' Gets the custom properties container used to hold
  ''' saved part operation suppression configurations.
  ''' </summary>
  ''' <value>An Esprit custom properties collection.</value>
  Private Shared ReadOnly Property ConfigurationManagerProperties As EspritProperties.CustomProperties
    Get
      ' Cached in a shared field after the first access, so later calls reuse the container
      ' found or created then. A new container is added only when the lookup reports none
      ' exists.
      If myConfigurationManagerProperties Is Nothing Then
        Dim customProperties As EspritProperties.CustomProperties = EspritManager.DocumentCustomProperties
        If Not CustomPropertyUtilities.HasCustomProperties(customProperties, ConfigurationManagerPropertiesName, myConfigurationManagerProperties) Then
          myConfigurationManagerProperties = CustomPropertyUtilities.AddCustomProperties(customProperties, ConfigurationManagerPropertiesName, False, True, Nothing, Nothing)
        End If
      End If
      Return myConfigurationManagerProperties
    End Get
  End Property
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
        ' Only espString entries are listed as configuration names; entries of other types are
        ' skipped.
        If configProperty.VariableType = EspritConstants.espPropertyType.espString Then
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
    ' List.Contains uses the default string equality, an exact case-sensitive match.
    If configNames.Contains(baseName) Then
      Dim suffix As Integer = 0
      ' Suffixes start at 1 with no separator: with "Setup" and "Setup1" already saved, the
      ' result is "Setup2".
      Do
        suffix += 1
        returnName = baseName & suffix
      Loop While configNames.Contains(returnName) ' keep looping until a unique name is found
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
    Return GetSavedConfigurationNames().Contains(configurationName)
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
          OutputWindowUtilities.WriteTrace(TraceLevel.Info, "AnnexLibraries ConnectionsManager initialized; TraceLevel = " & My.Settings.OutputWindowTraceLevel.ToString(), Nothing)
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
