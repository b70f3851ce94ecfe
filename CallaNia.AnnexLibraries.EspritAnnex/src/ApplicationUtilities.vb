' Shared helpers that read and change the state of the host application exposed through
' EspritManager: license checks, not-licensed notices, language and culture lookup, temp and user
' file paths, file-location settings, version text and processing flags. License checks pass an
' enum value to OptionLicensed. Not-licensed notices take their text from the feature name table
' and the resources, and attach a localized help file found next to the calling assembly when one
' exists. Language helpers turn the host's language setting into a locale ID through GetLocale,
' then into a CultureInfo. The only state held here is the two lazily built name tables; every
' other member reads or writes EspritManager on each call.
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class ApplicationUtilities

    ''' <summary>
    ''' Windows locale identifiers returned by GetLocale and passed to the CultureInfo constructor;
    ''' the member names give the culture for each number.
    ''' </summary>
    Public Enum espCultureLCID
        espCultureEnglish = 1033
        espCultureFrench = 1036
        espCultureGerman = 1031
        espCultureChinesePrc = 2052
        espCultureChineseTaiwan = 1028
        espCultureSpanish = 1034
        espCultureJapanese = 1041
        espCultureItalian = 1040
        espCultureKorean = 1042
        espCultureDutchNetherlands = 1043
        espCulturePortugueseBrazil = 1046
        espCultureHungarian = 1038
        espCulturePolish = 1045
        espCultureSwedish = 1053
        espCultureTurkish = 1055
        espCultureRussian = 1049
        espCultureBulgarian = 1026
        espCultureCzech = 1029
    End Enum

    ''' <summary>
    ''' Backing fields for the two name tables. They stay Nothing until the matching property is
    ''' first read.
    ''' </summary>
    Private Shared _LicensedAccessoryName As Dictionary(Of LicensedAccessory, String)
    Private Shared _LicensedFeatureName As Dictionary(Of LicensedFeature, String)

    Public Shared ReadOnly Property LicensedAccessoryName As Dictionary(Of LicensedAccessory, String)
        Get
            ' The table is built on first access and cached. Later reads return the same
            ' Dictionary instance, so a change made by any caller is seen by every caller.
            If _LicensedAccessoryName Is Nothing Then
                _LicensedAccessoryName = New Dictionary(Of LicensedAccessory, String) From {
                    {LicensedAccessory.MachiningCloudConnection, "Accessories - Machining Cloud Connection"},
                    {LicensedAccessory.AccessoriesAddIn, "Accessories - Accessories Add-In"},
                    {LicensedAccessory.ExcelReport, "Accessories - Excel Report"},
                    {LicensedAccessory.eMerge, "Accessories - eMerge"},
                    {LicensedAccessory.MeasurePlus, "Accessories - MeasurePlus"},
                    {LicensedAccessory.SolidProperties, "Accessories - Solid Properties"},
                    {LicensedAccessory.PostTestAutomation, "Accessories - Post Test Automation"},
                    {LicensedAccessory.AdvancedTimeStudy, "Accessories - Advanced Time Study"},
                    {LicensedAccessory.AdvancedSorting, "Accessories - Advanced Sorting"},
                    {LicensedAccessory.RenumberTools, "Accessories - Renumber Tools"},
                    {LicensedAccessory.ToolEditor, "Accessories - Tool Editor"},
                    {LicensedAccessory.SteadyRestEditor, "Accessories - Steady Rest Editor"},
                    {LicensedAccessory.TombstoneManager, "Accessories - Tombstone Manager"},
                    {LicensedAccessory.JawSpinner, "Accessories - Jaw Spinner"},
                    {LicensedAccessory.StationSolidSimulation, "Accessories - Station Solid Simulation"},
                    {LicensedAccessory.CustomSettingCaptionManager, "Accessories - Custom Setting Caption Manager"},
                    {LicensedAccessory.PartConfigurationManager, "Accessories - Part Configuration Manager"},
                    {LicensedAccessory.TurningWorkCoordinates, "Accessories - Turning Work Coordinates"},
                    {LicensedAccessory.Probing, "Probing"},
                    {LicensedAccessory.ProfileThreading, "Profile Threading Accessories Option"},
                    {LicensedAccessory.UAxisTurning, "U-Axis Turning Accessories Option"}
                    }
            End If
            Return _LicensedAccessoryName
        End Get
    End Property

    ''' <summary>
    ''' Same lazy build as LicensedAccessoryName. The texts match that table except for ExcelReport,
    ''' which reads "Excel Report Generator" here.
    ''' </summary>
    Public Shared ReadOnly Property LicensedFeatureName As Dictionary(Of LicensedFeature, String)
        Get
            If _LicensedFeatureName Is Nothing Then
                _LicensedFeatureName = New Dictionary(Of LicensedFeature, String) From {
                    {LicensedFeature.MachiningCloudConnection, "Accessories - Machining Cloud Connection"},
                    {LicensedFeature.AccessoriesAddIn, "Accessories - Accessories Add-In"},
                    {LicensedFeature.ExcelReport, "Accessories - Excel Report Generator"},
                    {LicensedFeature.eMerge, "Accessories - eMerge"},
                    {LicensedFeature.MeasurePlus, "Accessories - MeasurePlus"},
                    {LicensedFeature.SolidProperties, "Accessories - Solid Properties"},
                    {LicensedFeature.PostTestAutomation, "Accessories - Post Test Automation"},
                    {LicensedFeature.AdvancedTimeStudy, "Accessories - Advanced Time Study"},
                    {LicensedFeature.AdvancedSorting, "Accessories - Advanced Sorting"},
                    {LicensedFeature.RenumberTools, "Accessories - Renumber Tools"},
                    {LicensedFeature.ToolEditor, "Accessories - Tool Editor"},
                    {LicensedFeature.SteadyRestEditor, "Accessories - Steady Rest Editor"},
                    {LicensedFeature.TombstoneManager, "Accessories - Tombstone Manager"},
                    {LicensedFeature.JawSpinner, "Accessories - Jaw Spinner"},
                    {LicensedFeature.StationSolidSimulation, "Accessories - Station Solid Simulation"},
                    {LicensedFeature.CustomSettingCaptionManager, "Accessories - Custom Setting Caption Manager"},
                    {LicensedFeature.PartConfigurationManager, "Accessories - Part Configuration Manager"},
                    {LicensedFeature.TurningWorkCoordinates, "Accessories - Turning Work Coordinates"},
                    {LicensedFeature.Probing, "Probing"},
                    {LicensedFeature.ProfileThreading, "Profile Threading Accessories Option"},
                    {LicensedFeature.UAxisTurning, "U-Axis Turning Accessories Option"}
                    }
            End If
            Return _LicensedFeatureName
        End Get
    End Property

    ''' <summary>
    ''' OptionLicensed is given the enum value minus one, so the enum values start one above the
    ''' host's option index; a member with value 5 queries option 4.
    ''' </summary>
    Public Shared Function AccessoryLicensed(accessory As LicensedAccessory) As Boolean
        Return EspritManager.Application.OptionLicensed(accessory - 1)
    End Function

    ''' <summary>
    ''' Same offset of one as AccessoryLicensed, applied to the feature enum.
    ''' </summary>
    Public Shared Function FeatureLicensed(feature As LicensedFeature) As Boolean
        Return EspritManager.Application.OptionLicensed(feature - 1)
    End Function

    ''' <summary>
    ''' Builds the notice text: the not-licensed resource text, a blank line, then an Id line and a
    ''' Name line. If the feature has no entry in LicensedFeatureName, the enum member's name is
    ''' used instead. SafeFormat is given a literal format alongside each resource, such as "Id =
    ''' {0}".
    ''' </summary>
    Private Shared Function GetNotLicensedMessage(feature As LicensedFeature) As String
        Dim FeatureName As String = Nothing
        ' Reading LicensedFeatureName here builds the table if it has not been read yet.
        If Not LicensedFeatureName.TryGetValue(feature, FeatureName) Then
            FeatureName = feature.ToString()
        End If
        Return My.Resources.NotLicensedMessage & vbNewLine & vbNewLine &
            StringUtilities.SafeFormat(My.Resources.FeatureId, "Id = {0}", CInt(feature)) & vbNewLine &
            StringUtilities.SafeFormat(My.Resources.FeatureName, "Name = {0}", FeatureName)
    End Function

    ''' <summary>
    ''' The accessory is cast to LicensedFeature by numeric value. The text therefore comes from the
    ''' feature table, so an ExcelReport accessory is shown with the feature name "Excel Report
    ''' Generator".
    ''' </summary>
    Public Shared Sub ShowNotLicensedMessage(accessory As LicensedAccessory)
        ShowNotLicensedMessage(CType(accessory, LicensedFeature))
    End Sub

    ''' <summary>
    ''' Plain notice with no help button, owned by the host's main window so it shows in front of
    ''' it.
    ''' </summary>
    Public Shared Sub ShowNotLicensedMessage(feature As LicensedFeature)
        MessageBox.Show(EspritManager.ApplicationWindow, GetNotLicensedMessage(feature), My.Resources.NotLicensedCaption)
    End Sub

    ''' <summary>
    ''' Same notice text and caption as the plain box, shown through HelpUtilities so it can open
    ''' the given help file and topic; the buttons are fixed to OK only, with no icon.
    ''' </summary>
    Private Shared Sub ShowNotLicensedMessageBox(feature As LicensedFeature, helpPath As String, helpFileTopic As String)
        HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, GetNotLicensedMessage(feature), My.Resources.NotLicensedCaption, helpPath, helpFileTopic, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Finds a help file, trying the most specific culture folder first. For culture fr-FR and file
    ''' Help.chm it tries dir\fr-FR\Help.chm, then dir\fr\Help.chm, then dir\Help.chm. With no
    ''' culture, only dir\Help.chm is tried.
    ''' </summary>
    Private Shared Sub ShowNotLicensedMessage(callingAssemblyLocation As String, feature As LicensedFeature, helpFileName As String, Optional helpFileTopic As String = Nothing, Optional culture As Globalization.CultureInfo = Nothing)
        Dim HelpPath As String = Nothing
        If culture Is Nothing Then
            HelpPath = IO.Path.Combine(callingAssemblyLocation, helpFileName)
        Else
            HelpPath = IO.Path.Combine(callingAssemblyLocation, culture.Name, helpFileName)
            ' Each fallback replaces HelpPath, so after this block it holds the last path tried,
            ' which may not exist.
            If Not IO.File.Exists(HelpPath) Then
                HelpPath = IO.Path.Combine(callingAssemblyLocation, culture.TwoLetterISOLanguageName, helpFileName)
                If Not IO.File.Exists(HelpPath) Then
                    HelpPath = IO.Path.Combine(callingAssemblyLocation, helpFileName)
                End If
            End If
        End If
        ' If no candidate file exists, the notice still appears, as the plain box without help, so
        ' a missing help file never stops the message.
        If IO.File.Exists(HelpPath) Then
            ShowNotLicensedMessageBox(feature, HelpPath, helpFileTopic)
        Else
            MessageBox.Show(EspritManager.ApplicationWindow, GetNotLicensedMessage(feature), My.Resources.NotLicensedCaption)
        End If
    End Sub

    ''' <summary>
    ''' GetCallingAssembly is called in this public overload so that it resolves to the assembly
    ''' that called ShowNotLicensedMessage. That is the folder where the help file is looked for,
    ''' not this library's folder. The accessory is cast to a feature by value, as in the
    ''' one-argument overload.
    ''' </summary>
    Public Shared Sub ShowNotLicensedMessage(accessory As LicensedAccessory, helpFileName As String, Optional helpFileTopic As String = Nothing, Optional culture As Globalization.CultureInfo = Nothing)
        ShowNotLicensedMessage(IO.Path.GetDirectoryName(Reflection.Assembly.GetCallingAssembly.Location), CType(accessory, LicensedFeature), helpFileName, helpFileTopic, culture)
    End Sub

    ''' <summary>
    ''' Same as the accessory overload. The calling assembly's folder is taken here for the same
    ''' reason.
    ''' </summary>
    Public Shared Sub ShowNotLicensedMessage(feature As LicensedFeature, helpFileName As String, Optional helpFileTopic As String = Nothing, Optional culture As Globalization.CultureInfo = Nothing)
        ShowNotLicensedMessage(IO.Path.GetDirectoryName(Reflection.Assembly.GetCallingAssembly.Location), feature, helpFileName, helpFileTopic, culture)
    End Sub

    ''' <summary>
    ''' Worked out again on every read from the current language setting, so it follows language
    ''' changes made in the host.
    ''' </summary>
    Public Shared ReadOnly Property ActiveCultureInfo() As Globalization.CultureInfo
        Get
            Return GetCultureInfo(EspritManager.Configuration.Language)
        End Get
    End Property

    Public Shared ReadOnly Property ActiveLanguage() As EspritConstants.espLanguage
        Get
            Return EspritManager.Configuration.Language
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the host configuration directly, so a new value affects the whole
    ''' application, not just this add-in.
    ''' </summary>
    Public Shared Property ApproximationTolerance As Double
        Get
            Return EspritManager.Configuration.ApproximationTolerance
        End Get
        Set(value As Double)
            EspritManager.Configuration.ApproximationTolerance = value
        End Set
    End Property

    ''' <summary>
    ''' The USER folder under the host temp directory; this property only builds the path and does
    ''' not check that the folder exists.
    ''' </summary>
    Public Shared ReadOnly Property EspritUserFolder As String
        Get
            Return IO.Path.Combine(EspritManager.Application.TempDir, "USER")
        End Get
    End Property

    Public Shared Function GetAddIn() As EspritCommands.AddIn
        Return EspritManager.Application.AddIn
    End Function

    Public Shared Function GetCultureInfo(espritApplication As Esprit.Application) As Globalization.CultureInfo
        Return GetCultureInfo(espritApplication.Configuration.Language)
    End Function

    Public Shared Function GetCultureInfo(espritLanguage As EspritConstants.espLanguage) As Globalization.CultureInfo
        Return New Globalization.CultureInfo(GetLocale(espritLanguage))
    End Function

    Public Shared Function GetEspritTempFile(fileName As String) As String
        Return IO.Path.Combine(EspritManager.Application.TempDir, fileName)
    End Function

    ''' <summary>
    ''' Returns Nothing when DirectoryUtilities.TryGetDirectory reports failure, so callers must
    ''' check the result before use.
    ''' </summary>
    Public Shared Function GetEspritTempSubFolder(subFolderName As String) As String
        Dim Folder As String = IO.Path.Combine(EspritManager.Application.TempDir, subFolderName)
        If Not DirectoryUtilities.TryGetDirectory(Folder) Then Return Nothing
        Return Folder
    End Function

    Public Shared Function GetEspritUserFile(fileName As String) As String
        Return IO.Path.Combine(EspritUserFolder, fileName)
    End Function

    ''' <summary>
    ''' Same contract as GetEspritTempSubFolder, rooted at EspritUserFolder: either the full path or
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetEspritUserSubFolder(subFolderName As String) As String
        Dim Folder As String = IO.Path.Combine(EspritUserFolder, subFolderName)
        If Not DirectoryUtilities.TryGetDirectory(Folder) Then Return Nothing
        Return Folder
    End Function

    ''' <summary>
    ''' Prefers the all-users folder for this file type and falls back to the host's default
    ''' location when that folder does not exist on disk.
    ''' </summary>
    Public Shared Function GetFileDirectory(fileType As EspritConstants.espFileType) As String
        Dim Configuration As Esprit.Configuration = EspritManager.Configuration
        Dim Folder As String = Configuration.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocateAllUsers)
        If Not IO.Directory.Exists(Folder) Then Folder = Configuration.GetFileDirectory(fileType)
        Return Folder
    End Function

    ''' <summary>
    ''' The all-users folder is kept only if it contains subFolder, and the base folder is returned,
    ''' not the combined path. With subFolder "Posts": if allUsers\Posts exists the result is
    ''' allUsers, otherwise the default location.
    ''' </summary>
    Public Shared Function GetFileDirectory(fileType As EspritConstants.espFileType, subFolder As String) As String
        Dim Configuration As Esprit.Configuration = EspritManager.Configuration
        Dim Folder As String = Configuration.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocateAllUsers)
        If IO.Directory.Exists(IO.Path.Combine(Folder, subFolder)) Then Return Folder
        Return Configuration.GetFileDirectory(fileType)
    End Function

    ''' <summary>
    ''' Tool file types (metric and inch) take their own branch; every other type goes through
    ''' GetFileDirectory.
    ''' </summary>
    Public Shared Function GetFileLocation(fileType As EspritConstants.espFileType) As String
        Select Case fileType
            Case EspritConstants.espFileType.espToolMetric, EspritConstants.espFileType.espToolInch
                Dim Configuration As Esprit.Configuration = EspritManager.Configuration
                Dim Folder As String = Configuration.GetFileDirectory(fileType, EspritConstants.espFileLocationType.espFileLocateAllUsers)
                ' For tool types the all-users location is kept only when it exists as a file;
                ' otherwise the default location is returned.
                If Not IO.File.Exists(Folder) Then Folder = Configuration.GetFileDirectory(fileType)
                Return Folder
            Case Else
                Return GetFileDirectory(fileType)
        End Select
    End Function

    ''' <summary>
    ''' Uses the host's current language setting.
    ''' </summary>
    Public Shared Function GetLocale() As Integer
        Return GetLocale(EspritManager.Configuration.Language)
    End Function

    ''' <summary>
    ''' Maps each host language to its locale ID. Any language not listed, including values added to
    ''' the host enum later, falls to Case Else and returns the English ID 1033, so the result is
    ''' always a defined culture ID.
    ''' </summary>
    Public Shared Function GetLocale(espritLanguage As EspritConstants.espLanguage) As Integer
        Select Case espritLanguage
            Case EspritConstants.espLanguage.espEnglish
                Return espCultureLCID.espCultureEnglish
            Case EspritConstants.espLanguage.espBulgarian
                Return espCultureLCID.espCultureBulgarian
            Case EspritConstants.espLanguage.espChinesePrc
                Return espCultureLCID.espCultureChinesePrc
            Case EspritConstants.espLanguage.espChineseTaiwan
                Return espCultureLCID.espCultureChineseTaiwan
            Case EspritConstants.espLanguage.espCzech
                Return espCultureLCID.espCultureCzech
            Case EspritConstants.espLanguage.espFrench
                Return espCultureLCID.espCultureFrench
            Case EspritConstants.espLanguage.espGerman
                Return espCultureLCID.espCultureGerman
            Case EspritConstants.espLanguage.espHungarian
                Return espCultureLCID.espCultureHungarian
            Case EspritConstants.espLanguage.espItalian
                Return espCultureLCID.espCultureItalian
            Case EspritConstants.espLanguage.espJapanese
                Return espCultureLCID.espCultureJapanese
            Case EspritConstants.espLanguage.espKorean
                Return espCultureLCID.espCultureKorean
            Case EspritConstants.espLanguage.espPolish
                Return espCultureLCID.espCulturePolish
            Case EspritConstants.espLanguage.espPortugueseBrazil
                Return espCultureLCID.espCulturePortugueseBrazil
            Case EspritConstants.espLanguage.espRussian
                Return espCultureLCID.espCultureRussian
            Case EspritConstants.espLanguage.espSpanish
                Return espCultureLCID.espCultureSpanish
            Case EspritConstants.espLanguage.espSwedish
                Return espCultureLCID.espCultureSwedish
            Case EspritConstants.espLanguage.espTurkish
                Return espCultureLCID.espCultureTurkish
            Case EspritConstants.espLanguage.espDutchNetherlands
                Return espCultureLCID.espCultureDutchNetherlands
            Case Else
                Return espCultureLCID.espCultureEnglish
        End Select
    End Function

    Public Shared Function GetVersionString() As String
        Dim Application As Esprit.Application = EspritManager.Application
        Return String.Join(".", Application.MajorVersion, Application.MinorVersion, Application.ReleaseNumber, Application.BuildNumber)
    End Function

    ''' <summary>
    ''' Height comes before width in the parameter list. Both values are written straight to the
    ''' configuration's BmpFile with no range check.
    ''' </summary>
    Public Shared Sub SetBmpSize(height As Integer, width As Integer)
        Dim BmpFile As Esprit.BmpFile = EspritManager.Configuration.BmpFile
        BmpFile.Height = height
        BmpFile.Width = width
    End Sub

    ''' <summary>
    ''' Sets both host flags to the same value, so they never differ after this call. Nothing here
    ''' resets them, so each StartProcessing needs a matching StopProcessing.
    ''' </summary>
    Public Shared Sub SetProcessingStates(Optional processing As Boolean = True)
        Dim Application As Esprit.Application = EspritManager.Application
        Application.CommandProcessingState = processing
        Application.Processing = processing
    End Sub

    Public Shared Sub StartProcessing()
        SetProcessingStates(True)
    End Sub

    Public Shared Sub StopProcessing()
        SetProcessingStates(False)
    End Sub

    ''' <summary>
    ''' Passes reads and writes through to the shared host configuration; the setting holds for the
    ''' whole application until changed again.
    ''' </summary>
    Public Shared Property UseDefaultAttributes As Boolean
        Get
            Return EspritManager.Configuration.UseDefaultAttributes
        End Get
        Set(value As Boolean)
            EspritManager.Configuration.UseDefaultAttributes = value
        End Set
    End Property

End Class
