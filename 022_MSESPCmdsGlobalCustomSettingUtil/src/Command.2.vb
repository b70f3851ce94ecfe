Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports MS.VB.Utils.XMLUtilities.XMLReadUtilities
Imports MS.ESP.Utils.PathUtilities
Imports MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities
Imports MS.ESP.Templates

Public Class Command
    Inherits ICommand

#Region "Variables"
    ''' <summary>
    ''' Keyed by Integer, so each dictionary enumerates its entries in ascending key order.
    ''' </summary>
    Private _MachineSetupCustomSettings As New SortedDictionary(Of Integer, CustomSetting)
    Private _MachineSetupCustomStrings As New SortedDictionary(Of Integer, CustomSetting)
    Private _ExtraSettings As New SortedDictionary(Of Integer, CustomSetting)
#End Region

#Region "Properties"
    ''' <summary>
    ''' The property returns the live dictionary, so edits made through it are what WriteESPRIT
    ''' writes.
    ''' </summary>
    Public ReadOnly Property MachineSetupCustomSettings() As SortedDictionary(Of Integer, CustomSetting)
        Get
            Return _MachineSetupCustomSettings
        End Get
    End Property

    Public ReadOnly Property MachineSetupCustomStrings() As SortedDictionary(Of Integer, CustomSetting)
        Get
            Return _MachineSetupCustomStrings
        End Get
    End Property

    Public ReadOnly Property ExtraSettings() As SortedDictionary(Of Integer, CustomSetting)
        Get
            Return _ExtraSettings
        End Get
    End Property
#End Region

    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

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
        ' Both icon files must sit in the same folder as the running assembly.
        _SmallBitmapFileName = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        _SmallBitmapFileName = IO.Path.Combine(_SmallBitmapFileName, "GlobalCustomSettingUtility_16.bmp")
    End Sub
    Protected Overrides Sub SetLargeBitmapFileName()
        _LargeBitmapFileName = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        _LargeBitmapFileName = IO.Path.Combine(_LargeBitmapFileName, "GlobalCustomSettingUtility_32.bmp")
    End Sub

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

    Protected Overrides Sub OnCommand()
        Dim frm As New GlobalCustomSettingUtility
        frm.Initialize(Me)
        frm.ShowDialog()
    End Sub


    Public Sub SetCustomSettings()
        Dim XMLPath As String = ""
        Dim SettingFactory As New MachineSetupCustomSettingFactory
        Dim StringFactory As New MachineSetupCustomStringFactory
        Dim ExtraSettingFactory As New ExtraSettingFactory
        Dim xmlDoc As New XmlDocument
        Dim xmlPostNode As XmlNode = Nothing
        Try
            _GetXMLPath(XMLPath)

            ' A missing file exits quietly, and the dictionaries keep whatever they already
            ' held, because nothing is cleared here.
            If File.Exists(XMLPath) = False Then Exit Sub

            xmlDoc.Load(XMLPath)
            GetSingleNode(xmlDoc, "/CustomSettings/MachineSetup", xmlPostNode, False)

            ' Each dictionary is filled from the XML first and then from the open document.
            ' Both reads use the same dictionary, so this order decides which source a key is
            ' filled from first.
            SettingFactory.ReadXML(xmlPostNode, _MachineSetupCustomSettings)
            SettingFactory.ReadESPRIT(_Document, _MachineSetupCustomSettings)

            StringFactory.ReadXML(xmlPostNode, _MachineSetupCustomStrings)
            StringFactory.ReadESPRIT(_Document, _MachineSetupCustomStrings)

            ' The node variable is reused for the ExtraSettings section, so the MachineSetup
            ' node is not available past this point.
            GetSingleNode(xmlDoc, "/CustomSettings/ExtraSettings", xmlPostNode, False)

            ExtraSettingFactory.ReadXML(xmlPostNode, _ExtraSettings)
            ExtraSettingFactory.ReadESPRIT(_Document, _ExtraSettings)


        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Public Sub ClearCustomSettings()
        ' On Error Resume Next lets each later Clear still run if an earlier one raises.
        On Error Resume Next
        _MachineSetupCustomSettings.Clear()
        _MachineSetupCustomStrings.Clear()
        _ExtraSettings.Clear()
    End Sub

    Public Sub WriteESPRIT()
        Dim SettingFactory As New MachineSetupCustomSettingFactory
        Dim StringFactory As New MachineSetupCustomStringFactory
        Dim ExtraSettingFactory As New ExtraSettingFactory
        Try


            ' This writes whatever the dictionaries hold now. That may be empty or left over
            ' from an earlier load if the XML file was missing.
            SettingFactory.WriteESPRIT(_Document, _MachineSetupCustomSettings)
            StringFactory.WriteESPRIT(_Document, _MachineSetupCustomStrings)
            ExtraSettingFactory.WriteESPRIT(_Document, _ExtraSettings)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub _GetXMLPath(ByRef FilePath As String)
        Dim PostName As String
        Try
            ' The path has the form <data folder>\Custom Settings\<post name>.xml. For a post
            ' named "Mill" it ends in "Custom Settings\Mill.xml".
            FilePath = PathUtilities.GetDataFolder("Technology")
            FilePath = IO.Path.Combine(FilePath, "Custom Settings")
            PostName = GetPostTypeName(_Document)
            FilePath = IO.Path.Combine(FilePath, PostName & ".xml")
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Codes are added just before each operation's CL output. The matching handler below
    ''' deletes them once that output ends.
    ''' </summary>
    Private Sub _Operations_BeforeClfileOutput(ByVal Operation As Object) Handles _Operations.BeforeClfileOutput
        Dim ExtraSetting As New ExtraSettingFactory
        ExtraSetting.AddCLCodes((Operation))
    End Sub

    ''' <summary>
    ''' This runs after every operation's output, so the added codes last only for that output.
    ''' </summary>
    Private Sub _Operations_AfterClfileOutput(ByVal Operation As Object) Handles _Operations.AfterClfileOutput
        'Remove the Extra setting CL Codes
        Dim ExtraSetting As New ExtraSettingFactory
        ExtraSetting.DeleteCLCodes((Operation))
    End Sub
End Class
