' Shows the add-in's compiled help file and displays message boxes that can link into that file.
' The constructor works out the help file path once. It uses the add-in's assembly folder, a .chm
' file name and the add-in's resources culture, and it keeps the friendly name as the default
' caption. ShowHelp and ShowHelpAt open the file directly, either at the table of contents or at a
' topic, and do nothing when the path is blank. The ShowError, ShowMessage and ShowWarning
' overloads all go through HelpUtilities.ShowMessageBox and first turn the help topic into a full
' path with GetTopicPath.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Microsoft.VisualBasic

Public Class HelpManager
    Private ReadOnly FriendlyName As String
    ''' <summary>
    ''' The main topic followed by "#". GetTopicPath puts this in front of a bare bookmark; with no
    ''' main topic given the prefix is only "#".
    ''' </summary>
    Private ReadOnly MainBookmark As String
    Private _HelpFileName As String
    Private _HelpFilePath As String
    Private _HelpFileMainTopic As String

    ''' <summary>
    ''' connectingAddIn must implement IEspritAddIn, or the CType below throws InvalidCastException
    ''' before any field is set.
    ''' </summary>
    Public Sub New(connectingAddIn As Object, Optional helpFileMainTopic As String = Nothing, Optional helpFileName As String = Nothing)
        Dim espritAddIn As IEspritAddIn = CType(connectingAddIn, IEspritAddIn)
        FriendlyName = espritAddIn.FriendlyName

        ' The help file is expected beside the add-in's own assembly, not beside the host
        ' application.
        Dim addInAssembly = Assembly.GetAssembly(espritAddIn.GetType)
        Dim executingDirectory = Path.GetDirectoryName(addInAssembly.Location)

        _HelpFileMainTopic = helpFileMainTopic
        ' Built once here, so later overrides of HelpFileMainTopic do not change the prefix that
        ' GetTopicPath uses.
        MainBookmark = $"{_HelpFileMainTopic}#"

        ' A caller-supplied name gets ".chm" added when it has no extension, so "MyHelp" becomes
        ' "MyHelp.chm". A blank name falls back to the add-in assembly's simple name plus ".chm".
        If Not String.IsNullOrWhiteSpace(helpFileName) Then
            If Not Path.HasExtension(helpFileName) Then helpFileName &= ".chm"
            _HelpFileName = helpFileName
        Else
            _HelpFileName = $"{addInAssembly.GetName.Name}.chm"
        End If
        If Not Path.HasExtension(_HelpFileName) Then _HelpFileName &= ".chm"

        ' HelpUtilities combines the folder, file name and culture into the final path. ShowHelp
        ' and ShowHelpAt treat a blank result as "no help available".
        _HelpFilePath = HelpUtilities.BuildHelpFilePath(executingDirectory, _HelpFileName, espritAddIn.ResourcesCulture)
    End Sub

#Region " Private Methods "

    ''' <summary>
    ''' A topic that already contains "#" is taken as a complete path; any other topic is treated as
    ''' a bookmark in the main topic. With main topic "Index.htm", "Feed" becomes "Index.htm#Feed"
    ''' while "Other.htm#Feed" stays as is. helpTopic must not be Nothing, since Contains is called
    ''' on it.
    ''' </summary>
    Private Function GetTopicPath(helpTopic As String) As String
        Return If(helpTopic.Contains("#"), helpTopic, MainBookmark & helpTopic)
    End Function

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' These properties are Overridable, and the show methods read HelpFilePath and
    ''' HelpFileMainTopic through them, so a derived class can redirect where help opens.
    ''' </summary>
    Public Overridable ReadOnly Property HelpFileName As String
        Get
            Return _HelpFileName
        End Get
    End Property

    Public Overridable ReadOnly Property HelpFilePath As String
        Get
            Return _HelpFilePath
        End Get
    End Property

    Public Overridable ReadOnly Property HelpFileMainTopic As String
        Get
            Return _HelpFileMainTopic
        End Get
    End Property

#End Region

#Region " Tool Help "

    ''' <summary>
    ''' Returns False without showing anything when there is no help path, otherwise True. A hidden
    ''' form centred on the screen owns the help window and is disposed once Help.ShowHelp returns.
    ''' </summary>
    Public Overridable Function ShowHelp() As Boolean
        If String.IsNullOrWhiteSpace(HelpFilePath) Then Return False

        Using helpHiddenForm = FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
            Help.ShowHelp(helpHiddenForm, HelpFilePath, HelpNavigator.TableOfContents)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Uses the control's own Name as a bookmark in the main topic. A control named "btnOk" with
    ''' main topic "Index.htm" opens "Index.htm#btnOk", owned by that control.
    ''' </summary>
    Public Sub ShowHelp(parent As Control)
        ShowHelpAt(parent, parent.Name)
    End Sub

    ''' <summary>
    ''' The topic is passed to the help system exactly as given; no main-topic prefix is added here,
    ''' unlike the message-box methods.
    ''' </summary>
    Public Sub ShowHelp(parent As Control, topic As String)
        If String.IsNullOrWhiteSpace(HelpFilePath) Then Return
        Help.ShowHelp(parent, HelpFilePath, HelpNavigator.Topic, topic)
    End Sub

    ''' <summary>
    ''' Same as the control overload, but owned by a temporary hidden, centred form, for callers
    ''' that have no window at hand.
    ''' </summary>
    Public Sub ShowHelp(topic As String)
        If String.IsNullOrWhiteSpace(HelpFilePath) Then Return
        Using helpHiddenForm = FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
            Help.ShowHelp(helpHiddenForm, HelpFilePath, HelpNavigator.Topic, topic)
        End Using
    End Sub

    ''' <summary>
    ''' The topic is topicPath, or the main topic when topicPath is Nothing, then "#", then the
    ''' bookmark. Bookmark "Feed" with no topicPath gives "Index.htm#Feed". The bookmark is always
    ''' appended, even when topicPath already has one.
    ''' </summary>
    Public Sub ShowHelpAt(bookmark As String, Optional topicPath As String = Nothing)
        If String.IsNullOrWhiteSpace(HelpFilePath) Then Return

        Using helpHiddenForm = FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
            Help.ShowHelp(helpHiddenForm, HelpFilePath, HelpNavigator.Topic, $"{If(topicPath, HelpFileMainTopic)}#{bookmark}")
        End Using
    End Sub

    ''' <summary>
    ''' Builds the same topic string as the form-less overload, but shows the help window owned by
    ''' the given control.
    ''' </summary>
    Public Sub ShowHelpAt(parent As Control, bookmark As String, Optional topicPath As String = Nothing)
        If String.IsNullOrWhiteSpace(HelpFilePath) Then Return

        Help.ShowHelp(parent, HelpFilePath, HelpNavigator.Topic, $"{If(topicPath, HelpFileMainTopic)}#{bookmark}")
    End Sub

#End Region

#Region " Show Dialogs On Forms Or Control Parent Window "

#Region " 'Show Error' Methods "

    ''' <summary>
    ''' Uses the owner's Name as the help topic and the friendly name as the caption, with an OK
    ''' button, the error icon and the first button as default. owner must not be Nothing, because
    ''' its Name is read.
    ''' </summary>
    Public Function ShowError(owner As Control, errorMessage As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(owner, errorMessage, FriendlyName, HelpFilePath, GetTopicPath(owner.Name), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' A blank caption falls back to the friendly name and a blank helpTopic to the owner's Name;
    ''' either way the topic then goes through GetTopicPath.
    ''' </summary>
    Public Function ShowError(owner As Control, errorMessage As String, caption As String, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, errorMessage, caption, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Like the caption overload, but the caller picks the buttons; check the returned DialogResult
    ''' to see which one was pressed.
    ''' </summary>
    Public Function ShowError(owner As Control, errorMessage As String, caption As String, buttons As MessageBoxButtons, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, errorMessage, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' No caption parameter, so the friendly name is always the title.
    ''' </summary>
    Public Function ShowError(owner As Control, errorMessage As String, buttons As MessageBoxButtons, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, errorMessage, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

#End Region

#Region " 'Show Error' Methods With EspritManager.ApplicationWindow Only "

    ''' <summary>
    ''' Owned by EspritManager.ApplicationWindow. The caption is used as given, with no
    ''' friendly-name fallback, and helpTopic must not be Nothing because GetTopicPath reads it.
    ''' </summary>
    Public Function ShowError(errorMessage As String, caption As String, helpTopic As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, errorMessage, caption, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Same as above with caller-chosen buttons; the error icon and first default button stay
    ''' fixed.
    ''' </summary>
    Public Function ShowError(errorMessage As String, caption As String, helpTopic As String, buttons As MessageBoxButtons) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, errorMessage, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Title is the friendly name; only the message and help topic vary.
    ''' </summary>
    Public Function ShowError(errorMessage As String, helpTopic As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, errorMessage, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Friendly-name title with caller-chosen buttons.
    ''' </summary>
    Public Function ShowError(errorMessage As String, helpTopic As String, buttons As MessageBoxButtons) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, errorMessage, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Function

#End Region

#Region " 'Show Message' Methods "

    ''' <summary>
    ''' Same topic and caption rules as the owner-only ShowError, but with MessageBoxIcon.None, so
    ''' no icon is shown.
    ''' </summary>
    Public Function ShowMessage(owner As Control, message As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(owner, message, FriendlyName, HelpFilePath, GetTopicPath(owner.Name), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' A blank caption or helpTopic falls back to the friendly name and the owner's Name.
    ''' </summary>
    Public Function ShowMessage(owner As Control, message As String, caption As String, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, message, caption, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Caller-chosen buttons; the caption and topic fallbacks are the same as above.
    ''' </summary>
    Public Function ShowMessage(owner As Control, message As String, caption As String, buttons As MessageBoxButtons, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, message, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' The only owner-based ShowMessage overload where the caller sets the caption, buttons and
    ''' icon together; the default button is still the first.
    ''' </summary>
    Public Function ShowMessage(owner As Control, message As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, message, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' No caption parameter, so the friendly name is always the title.
    ''' </summary>
    Public Function ShowMessage(owner As Control, message As String, buttons As MessageBoxButtons, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, message, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Friendly-name title with caller-chosen buttons and icon.
    ''' </summary>
    Public Function ShowMessage(owner As Control, message As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, message, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
    End Function

#End Region

#Region " 'Show Message' Methods With EspritManager.ApplicationWindow Only "

    ''' <summary>
    ''' Application-window overloads pass the caption through unchanged and need a non-Nothing
    ''' helpTopic.
    ''' </summary>
    Public Function ShowMessage(message As String, caption As String, helpTopic As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, message, caption, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' As above, with caller-chosen buttons and no icon.
    ''' </summary>
    Public Function ShowMessage(message As String, caption As String, helpTopic As String, buttons As MessageBoxButtons) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, message, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' As above, with caller-chosen buttons and icon.
    ''' </summary>
    Public Function ShowMessage(message As String, caption As String, helpTopic As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, message, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Title is the friendly name, with an OK button and no icon.
    ''' </summary>
    Public Function ShowMessage(message As String, helpTopic As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, message, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Friendly-name title with caller-chosen buttons.
    ''' </summary>
    Public Function ShowMessage(message As String, helpTopic As String, buttons As MessageBoxButtons) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, message, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Friendly-name title with caller-chosen buttons and icon.
    ''' </summary>
    Public Function ShowMessage(message As String, helpTopic As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, message, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
    End Function

#End Region

#Region " 'Show Warning' Methods "

    ''' <summary>
    ''' Same rules as the owner-only ShowError, with MessageBoxIcon.Warning.
    ''' </summary>
    Public Function ShowWarning(owner As Control, warningMessage As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(owner, warningMessage, FriendlyName, HelpFilePath, GetTopicPath(owner.Name), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Blank caption and helpTopic fall back to the friendly name and the owner's Name.
    ''' </summary>
    Public Function ShowWarning(owner As Control, warningMessage As String, caption As String, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, warningMessage, caption, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Caller-chosen buttons; the warning icon and first default button stay fixed.
    ''' </summary>
    Public Function ShowWarning(owner As Control, warningMessage As String, caption As String, buttons As MessageBoxButtons, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, warningMessage, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Friendly-name title with caller-chosen buttons.
    ''' </summary>
    Public Function ShowWarning(owner As Control, warningMessage As String, buttons As MessageBoxButtons, Optional helpTopic As String = Nothing) As DialogResult
        If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name
        Return HelpUtilities.ShowMessageBox(owner, warningMessage, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

#End Region

#Region " 'Show Warning' Methods With EspritManager.ApplicationWindow Only "

    ''' <summary>
    ''' Unlike the application-window ShowError and ShowMessage overloads, a blank caption here does
    ''' fall back to the friendly name; helpTopic still must not be Nothing.
    ''' </summary>
    Public Function ShowWarning(warningMessage As String, caption As String, helpTopic As String) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, warningMessage, caption, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Same caption fallback, with caller-chosen buttons.
    ''' </summary>
    Public Function ShowWarning(warningMessage As String, caption As String, helpTopic As String, buttons As MessageBoxButtons) As DialogResult
        If String.IsNullOrWhiteSpace(caption) Then caption = FriendlyName
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, warningMessage, caption, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Friendly-name title, OK button and warning icon, owned by the application window.
    ''' </summary>
    Public Function ShowWarning(warningMessage As String, helpTopic As String) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, warningMessage, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Friendly-name title with caller-chosen buttons and the warning icon.
    ''' </summary>
    Public Function ShowWarning(warningMessage As String, helpTopic As String, buttons As MessageBoxButtons) As DialogResult
        Return HelpUtilities.ShowMessageBox(EspritManager.ApplicationWindow, warningMessage, FriendlyName, HelpFilePath, GetTopicPath(helpTopic), buttons, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Function

#End Region

#End Region

End Class
