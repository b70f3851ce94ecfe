Imports System.IO
Imports System.Xml
Imports MS.VB.Utils.ExplorerUtilities
Imports MS.VB.Utils.XMLUtilities
Imports MS.VB.Utils.MathUtilities
Imports MS.VB.Utils.BradelinSimData

''' <summary>
''' A tool of a station and its tool components (holders, offsets). The components are kept in
''' the tool's USER folder: Tool.xml holds the name of the station's tool attach position the
''' tool sits on, and each sub folder (1, 2, ...) holds one component's ToolComponent.xml. The
''' components form a chain from the attach position: each one sits at the previous one's
''' NextAttachPosition, and the end of the chain is the tool tip.
''' </summary>
Public Class ITool
    Public Enum Types
        Unknown = 0
        MillTool = 1
        TurningTool = 2
    End Enum

    Protected _Type As Types
    Protected _ToolID As String
    Protected _HeadID As Integer
    Protected _StationID As Integer
    Protected _ToolAttachPositionName As String = ""
    Protected _ToolComponents As New List(Of IToolComponent)
    Protected _ToolTipPosition As New XYZ
    Protected _Machine As IMachine

    ReadOnly Property [Type]() As Types
        Get
            [Type] = _Type
        End Get
    End Property

    ReadOnly Property ToolID() As String
        Get
            ToolID = _ToolID
        End Get
    End Property

    ReadOnly Property HeadID() As Integer
        Get
            HeadID = _HeadID
        End Get
    End Property

    ReadOnly Property StationID() As Integer
        Get
            StationID = _StationID
        End Get
    End Property

    ''' <summary>
    ''' The name of the station's tool attach position the first component sits on; "" means
    ''' the station's origin.
    ''' </summary>
    Property ToolAttachPositionName() As String
        Get
            ToolAttachPositionName = _ToolAttachPositionName
        End Get
        Set(ByVal Value As String)
            _ToolAttachPositionName = Value
        End Set
    End Property

    ''' <summary>
    ''' The live list, in chain order.
    ''' </summary>
    ReadOnly Property ToolComponents() As List(Of IToolComponent)
        Get
            ToolComponents = _ToolComponents
        End Get
    End Property

    ''' <summary>
    ''' The end of the component chain, in the head's axes.
    ''' </summary>
    ReadOnly Property ToolTipPosition() As XYZ
        Get
            _UpdateComponentPositions()
            ToolTipPosition = _ToolTipPosition
        End Get
    End Property

    ''' <summary>
    ''' The axes of the simulation's tool in world coordinates: the axes of the tool's head.
    ''' </summary>
    ReadOnly Property SimOrientationU() As XYZ
        Get
            SimOrientationU = _GetHead().ESPRITOrientationU
        End Get
    End Property

    ReadOnly Property SimOrientationV() As XYZ
        Get
            SimOrientationV = _GetHead().ESPRITOrientationV
        End Get
    End Property

    ReadOnly Property Machine() As IMachine
        Get
            Machine = _Machine
        End Get
    End Property

    ''' <summary>
    ''' Milling styles (1 to 14) give an IMillTool, any other style an ITool of type
    ''' TurningTool. A tool that cannot be read gives Nothing, and the station leaves it out.
    ''' </summary>
    Public Shared Function Create(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByRef Tool As EspritTechnology.Tool) As ITool
        Try
            Select Case CInt(Tool.ToolStyle)
                Case 1 To 14
                    Return New IMillTool(Document, Machine, Tool)
                Case Else
                    Return New ITool(Document, Machine, Tool, Types.TurningTool)
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' _Type is set before the components are read, because ToolOffset reads it.
    ''' </summary>
    Public Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByRef Tool As EspritTechnology.Tool, ByVal ToolType As Types)
        Try
            _Type = ToolType
            _Machine = Machine
            _ToolID = Tool.ToolID
            _HeadID = Tool.TurretID
            _StationID = Tool.StationID

            'Read tool parameters
            _ReadParameters(Tool)

            'Read user field
            _ReadUserField()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the components are read.
    ''' </summary>
    Protected Overridable Sub _ReadParameters(ByRef Tool As EspritTechnology.Tool)
    End Sub

    ''' <summary>
    ''' The folder is the USER folder\ToolModelExchanger\Tools\&lt;ToolID&gt;, beside the
    ''' stations' folders.
    ''' </summary>
    Public Shared Function GetUSERFieldFolderPath(ByVal ToolID As String) As String
        GetUSERFieldFolderPath = ""
        Try
            GetUSERFieldFolderPath = PathUtilities.PathUtilities.GetUSERFolder()
            GetUSERFieldFolderPath = Path.Combine(GetUSERFieldFolderPath, "ToolModelExchanger")
            GetUSERFieldFolderPath = Path.Combine(GetUSERFieldFolderPath, "Tools")
            GetUSERFieldFolderPath = Path.Combine(GetUSERFieldFolderPath, ToolID)
        Catch ex As Exception
            'Go on.
        End Try
    End Function

    Protected Overridable Sub _ReadUserField()
        Try
            Dim FolderPath As String = GetUSERFieldFolderPath(_ToolID)
            If Not Directory.Exists(FolderPath) Then Exit Sub

            Dim FilePath_XML As String = Path.Combine(FolderPath, "Tool.xml")
            If File.Exists(FilePath_XML) Then
                Dim Document As New XmlDocument
                Document.Load(FilePath_XML)
                Dim Node As XmlNode = Nothing
                XMLReadUtilities.GetSingleNode(Document, "/Tool", Node, True)
                If Not Node Is Nothing Then
                    XMLReadUtilities.GetAttribute(Node, "ToolAttachPositionName", _ToolAttachPositionName, True)
                End If
            End If

            ' Sub folders are read in the order of their numbers; a folder without a valid
            ' ToolComponent.xml is skipped.
            Dim SubFolders As New List(Of String)(Directory.GetDirectories(FolderPath))
            SubFolders.Sort(Function(a, b) _FolderNumber(a).CompareTo(_FolderNumber(b)))
            For Each SubFolder As String In SubFolders
                Dim Component As IToolComponent = IToolComponent.Create(_Machine, Me, SubFolder)
                If Component Is Nothing Then Continue For
                _ToolComponents.Add(Component)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Shared Function _FolderNumber(ByVal FolderPath As String) As Integer
        _FolderNumber = 0
        Integer.TryParse(Path.GetFileName(FolderPath), _FolderNumber)
    End Function

    ''' <summary>
    ''' The document is not changed: the tool's data lives in its USER folder, which is
    ''' rewritten from scratch. A tool without components or attach position leaves no folder.
    ''' </summary>
    Public Overridable Sub Write(ByRef Document As Esprit.Document)
        Try
            Dim FolderPath As String = GetUSERFieldFolderPath(_ToolID)
            If _ToolComponents.Count = 0 AndAlso _ToolAttachPositionName = "" Then
                If Directory.Exists(FolderPath) Then FolderEx.Delete(FolderPath)
                Exit Sub
            End If

            FolderEx.Create(FolderPath)
            FolderEx.DeleteElements(FolderPath)

            Dim XmlDocument As New XmlDocument
            XmlDocument.AppendChild(XmlDocument.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
            Dim Node As XmlNode = XmlDocument.CreateElement("Tool")
            XMLWriteUtilities.SetAttribute(XmlDocument, Node, "ToolAttachPositionName", _ToolAttachPositionName, True)
            XmlDocument.AppendChild(Node)
            XmlDocument.Save(Path.Combine(FolderPath, "Tool.xml"))

            For i As Integer = 0 To _ToolComponents.Count - 1
                Dim SubFolder As String = Path.Combine(FolderPath, (i + 1).ToString)
                FolderEx.Create(SubFolder)
                _ToolComponents(i).Write(SubFolder)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Puts each component at the end of the previous one, starting at the station's tool
    ''' attach position, and keeps the end of the chain as the tool tip.
    ''' </summary>
    Protected Sub _UpdateComponentPositions()
        Try
            Dim Position As New XYZ(0.0, 0.0, 0.0)
            Dim Head As IHead = _GetHead()
            If Not Head Is Nothing AndAlso Head.Stations.ContainsKey(_StationID) Then
                Position = Head.Stations(_StationID).GetToolAttachPosition(_ToolAttachPositionName)
            End If
            For Each Component As IToolComponent In _ToolComponents
                Position.CopyTo(Component.Position)
                With Component.NextAttachPosition
                    Position = New XYZ(Position.X + .X, Position.Y + .Y, Position.Z + .Z)
                End With
            Next
            _ToolTipPosition = Position
        Catch ex As Exception
            'Go on.
        End Try
    End Sub

    Protected Function _GetHead() As IHead
        _GetHead = Nothing
        Try
            If _Machine.Heads.ContainsKey(_HeadID) Then _GetHead = _Machine.Heads(_HeadID)
        Catch ex As Exception
            'Go on.
        End Try
    End Function

    ''' <summary>
    ''' Adds the components' models (holders) to this tool in the simulation, whose tools are
    ''' keyed by ToolID. A simulation without this tool gets nothing.
    ''' </summary>
    Public Overridable Sub SetSimuTool(ByRef FullSimu As EspritSimulation.FullSimu)
        Try
            Dim SimuTool As EspritSimulation.ISimuTool = Nothing
            For Each Item As EspritSimulation.ISimuTool In FullSimu.Tools
                If Item.Key = _ToolID Then
                    SimuTool = Item
                    Exit For
                End If
            Next
            If SimuTool Is Nothing Then Exit Sub

            _UpdateComponentPositions()
            For Each Component As IToolComponent In _ToolComponents
                Component.SetSimuToolComponent(SimuTool)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Hands the tool to the outside simulator's tool data: its head, station and tool tip,
    ''' and each holder model with its position relative to the tool tip and its axes, all in
    ''' the head's axes.
    ''' </summary>
    Public Overridable Sub SetBradelinTools(ByVal ToolData As ToolData)
        Try
            _UpdateComponentPositions()
            Dim Tip As XYZ = _ToolTipPosition
            Dim Item As ToolItem = ToolData.AddTool(_ToolID, _HeadID, _StationID, Tip.X, Tip.Y, Tip.Z)
            For Each Component As IToolComponent In _ToolComponents
                If Not TypeOf Component Is ToolHolder Then Continue For
                Dim Model As IModel = CType(Component, ToolHolder).Model
                If Model Is Nothing Then Continue For
                Dim U As XYZ = Model.GetRotationVectorU
                Dim V As XYZ = Model.GetRotationVectorV
                Item.AddHolder(Component.Name, Model.FilePath,
                    Component.Position.X + Model.Offset.X - Tip.X,
                    Component.Position.Y + Model.Offset.Y - Tip.Y,
                    Component.Position.Z + Model.Offset.Z - Tip.Z,
                    U.X, U.Y, U.Z, V.X, V.Y, V.Z)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overridable Sub Clear()
        On Error Resume Next
        Dim Component As IToolComponent
        For Each Component In _ToolComponents
            Component.Clear()
        Next Component

        _ToolComponents.Clear()
    End Sub

End Class
