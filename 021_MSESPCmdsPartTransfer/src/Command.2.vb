Option Strict On

Imports System.Collections.Generic
Imports System.IO
Imports MS.ESP.Templates

Public Class Command
    Inherits MS.ESP.Templates.ICommand

    ''' <summary>
    ''' Keyed by each template's Name, so names must be unique within one machine type folder.
    ''' </summary>
    Private _Templates As SortedList(Of String, Template) = New SortedList(Of String, Template)
    Public ReadOnly Property Templates() As SortedList(Of String, Template)
        Get
            Return _Templates
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing when the folder does not exist; it is set only once, so a folder created later
    ''' is not picked up.
    ''' </summary>
    Private _TemplatePath As String

    ' /// <summary>
    ' /// Create new instance and initialize the command
    ' /// </summary>
    Public Sub New(ByRef Connect As MS.ESP.Templates.IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)

        SetTemplatePath()
    End Sub

    Public ReadOnly Property NoOfTurrets() As Integer
        Get
            Return _LatheMachineSetup.Turrets.Count
        End Get
    End Property

    Protected Overrides Sub SetName()
        _Name = My.Resources.TXT_WORKPIECETRANSFER_NAME
    End Sub

    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.TXT_WORKPIECETRANSFER_SCREENTIP
    End Sub

    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.TXT_WORKPIECETRANSFER_HELPSTRING
    End Sub

    Protected Overrides Sub SetSmallBitmapFileName()
        _SmallBitmapFileName = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        _SmallBitmapFileName = Path.Combine(_SmallBitmapFileName, "PartTransfer_16.bmp")
    End Sub

    Protected Overrides Sub SetLargeBitmapFileName()
        _LargeBitmapFileName = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        _LargeBitmapFileName = Path.Combine(_LargeBitmapFileName, "PartTransfer_32.bmp")
    End Sub

    Protected Overrides Sub IsDisableWithoutDocument()
        _IsDisableWithoutDocument = True
    End Sub

    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = True
    End Sub

    Protected Overrides Sub IsEnabledOnMillMachining()
        _IsEnabledOnMillMachining = False
    End Sub

    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub

    Protected Overrides Sub IsDisabledWithoutZaldaNoMachineSetup()
        _IsDisabledWithoutZaldaNoMachineSetup = True
    End Sub

    Protected Overrides Sub SetEnabled()
        MyBase.SetEnabled()

        ' The sub-spindle check replaces whatever MyBase.SetEnabled left in _IsEnabled.
        _IsEnabled = MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities.IsSubSpindleExisting(_Document)
    End Sub

    Private Sub SetTemplatePath()
        Dim Path As String

        Path = MS.ESP.Utils.PathUtilities.PathUtilities.GetDataFolder("Technology")
        Path = System.IO.Path.Combine(Path, "Part Transfer")
        If (Directory.Exists(Path)) Then
            _TemplatePath = Path
        End If
    End Sub

    Protected Overrides Sub OnCommand()
        Dim Dialog As MS.ESP.Cmds.PartTransfer.PartTransfer

        Dialog = New MS.ESP.Cmds.PartTransfer.PartTransfer()
        ' Initialize before ShowDialog so the dialog can call back here for tool lists and
        ' templates.
        Dialog.Initialize(Me)
        Dialog.ShowDialog()
    End Sub

    Public Sub GetMachineTypeList(ByRef MachineTypeList As List(Of String))
        Try
            Dim MachineTypeFolder As String

            ' ByRef lets the caller pass Nothing and get a new list back.
            If (MachineTypeList Is Nothing) Then
                MachineTypeList = New List(Of String)
            End If

            ' Any error leaves the list partly filled or empty, with no error reported.
            MachineTypeList.Clear()

            If (Not Directory.Exists(_TemplatePath)) Then Exit Sub

            For Each MachineTypeFolder In Directory.GetDirectories(_TemplatePath)
                MachineTypeList.Add(Path.GetFileName(MachineTypeFolder))
            Next MachineTypeFolder
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetMachineType() As String
        Dim MachineType As String

        ' Stays empty when the post type cannot be read.
        MachineType = ""

        Try
            MachineType = MS.ESP.Utils.ESPRITUtilities.MachineSetupUtilities.GetPostTypeName(_Document)
        Catch ex As Exception
        End Try

        Return MachineType
    End Function

    Public Sub SetTemplates(ByRef MachineType As String)
        Try
            ' Clears the previous machine type's templates first, so lists never mix and reloading
            ' the same type does not hit duplicate keys.
            Clear()
            Dim MachinePath As String
            ' If the Part Transfer folder was missing at construction, _TemplatePath is Nothing,
            ' Path.Combine throws, and the exception reaches the caller.
            MachinePath = Path.Combine(_TemplatePath, MachineType)

            If (Not Directory.Exists(MachinePath)) Then Exit Sub

            For Each TemplateFilePath As String In Directory.GetFiles(MachinePath)
                ' Files that fail Template.IsValid are skipped.
                If Not Template.IsValid(TemplateFilePath) Then Continue For

                Dim NewTemplate As New Template
                NewTemplate.ReadXML(TemplateFilePath, _Document)
                ' A duplicate template Name makes SortedList.Add throw, which ends the loading;
                ' templates added before it stay in the list.
                _Templates.Add(NewTemplate.Name, NewTemplate)
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Add(ByVal TemplateName As String)
        Try
            ' An unknown TemplateName throws KeyNotFoundException, which is passed on to the
            ' caller.
            _Templates(TemplateName).Add(_Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' True only for a stock solid named exactly "Sub Stock" whose spindle name contains "Main";
    ''' both checks are case-sensitive. An exception returns whatever was found so far.
    ''' </summary>
    Public Function IsSubStockExisting() As Boolean
        Dim i As Integer
        Dim SimulationSolid As Esprit.SimulationSolid
        Dim Exist As Boolean = False

        Try
            ' The Simulation collection is 1-based.
            For i = 1 To _Document.Simulation.Count
                SimulationSolid = _Document.Simulation.Item(i)
                If SimulationSolid.Type <> EspritConstants.espSimSolidType.espSimSolidStock Then
                    Continue For
                End If

                If SimulationSolid.Name <> "Sub Stock" Then
                    Continue For
                End If

                If Not SimulationSolid.Spindle.Name.Contains("Main") Then
                    Continue For
                End If

                Exist = True
            Next i

        Catch ex As Exception

        End Try

        Return Exist
    End Function

    Public Sub GetParkToolList(ByRef ToolList As List(Of String))
        ParkOperation.GetToolList(_Document, ToolList)
    End Sub

    Public Sub GetBarFeedToolList(ByRef ToolList As List(Of String))
        BarFeedOperation.GetToolList(_Document, ToolList)
    End Sub

    Public Sub GetCutOffToolList(ByRef ToolList As List(Of String))
        CutOffOperation.GetToolList(_Document, ToolList)
    End Sub

    Public Function GetCutOffWidth(ByVal ToolID As String) As Double
        Return CutOffOperation.GetCutOffWidth(_Document, ToolID)
    End Function

    Public Function GetCutOffToolRadius(ByVal ToolID As String) As Double
        Return CutOffOperation.GetCutOffToolRadius(_Document, ToolID)
    End Function

    Public Function GetStartPositionZ() As Double
        ' Stays 0.0 when the machine setup cannot be read.
        Dim StartPositionZ As Double = 0.0

        Try
            With _Document.LatheMachineSetup
                StartPositionZ = .StartPositionZ
            End With

        Catch ex As Exception

        End Try

        Return StartPositionZ
    End Function

    Public Function GetPartStockLength() As Double
        ' Stays 0.0 when the machine setup cannot be read.
        Dim PartStockLength As Double = 0.0

        Try
            With _Document.LatheMachineSetup
                PartStockLength = .PartStockLength
            End With
        Catch ex As Exception

        End Try

        Return PartStockLength
    End Function

    Public Sub Clear()
        ' A failure in one template's Clear does not stop the rest or the final list clear.
        On Error Resume Next
        Dim Template As MS.ESP.Cmds.PartTransfer.Template

        For Each Template In _Templates.Values
            Template.Clear()
        Next
        Templates.Clear()
    End Sub
End Class
