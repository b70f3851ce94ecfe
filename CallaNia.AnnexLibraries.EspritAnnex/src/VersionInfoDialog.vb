Imports System.Configuration
Imports System.Diagnostics
Imports System.Linq
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicsSelectors
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Shows the CAM application version and the calling add-in's file version, and restores its last
''' location and size each time it is shown.
''' </summary>
Public Class VersionInfoDialog
    ''' <summary>
    ''' The URL for checking for updates, or null to disable the button.
    ''' </summary>
    Private ReadOnly checkForUpdatesURL As String
    ''' <summary>
    ''' The manager for remembering this dialog's location and size.
    ''' </summary>
    Private ReadOnly locationSizeManager As FormManager
    ''' <summary>
    ''' The manager for showing help.
    ''' </summary>
    Private ReadOnly helpManager As HelpManager
    ''' <summary>
    ''' Releases an icon handle created by GetHicon.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32" (hIcon As IntPtr) As Boolean
    ''' <summary>
    ''' The text for this dialog's help string resource.
    ''' </summary>
    Public Shared ReadOnly Property HelpString As String
        Get
            Return My.Resources.VersionInformationHelpString
        End Get
    End Property
    ''' <summary>
    ''' The text for this dialog's tool tip resource.
    ''' </summary>
    Public Shared ReadOnly Property ToolTip As String
        Get
            Return My.Resources.VersionInformationToolTip
        End Get
    End Property
    ''' <summary>
    ''' Creates a version information dialog.
    ''' </summary>
    ''' <param name="checkForUpdatesURL">The URL for check for updates, or null to disable 
    ''' the button.</param>
    ''' <param name="groupAddInVersionText">Overrides the add-in group box text.</param>
    ''' <param name="helpManager">The help manager.</param>
    ''' <param name="settings">The application settings for remembering the last location 
    ''' and size, or null to use the default application settings.</param>
    Public Sub New(Optional checkForUpdatesURL As String = Nothing, _
                   Optional groupAddInVersionText As String = Nothing, _
                   Optional helpManager As HelpManager = Nothing, _
                   Optional settings As ApplicationSettingsBase = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If settings Is Nothing Then
            settings = My.Settings
        End If
        locationSizeManager = New FormManager(Me, settings, False)

        txtEspritVersion.Text = ApplicationUtilities.GetVersionString()
        ' An empty or whitespace URL hides the button and leaves checkForUpdatesURL as Nothing, so
        ' the click handler only runs with a URL set.
        If Not String.IsNullOrWhiteSpace(checkForUpdatesURL) Then
            Me.checkForUpdatesURL = checkForUpdatesURL
        Else
            btnCheckForUpdates.Visible = False
        End If
        ' Only Nothing falls back to the resource text; an empty string is kept and shown.
        grpAddInVersion.Text = If(groupAddInVersionText, My.Resources.VersionInformationAddInVersion)
        Me.helpManager = helpManager

        ' The calling assembly is the code that constructed this dialog, so the version shown is
        ' the add-in's and not this library's.
        Dim assemblyLocation As String = Reflection.Assembly.GetCallingAssembly().Location
        Dim versionInfo As FileVersionInfo = Nothing
        ' On failure versionInfo stays Nothing and the add-in text box keeps its designer text.
        Try
            versionInfo = FileVersionInfo.GetVersionInfo(assemblyLocation)
        Catch ex As Exception
            'best effort
        End Try
        If versionInfo IsNot Nothing Then
            Const VER_DELIM As String = "."
            Dim verArray As String() = versionInfo.FileVersion.Split(New String() {VER_DELIM}, _
                                                                     StringSplitOptions.None)
            If verArray.Count() >= 3 Then
                txtAddInVersion.Text = String.Join(VER_DELIM, verArray.Take(3))
            Else
                txtAddInVersion.Text = versionInfo.FileVersion
            End If
        End If

    End Sub
    ''' <inheritdoc/>
    ''' <remarks>Initiates help for this form.</remarks>
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        ' Without a help manager the request is left unhandled for the base class.
        If helpManager IsNot Nothing Then
            helpManager.ShowHelpAt(Me, "VersionInformation", Nothing)
            hevent.Handled = True
        End If
        MyBase.OnHelpRequested(hevent)
    End Sub
    ''' <inheritdoc/>
    ''' <remarks>Closes the dialog on Escape</remarks>
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' This only fires while a child control has focus because KeyPreview is set in OnLoad.
        If e.KeyCode = Keys.Escape Then Close()
    End Sub
    ''' <inheritdoc/>
    ''' <remarks>Initializes labels because the designer cannot set them</remarks>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Turned off so the size restored when the dialog is shown is not changed by autosizing.
        Me.AutoSize = False
        btnCheckForUpdates.Text = My.Resources.VersionInformationCheckForUpdates
        grpEspritVersion.Text = My.Resources.VersionInformationESPRITVersion
        Dim hIcon As IntPtr = My.Resources.VersionInformation16.GetHicon()
        Using tempIcon As Drawing.Icon = Drawing.Icon.FromHandle(hIcon)
            Me.Icon = DirectCast(tempIcon.Clone(), Drawing.Icon)
        End Using
        DestroyIcon(hIcon)
        Me.KeyPreview = True
        Me.Text = My.Resources.VersionInformationToolTip
    End Sub
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' The layout is restored before the base raises VisibleChanged, so handlers see the
        ' restored layout; hiding the dialog saves it.
        If Me.Visible Then
            GetSettings()
        Else
            SaveLayout()
        End If
        MyBase.OnVisibleChanged(e)
    End Sub
    ''' <summary>
    ''' Retrieves the last used location and size.
    ''' </summary>
    Private Sub GetSettings()
        With My.Settings
            Me.Size = .VersionInfoDialogSize
            FormUtilities.ValidateScreenLocation(Me, .VersionInfoDialogLocation)
        End With
    End Sub
    ''' <summary>
    ''' Saves the last used location and size.
    ''' </summary>
    Private Sub SaveLayout()
        With My.Settings
            .VersionInfoDialogSize = Me.Size
            .VersionInfoDialogLocation = Me.Location
            ' Settings are written on every hide, not only on close.
            .Save()
        End With
    End Sub

    Private Sub AnyTextBox_ClickOrEnter(sender As Object, e As EventArgs) _
            Handles txtAddInVersion.Click, txtAddInVersion.Enter, _
                    txtEspritVersion.Click, txtEspritVersion.Enter
        ' Selecting the whole text on click or focus lets the version be copied in one step.
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub btnCheckForUpdates_Click(sender As Object, e As EventArgs) _
            Handles btnCheckForUpdates.Click
        Try
            ' Any failure to open the URL is ignored and the dialog stays open.
            Process.Start(checkForUpdatesURL)
        Catch ex As Exception
            'best effort only
        End Try
    End Sub

End Class
