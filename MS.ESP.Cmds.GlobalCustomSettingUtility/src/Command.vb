' Manages three sorted collections of custom settings for the active document and opens a dialog
' to edit them. SetCustomSettings fills the collections from an XML file chosen by the document's
' post type, then from the document itself. WriteESPRIT pushes them back to the document, and
' ClearCustomSettings empties them. The collections are the only state shared between these
' methods and the dialog, which receives this command through Initialize. Separately, handlers
' around CL file output add codes to each operation before output and delete them afterwards.
Imports System.IO
Imports System.Xml
Imports MS.VB.Utils.XMLUtilities
Imports MS.ESP.Utils.ESPRITUtilities
Imports MS.ESP.Utils.PathUtilities

Public Class Command
    Inherits MS.ESP.Templates.ICommand

#Region "Control Events"

    ''' <summary>
    ''' Shadows hides the base handler, so the base version is called explicitly first; AddHandlers
    ''' then runs after the base work on each of the three ways a document becomes active.
    ''' </summary>
    Protected Shadows Sub _Application_AfterDocumentOpen(ByVal FileName As String) Handles _Application.AfterDocumentOpen
        MyBase._Application_AfterDocumentOpen(FileName)

        AddHandlers()
    End Sub

    Protected Shadows Sub _Application_AfterNewDocumentOpen() Handles _Application.AfterNewDocumentOpen
        MyBase._Application_AfterNewDocumentOpen()

        AddHandlers()
    End Sub

    Protected Shadows Sub _Application_AfterTemplateOpen(ByVal FileName As String) Handles _Application.AfterTemplateOpen
        MyBase._Application_AfterTemplateOpen(FileName)

        AddHandlers()
    End Sub

#End Region

#Region "Class Members"

    ''' <summary>
    ''' The getter returns the live collection rather than a copy, so the dialog can edit entries in
    ''' place and WriteESPRIT will see the changes; keys come out in ascending integer order.
    ''' </summary>
    Public ReadOnly Property MachineSetupCustomSettings() As SortedDictionary(Of Integer, CustomSetting)
        Get
            Return _MachineSetupCustomSettings
        End Get
    End Property
    Private _MachineSetupCustomSettings As New SortedDictionary(Of Integer, CustomSetting)

    Public ReadOnly Property MachineSetupCustomStrings() As SortedDictionary(Of Integer, CustomSetting)
        Get
            Return _MachineSetupCustomStrings
        End Get
    End Property
    Private _MachineSetupCustomStrings As New SortedDictionary(Of Integer, CustomSetting)

    Public ReadOnly Property ExtraSettings() As SortedDictionary(Of Integer, CustomSetting)
        Get
            Return _ExtraSettings
        End Get
    End Property
    Private _ExtraSettings As New SortedDictionary(Of Integer, CustomSetting)

#End Region

#Region "Constructor"

    Public Sub New(ByRef Connect As MS.ESP.Templates.IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

#End Region

#Region "Properties"

    Protected Overrides Sub SetName()
        _Name = My.Resources.TXT_GLOBALCUSTOMSETTINGUTILITY_NAME
    End Sub

    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.TXT_GLOBALCUSTOMSETTINGUTILITY_SCREENTIP
    End Sub

    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.TXT_GLOBALCUSTOMSETTINGUTILITY_HELPSTRING
    End Sub

    Protected Overrides Sub SetSmallBitmapFileName()
        'add the bmp file name with full path'
        _SmallBitmapFileName = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        _SmallBitmapFileName = Path.Combine(_SmallBitmapFileName, "GlobalCustomSettingUtility_16.bmp")
    End Sub

    Protected Overrides Sub SetLargeBitmapFileName()
        'add the bmp file name with full path'
        _LargeBitmapFileName = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        _LargeBitmapFileName = Path.Combine(_LargeBitmapFileName, "GlobalCustomSettingUtility_32.bmp")
    End Sub


    ''' <summary>
    ''' Each of these overrides only sets a fixed flag in the base class that governs when the
    ''' command is available.
    ''' </summary>
    Protected Overrides Sub IsDisableWithoutDocument()
        _IsDisableWithoutDocument = True
    End Sub
    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = True
    End Sub
    Protected Overrides Sub IsEnabledOnMillMachining()
        _IsEnabledOnMillMachining = True
    End Sub
    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub
    Protected Overrides Sub IsDisabledWithoutZaldaNoMachineSetup()
        _IsDisabledWithoutZaldaNoMachineSetup = True
    End Sub

#End Region

    ''' <summary>
    ''' A new dialog is built on every run, and Initialize hands it this command so it can reach the
    ''' collections; ShowDialog blocks until the dialog closes.
    ''' </summary>
    Protected Overrides Sub OnCommand()
        ' GlobalCustomSettingUtility.vb '
        With New GlobalCustomSettingUtility
            .Initialize(Me)
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Each factory reads the XML first and then the document, so the document is read after the
    ''' file's defaults. If no file exists for the post type, the method returns and leaves the
    ''' collections as they were.
    ''' </summary>
    Public Sub SetCustomSettings()

        Dim FilePath As String = ""
        Dim MachineSetupCustomSettingFactory As MachineSetupCustomSettingFactory
        Dim MachineSetupCustomStringFactory As MachineSetupCustomStringFactory
        Dim ExtraSettingFactory As ExtraSettingFactory

        Dim XmlDoc As New XmlDocument
        Dim XmlNode As XmlNode = Nothing

        MachineSetupCustomSettingFactory = New MachineSetupCustomSettingFactory
        MachineSetupCustomStringFactory = New MachineSetupCustomStringFactory
        ExtraSettingFactory = New ExtraSettingFactory

        Try
            _GetXMLPath(FilePath)

            'Check whether the XML file exists'
            If Not File.Exists(FilePath) Then
                Exit Sub
            End If

            'If XML file is available, go ahead with Machine setup custom settings'
            XmlDoc.Load(FilePath)
            ' The MachineSetup node is read once and shared by both the settings factory and the
            ' strings factory.
            XMLReadUtilities.GetSingleNode(XmlDoc, "/CustomSettings/MachineSetup", XmlNode, False)
            MachineSetupCustomSettingFactory.ReadXML(XmlNode, _MachineSetupCustomSettings)
            MachineSetupCustomSettingFactory.ReadESPRIT(Me._Document, _MachineSetupCustomSettings)

            'Continue with Machine setup custom strings'
            MachineSetupCustomStringFactory.ReadXML(XmlNode, _MachineSetupCustomStrings)
            MachineSetupCustomStringFactory.ReadESPRIT(Me._Document, _MachineSetupCustomStrings)

            'Continue with Extra settings'
            XMLReadUtilities.GetSingleNode(XmlDoc, "/CustomSettings/ExtraSettings", XmlNode, False)
            ExtraSettingFactory.ReadXML(XmlNode, _ExtraSettings)
            ExtraSettingFactory.ReadESPRIT(Me._Document, _ExtraSettings)

        Catch ex As Exception
            ' Nothing is rolled back on failure, so collections filled before the error keep their
            ' entries.
            Throw ex
        End Try

    End Sub

    Public Sub ClearCustomSettings()

        ' With Resume Next, a failure in one Clear does not stop the remaining ones from running.
        On Error Resume Next
        _MachineSetupCustomSettings.Clear()
        _MachineSetupCustomStrings.Clear()
        _ExtraSettings.Clear()

    End Sub

    ''' <summary>
    ''' The writes run in a fixed order. If one factory throws, the collections already written stay
    ''' applied and the later ones are skipped.
    ''' </summary>
    Public Sub WriteESPRIT()

        Dim MachineSetupCustomSettingFactory As New MachineSetupCustomSettingFactory
        Dim MachineSetupCustomStringFactory As New MachineSetupCustomStringFactory
        Dim ExtraSettingFactory As New ExtraSettingFactory

        Try
            MachineSetupCustomSettingFactory.WriteESPRIT(Me._Document, _MachineSetupCustomSettings)
            MachineSetupCustomStringFactory.WriteESPRIT(Me._Document, _MachineSetupCustomStrings)
            ExtraSettingFactory.WriteESPRIT(Me._Document, _ExtraSettings)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The result comes back through the ByRef parameter. For example, post type Lathe5 gives the
    ''' Technology data folder, then Custom Settings, then Lathe5.xml.
    ''' </summary>
    Private Sub _GetXMLPath(ByRef FilePath As String)

        Try
            ' Find Data dir path '
            FilePath = PathUtilities.GetDataFolder("Technology")
            FilePath = Path.Combine(FilePath, "Custom Settings")

            ' post type from esprit
            Dim PostTypeName As String = MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities.GetPostTypeName(_Document)
            FilePath = Path.Combine(FilePath, PostTypeName & ".xml")

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' A fresh factory is created for each event, so no state carries over to the After handler
    ''' except the operation object itself.
    ''' </summary>
    Private Sub _Operations_BeforeClfileOutput(ByVal Operation As Object) Handles _Operations.BeforeClfileOutput

        Dim ExtraSettingFactory As New ExtraSettingFactory
        ExtraSettingFactory.AddCLCodes(Operation)

    End Sub

    ''' <summary>
    ''' This handler pairs with the Before handler: codes added to the operation before CL output
    ''' are removed here once output ends.
    ''' </summary>
    Private Sub _Operations_AfterClfileOutput(ByVal Operation As Object) Handles _Operations.AfterClfileOutput

        Dim ExtraSettingFactory As New ExtraSettingFactory
        ExtraSettingFactory.DeleteCLCodes(Operation)

    End Sub

End Class
