' Provides a lathe part-transfer command for ESPRIT that is enabled only when the document has a
' sub spindle, and that opens the PartTransfer dialog and hands it this object. Templates are XML
' files kept in one subfolder per machine type under the "Part Transfer" folder of the Technology
' data folder, whose path is fixed once in the constructor. GetMachineTypeList lists those
' subfolders, SetTemplates loads one of them into the sorted Templates list, and Add applies a
' loaded template to the document, so SetTemplates must run before Add. The other public members
' read tool lists and lathe setup values from the document.
Imports System.Reflection
Imports MS.ESP.Utils.PathUtilities
Imports MS.ESP.Utils.ESPRITUtilities

Public Class Command
    Inherits Templates.ICommand

#Region " Member Variables "
    ''' <summary>
    ''' Keyed by Template.Name, the template file name without extension; SetTemplates refills it
    ''' and Clear empties it.
    ''' </summary>
    Protected _Templates As New SortedList(Of String, Template)
    ''' <summary>
    ''' Stays Nothing when the Part Transfer folder is missing, and GetMachineTypeList then returns
    ''' an empty list.
    ''' </summary>
    Private _TemplatePath As String
#End Region

#Region " Properties "
    Public ReadOnly Property Templates() As SortedList(Of String, Template)
        Get
            Return _Templates
        End Get
    End Property
#End Region

#Region " Public Methods "
    Public Sub New(ByRef Connect As Templates.IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)

        ' Runs after the base constructor, so the template folder is known before any machine type
        ' or template is requested.
        SetTemplatePath()
    End Sub

    Public ReadOnly Property NoOfTurrets() As Integer
        Get
            Return _LatheMachineSetup.Turrets.Count
        End Get
    End Property
#End Region

#Region " Protected Methods "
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
        _SmallBitmapFileName = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        _SmallBitmapFileName = System.IO.Path.Combine(_SmallBitmapFileName, "PartTransfer_16.bmp")
    End Sub

    Protected Overrides Sub SetLargeBitmapFileName()
        _LargeBitmapFileName = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        _LargeBitmapFileName = System.IO.Path.Combine(_LargeBitmapFileName, "PartTransfer_32.bmp")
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

        ' Replaces the value set by the base call, so after this the enabled state follows only
        ' whether the document has a sub spindle.
        _IsEnabled = IsSubSpindleExisting(_Document)
    End Sub

    Private Sub SetTemplatePath()
        Dim Path As String

        Path = GetDataFolder("Technology")
        Path = System.IO.Path.Combine(Path, "Part Transfer")

        ' Checked only here, so a folder created later is not picked up until a new command object
        ' is built.
        If System.IO.Directory.Exists(Path) Then
            _TemplatePath = Path
        End If
    End Sub

    Protected Overrides Sub OnCommand()
        Dim PartTransfer As New PartTransfer

        With PartTransfer
            .Initialize(Me)
            .ShowDialog()
        End With
    End Sub
#End Region

    Public Sub GetMachineTypeList(ByRef MachineTypeList As Generic.List(Of String))
        Dim DirectoryPaths() As String, DirectoryPath As String

        Try
            ' ByRef lets a caller pass Nothing and receive a new list; any list passed in is
            ' emptied first.
            If MachineTypeList Is Nothing Then MachineTypeList = New Generic.List(Of String)
            MachineTypeList.Clear()

            ' Also covers a Nothing path, because Directory.Exists returns False for it and the
            ' list stays empty.
            If System.IO.Directory.Exists(_TemplatePath) = False Then Exit Sub

            DirectoryPaths = System.IO.Directory.GetDirectories(_TemplatePath)

            For Each DirectoryPath In DirectoryPaths
                ' Each subfolder name is a machine type, so a folder "Part Transfer\TypeA" adds
                ' "TypeA". Any error is swallowed, leaving the names added before it.
                MachineTypeList.Add(System.IO.Path.GetFileName(DirectoryPath))
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Function GetMachineType() As String
        Dim MachineType As String = ""

        Try
            MachineType = GetPostTypeName(_Document)

        Catch ex As Exception
        End Try

        ' Empty string when GetPostTypeName throws.
        Return MachineType
    End Function

    Public Sub SetTemplates(ByRef MachineType As String)
        Dim FilePaths() As String, FilePath As String, TemplatePath As String
        Dim NewTemplate As Template
        Try
            ' Releases the previous machine type's templates first, so the list only ever holds
            ' templates from one folder.
            Clear()

            TemplatePath = System.IO.Path.Combine(_TemplatePath, MachineType)

            If System.IO.Directory.Exists(TemplatePath) = False Then Exit Sub

            FilePaths = System.IO.Directory.GetFiles(TemplatePath)

            For Each FilePath In FilePaths
                ' Files that do not load as XML with a PartTransfer root are skipped instead of
                ' failing the whole load.
                If Template.IsValid(FilePath) = False Then Continue For

                NewTemplate = New Template
                NewTemplate.ReadXML(FilePath, _Document)

                ' Two valid files with the same base name, such as A.xml and A.bak, give the same
                ' key. SortedList.Add then throws, and the exception is rethrown with the
                ' templates loaded so far still in the list.
                _Templates.Add(NewTemplate.Name, NewTemplate)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Add(ByVal TemplateName As String)
        Try
            ' A name that SetTemplates did not load makes Item throw KeyNotFoundException, which
            ' is rethrown.
            _Templates.Item(TemplateName).Add(_Document)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' True when a stock simulation solid named exactly "Sub Stock" is on a spindle whose
    ''' name contains "Main". Both comparisons are case-sensitive. An error ends the scan with the
    ''' result found so far.
    ''' </summary>
    Public Function IsSubStockExisting() As Boolean
        Dim i As Integer, SimulationSolid As Esprit.SimulationSolid

        IsSubStockExisting = False

        Try
            For i = 1 To _Document.Simulation.Count
                SimulationSolid = _Document.Simulation.Item(i)

                If SimulationSolid.Type <> EspritConstants.espSimSolidType.espSimSolidStock Then Continue For
                If SimulationSolid.Name <> "Sub Stock" Then Continue For
                If SimulationSolid.Spindle.Name.Contains("Main") = False Then Continue For

                ' The scan goes on after a match, and once the result is True it stays True.
                IsSubStockExisting = True
            Next
        Catch ex As Exception
        End Try
    End Function

    Public Sub GetParkToolList(ByRef ToolList As Generic.List(Of String))
        ' Each tool-list helper passes the caller's list straight to its operation class, which
        ' fills it from this document.
        ParkOperation.GetToolList(_Document, ToolList)
    End Sub

    Public Sub GetBarFeedToolList(ByRef ToolList As Generic.List(Of String))
        BarFeedOperation.GetToolList(_Document, ToolList)
    End Sub

    Public Sub GetCutOffToolList(ByRef ToolList As Generic.List(Of String))
        CutOffOperation.GetToolList(_Document, ToolList)
    End Sub

    Public Function GetCutOffWidth(ByVal ToolID As String) As Double
        Return CutOffOperation.GetCutOffWidth(_Document, ToolID)
    End Function

    Public Function GetCutOffToolRadius(ByVal ToolID As String) As Double
        Return CutOffOperation.GetCutOffToolRadius(_Document, ToolID)
    End Function

    Public Function GetStartPositionZ() As Double
        Dim LatheMachineSetup As Esprit.LatheMachineSetup

        ' Returns 0 when the document or its lathe setup cannot be read; GetPartStockLength
        ' follows the same rule.
        GetStartPositionZ = 0
        Try
            LatheMachineSetup = _Document.LatheMachineSetup
            GetStartPositionZ = LatheMachineSetup.StartPositionZ
        Catch ex As Exception
        End Try
    End Function

    Public Function GetPartStockLength() As Double
        Dim LatheMachineSetup As Esprit.LatheMachineSetup

        GetPartStockLength = 0
        Try
            LatheMachineSetup = _Document.LatheMachineSetup
            GetPartStockLength = LatheMachineSetup.PartStockLength
        Catch ex As Exception
        End Try
    End Function

    Public Sub Clear()
        ' Lets clearing continue past a template whose Clear fails, so the list is still emptied
        ' at the end.
        On Error Resume Next
        Dim Process As Template

        For Each Process In _Templates.Values
            Process.Clear()
        Next
        _Templates.Clear()
    End Sub
End Class
