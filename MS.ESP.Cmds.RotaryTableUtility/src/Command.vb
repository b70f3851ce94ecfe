Imports MS.VB.Utils.XMLUtilities
Imports MS.VB.Utils.ExplorerUtilities
Imports MS.ESP.Templates
Imports nsRotaryTableUtility = MS.ESP.Cmds.RotaryTableUtility

Namespace MS.ESP.Cmds.RotaryTableUtility

''' <summary>
''' Command implementation.
''' </summary>
Public Class Command
    Inherits ICommand

#Region " Fields & Properties "

    ''' <summary>
    ''' Instance that handles rotary table command. This command may be executed by this instance or another one dedicated.
    ''' </summary>
    ''' <remarks></remarks>
    Private _RotaryTable As New RotaryTable
    ''' <summary>
    ''' Returns the one instance held by this command, so changes made through it persist for the
    ''' command's lifetime.
    ''' </summary>
    Public ReadOnly Property RotaryTable() As RotaryTable
        Get
            Return _RotaryTable
        End Get
    End Property

    ''' <summary>
    ''' Instance that handles center command.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Center As New Center
    Public ReadOnly Property Center() As Center
        Get
            Return _Center
        End Get
    End Property

#End Region

#Region " ICommand Implementation "

    ''' <summary>
    ''' New instance.
    ''' </summary>
    ''' <param name="Connect">Command that handles this instance.</param>
    ''' <param name="UserID">The ID of the custom consumer.</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

    ''' <summary>
    ''' The command name.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetName()
        _Name = My.Resources.TXT_ROTARYTABLEUTILITY_NAME
    End Sub

    ''' <summary>
    ''' The command descriptor.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.TXT_ROTARYTABLEUTILITY_SCREENTIP
    End Sub

    ''' <summary>
    ''' The command tooltip.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.TXT_ROTARYTABLEUTILITY_HELPSTRING
    End Sub

    ''' <summary>
    ''' Icon for small buttons (16x16).
    ''' Set to System.String.Empty to use the default (MS.ESP.Connect.ico) icon found in the dll or exe.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetSmallBitmapFileName()
        ' The icon is looked up beside the executing assembly, so the bitmap must be deployed in
        ' that folder.
        _SmallBitmapFileName = System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly.Location)
        _SmallBitmapFileName = System.IO.Path.Combine( _
            _SmallBitmapFileName, "RotaryTableUtility_16.bmp")
    End Sub

    ''' <summary>
    ''' Icon for large buttons (32x32).
    ''' Set to System.String.Empty to use the default (MS.ESP.Connect.ico) icon found in the dll or exe.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetLargeBitmapFileName()
        _LargeBitmapFileName = System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly.Location)
        _LargeBitmapFileName = System.IO.Path.Combine( _
            _LargeBitmapFileName, "RotaryTableUtility_32.bmp")
    End Sub

    ''' <summary>
    ''' Option to disable this command when no document is open.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisableWithoutDocument()
        ' Add, Exists and Delete all work on _Document, so the command is not offered while no
        ' document is open.
        _IsDisableWithoutDocument = True
    End Sub

    ''' <summary>
    ''' Option to disable this command when there are no turning/boring tools in the tool database.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = False
    End Sub

    ''' <summary>
    ''' Option to disable this command when there are no mill tools in the tool database.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsEnabledOnMillMachining()
        _IsEnabledOnMillMachining = True
    End Sub

    ''' <summary>
    ''' Option to disable this command during NC simulation.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub

    ''' <summary>
    ''' Option to disable this command if no ZaldaNo machine is set in Machine Setup.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisabledWithoutZaldaNoMachineSetup()
        _IsDisabledWithoutZaldaNoMachineSetup = True
    End Sub

    ''' <summary>
    ''' Occurs when the command is executed.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCommand()
        'Create a temporary directory for rotary table exce file and XML file:
        Call FolderEx.Create(System.IO.Path.Combine( _
            System.IO.Path.GetTempPath(), "Rotary Tables"))

        'Show rotary table utility form handler
        'Create an instance to prevent opening the same instance:
        Dim utilityHandler As New nsRotaryTableUtility.RotaryTableUtility
        'Show the form:
        utilityHandler.Initialize(Me)
    End Sub
#End Region

    Public Sub ReadXML(ByVal FilePath As String)
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xmlNode As System.Xml.XmlNode = Nothing
        Try
            ' A missing file is reported with its own message before Load is tried, and the
            ' exception reaches the caller.
            If System.IO.File.Exists(FilePath) = False Then
                Throw New Exception("File is not existing")
            End If
            xmlDoc.Load(FilePath)

            ' Only the "/RotaryTable" root element is handed to the table settings.
            Call XMLReadUtilities.GetSingleNode(xmlDoc, "/RotaryTable", _
                xmlNode, False)

            _RotaryTable.ReadXML(xmlNode)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReadCenterXML(ByVal FilePath As String)
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xmlNode As System.Xml.XmlNode = Nothing
        Try
            If System.IO.File.Exists(FilePath) = False Then
                Throw New Exception("File is not existing")
            End If
            xmlDoc.Load(FilePath)

            ' Centre files are read from the same "/RotaryTable" root element as table files, so a
            ' centre file must use that root name.
            Call XMLReadUtilities.GetSingleNode(xmlDoc, "/RotaryTable", _
                xmlNode, False)

            _Center.ReadXML(xmlNode)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Exists() As Boolean
        Try
            ' Called on the type, so the check is made against the open document, not against the
            ' settings held in _RotaryTable.
            Exists = nsRotaryTableUtility.RotaryTable.Exists(_Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub AddRotaryTable()
        Try
            ' Uses the same _RotaryTable instance that ReadXML passes its XML to.
            _RotaryTable.Add(_Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub AddCenter()
        Try
            ' Uses the same _Center instance that ReadCenterXML passes its XML to.
            _Center.Add(_Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Delete()
        Try
            ' Called on the type, so it removes the table from the open document whatever settings
            ' _RotaryTable holds.
            nsRotaryTableUtility.RotaryTable.Delete(_Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Clear()
        ' Errors are ignored so that a failure clearing the table settings still lets the centre
        ' settings be cleared.
        On Error Resume Next
        _RotaryTable.Clear()
        _Center.Clear()
    End Sub

    ''' <summary>
    ''' Runs on every document close, whether or not the command was opened. The folder path has to
    ''' stay the same as the one OnCommand creates, or the folder is left behind.
    ''' </summary>
    Protected Sub _Application_AfterDocumentClose() Handles _Application.AfterDocumentClose
        ' The base handler runs before the temporary folder is removed.
        MyBase._Application_AfterDocumentClose()

        'Delete the temporary directory for rotary table exce file and XML file:
        Call FolderEx.Delete(System.IO.Path.Combine( _
            System.IO.Path.GetTempPath(), "Rotary Tables"))
    End Sub

End Class

End Namespace
