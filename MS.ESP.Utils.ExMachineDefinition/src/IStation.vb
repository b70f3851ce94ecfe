' Models one tool station on a machine head: it loads the station's position, tool-change flag,
' solid model, named tool attach positions and tools from an Esprit document, and it writes them
' back. Create picks the concrete subclass. The constructor then reads in a fixed order:
' parameters, model, user field XML, then tools. Subclasses supply the document-specific station
' and model access through the abstract Document overloads, which hand off to the Station
' overloads here. Write mirrors the read with parameters, user field, model and tools. Positions
' are converted with matrices built from the head's orientation vectors, and attach positions
' persist per head and station in a Station.xml under the user folder.
Imports System.IO
Imports System.Drawing
Imports System.Xml
Imports MS.VB.Utils.ExplorerUtilities
Imports MS.VB.Utils.XMLUtilities
Imports MS.VB.Utils.MathUtilities
Imports MS.VB.Utils.CommonResources

''' <summary>
''' Base for the station kinds. Subclasses must implement the Document-based read and write
''' overloads, which locate the Esprit station and pass it to the Station-based overloads defined
''' here.
''' </summary>
Public MustInherit Class IStation
    Public Enum Types
        Unknown = 0
        MillStation = 1
        LatheStation = 2
        BlankStation = 3
    End Enum

    Protected _Type As Types
    Protected _Head As IHead
    Protected _StationID As Integer
    Protected _Name As String
    ''' <summary>
    ''' Held in the head's tool-position frame, not in Esprit world coordinates; it can become
    ''' Nothing if a transform fails.
    ''' </summary>
    Protected _Position As New XYZ
    ''' <summary>
    ''' Keyed by attach name such as "Main" or "Sub". Tools refer to entries by name through
    ''' ToolAttachPositionName. Entries loaded by AddModel are in the head's Esprit-orientation
    ''' frame.
    ''' </summary>
    Protected _ToolAttachPositions As New SortedList(Of String, XYZ)
    Protected _Model As IModel
    ''' <summary>
    ''' Keyed by ToolID. SortedList keeps keys unique and ordered, so adding a second tool with the
    ''' same ID makes Add throw.
    ''' </summary>
    Protected _Tools As New SortedList(Of String, ITool)
    Protected _IsExchangeable As Boolean
    Protected _Machine As IMachine

    ReadOnly Property [Type]() As Types
        Get
            [Type] = _Type
        End Get
    End Property

    ReadOnly Property Head() As IHead
        Get
            Head = _Head
        End Get
    End Property

    Property StationID() As Integer
        Get
            StationID = _StationID
        End Get
        Set(ByVal Value As Integer)
            _StationID = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property Position() As XYZ
        Get
            Position = _Position
        End Get
        Set(ByVal Value As XYZ)
            _Position = Value
        End Set
    End Property

    ReadOnly Property ToolAttachPositions() As SortedList(Of String, XYZ)
        Get
            ToolAttachPositions = _ToolAttachPositions
        End Get
    End Property

    Property Model() As IModel
        Get
            Model = _Model
        End Get
        Set(ByVal Value As IModel)
            _Model = Value
        End Set
    End Property

    ReadOnly Property Tools() As SortedList(Of String, ITool)
        Get
            Tools = _Tools
        End Get
    End Property

    ReadOnly Property IsExchangeable() As Boolean
        Get
            IsExchangeable = _IsExchangeable
        End Get
    End Property

    ReadOnly Property Machine() As IMachine
        Get
            Machine = _Machine
        End Get
    End Property

    ''' <summary>
    ''' StationID 0 always yields a BlankStation, whatever the machining type. Otherwise
    ''' turning-milling documents get a MillStation and all other documents a LatheStation.
    ''' Constructor exceptions propagate to the caller.
    ''' </summary>
    Public Shared Function Create(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByRef Head As IHead, ByVal StationID As Integer) As IStation
        Try
            If StationID = 0 Then Return New BlankStation(Document, Machine, Head, StationID)
            If Document.MachiningType = EspritConstants.espMachiningType.espTurningMilling Then
                Return New MillStation(Document, Machine, Head, StationID)
            Else
                Return New LatheStation(Document, Machine, Head, StationID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Head must not be Nothing, because every read step uses _Head.HeadID or its orientation.
    ''' Parameters are read first because they may overwrite _StationID from the Esprit station, and
    ''' the user-field folder path and the tool filter both depend on that value.
    ''' </summary>
    Public Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByVal Head As IHead, ByVal StationID As Integer)
        Try
            _Head = Head
            _StationID = StationID
            _Machine = Machine

            'Read station parameters from Esprit document
            _ReadParameters(Document)

            'Read model from Esprit document
            _ReadModel(Document)

            'Read user field
            _ReadUserField()

            'Read tools in this station
            _ReadTools(Document, Machine)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Station-based overload, called by subclass overrides once they have found the Esprit
    ''' station. A Nothing station leaves the defaults unchanged. The stored tool position is
    ''' converted from world coordinates into the head's tool-position frame before it is kept.
    ''' </summary>
    Protected Overridable Sub _ReadParameters(ByRef Station As Esprit.Station)
        Try
            If Station Is Nothing Then
                Exit Sub
            End If

            With Station
                _StationID = .StationID
                _Name = .Name
                Dim ToolPosition As New XYZ
                With ToolPosition
                    .X = Station.ToolPositionX
                    .Y = Station.ToolPositionY
                    .Z = Station.ToolPositionZ
                End With
                ' If the head or its orientation cannot be used, the transform yields Nothing and
                ' _Position becomes Nothing.
                _Position = _TransformESPRITWorldCoordToToolPositionCoord(ToolPosition)
                _IsExchangeable = .AutoToolChanger
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Subclasses resolve the Esprit station for _Head and _StationID from the document and pass it
    ''' to the Station overload above.
    ''' </summary>
    Protected MustOverride Sub _ReadParameters(ByRef Document As Esprit.Document)

    Protected MustOverride Sub _ReadModel(ByRef Document As Esprit.Document)

    ''' <summary>
    ''' Matches a custom machine solid to this station by StationID alone; callers only pass solids
    ''' from this head's turret definition. A solid with no station, or whose properties throw,
    ''' counts as unassigned.
    ''' </summary>
    Protected Function _IsAssignedSolid(ByRef customMachineSolid As Esprit.CustomMachineSolid) As Boolean
        _IsAssignedSolid = False
        Try
            With customMachineSolid
                If .Station Is Nothing Then Exit Function
                If .Station.StationID = _StationID Then
                    _IsAssignedSolid = True
                End If
            End With
        Catch ex As Exception
            'Go on if any exception is occurred regarding to invalid Esprit informations.
        End Try
    End Function

    ''' <summary>
    ''' Merges named attach positions from the station's Station.xml into the dictionary. An
    ''' existing name has its X, Y and Z overwritten, and nodes with an empty Name are skipped.
    ''' Files that are missing, fail to parse or lack a /Station root are ignored, leaving the
    ''' dictionary as it was.
    ''' </summary>
    Protected Overridable Sub _ReadUserField()
        Try
            'Determine whether user-defined template is currently available for this station.
            Dim FolderPath As String = _GetUSERFieldFolderPath()
            If Not _IsValidTemplate(FolderPath) Then Exit Sub

            'Read XML file
            Dim Document As New XmlDocument
            Document.Load(_GetTemplateXMLFilePath(FolderPath))

            'Read all tool attach positions.
            Dim listNodes As XmlNodeList = Nothing
            XMLReadUtilities.GetNodes(Document, "/Station/ToolAttachPositions/ToolAttachPosition", listNodes, True)
            For Each Node As XmlNode In listNodes
                Dim ToolAttachPositionName As String = Nothing
                XMLReadUtilities.GetAttribute(Node, "Name", ToolAttachPositionName, True)
                If ToolAttachPositionName = "" Then Continue For

                If Not _ToolAttachPositions.Keys.Contains(ToolAttachPositionName) Then
                    _ToolAttachPositions.Add(ToolAttachPositionName, New XYZ)
                End If

                With _ToolAttachPositions(ToolAttachPositionName)
                    XMLReadUtilities.GetAttribute(Node, "X", .X, True)
                    XMLReadUtilities.GetAttribute(Node, "Y", .Y, True)
                    XMLReadUtilities.GetAttribute(Node, "Z", .Z, True)
                End With
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the document's tools whose TurretID equals the head ID and whose StationID equals this
    ''' station, and wraps each one through ITool.Create. Tools for which ITool.Create returns
    ''' Nothing are skipped.
    ''' </summary>
    Protected Overridable Sub _ReadTools(ByRef Document As Esprit.Document, ByRef Machine As IMachine)
        Try
            For Each tool As EspritTechnology.Tool In Document.Tools
                If tool.TurretID <> _Head.HeadID OrElse tool.StationID <> _StationID Then Continue For
                Dim StationTool As ITool = ITool.Create(Document, Machine, tool)
                If StationTool Is Nothing Then Continue For
                ' A duplicate ToolID makes SortedList.Add throw; the exception is rethrown and
                ' aborts construction of the whole station.
                _Tools.Add(StationTool.ToolID, StationTool)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The user-field step never throws, so a file-system failure there does not stop the model and
    ''' tools from being written.
    ''' </summary>
    Public Overridable Sub Write(ByRef Document As Esprit.Document)
        Try
            'Write station parameters into Esprit document
            _WriteParameters(Document)

            'Write user field
            _WriteUserField()

            'Write model into Esprit document
            _WriteModel(Document)

            'Write tools in this station
            _WriteTools(Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inverse of the read overload: the position is converted from the tool-position frame back to
    ''' world coordinates. Name and StationID are not written back.
    ''' </summary>
    Protected Overridable Sub _WriteParameters(ByRef Station As Esprit.Station)
        Try
            If Station Is Nothing Then
                Exit Sub
            End If

            With Station
                ' If the transform fails, WorldPosition is Nothing, the following assignments
                ' throw, and the exception is rethrown.
                Dim WorldPosition As XYZ = _TransformToolPositionCoordToESPRITWorldCoord(_Position)
                .ToolPositionX = WorldPosition.X
                .ToolPositionY = WorldPosition.Y
                .ToolPositionZ = WorldPosition.Z
                .AutoToolChanger = _IsExchangeable
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected MustOverride Sub _WriteParameters(ByRef Document As Esprit.Document)

    Protected MustOverride Sub _WriteModel(ByRef Document As Esprit.Document)

    ''' <summary>
    ''' Rebuilds the station folder from scratch. Existing contents are deleted before Station.xml
    ''' is saved, so the file holds exactly the current dictionary. All errors are swallowed, so a
    ''' failed write leaves no file and is not reported to the caller.
    ''' </summary>
    Protected Overridable Sub _WriteUserField()
        Try
            'Get user field folder for this station.
            Dim FolderPath As String = _GetUSERFieldFolderPath()

            'Prepare user filed folder.
            FolderEx.Create(FolderPath)
            FolderEx.DeleteElements(FolderPath)

            'Create XML file
            Dim Document As New XmlDocument
            Document.AppendChild(Document.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
            Dim nodeStation As XmlNode = Document.CreateElement("Station")
            Dim nodeParent, node As XmlNode
            nodeParent = Document.CreateElement("ToolAttachPositions")
            For Each ToolAttachPositionName As String In _ToolAttachPositions.Keys
                node = Document.CreateElement("ToolAttachPosition")
                XMLWriteUtilities.SetAttribute(Document, node, "Name", ToolAttachPositionName, True)
                With _ToolAttachPositions(ToolAttachPositionName)
                    XMLWriteUtilities.SetAttribute(Document, node, "X", .X, True)
                    XMLWriteUtilities.SetAttribute(Document, node, "Y", .Y, True)
                    XMLWriteUtilities.SetAttribute(Document, node, "Z", .Z, True)
                End With
                nodeParent.AppendChild(node)
            Next
            nodeStation.AppendChild(nodeParent)
            Document.AppendChild(nodeStation)
            Document.Save(_GetTemplateXMLFilePath(FolderPath))
        Catch ex As Exception
            'This method go on when exception has occur.
        End Try
    End Sub

    Protected Overridable Sub _WriteTools(ByRef Document As Esprit.Document)
        Try
            For Each Tool As ITool In _Tools.Values
                Tool.Write(Document)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads a model from FilePath, then looks for a file with the same name and a .xml extension.
    ''' If that file or its /TurretToolHolder root is missing, the model is replaced but the
    ''' position and attach positions stay as they were. If both are present, the position is
    ''' overwritten and the attach dictionary is cleared and refilled from ToolShift/Main and
    ''' ToolShift/Sub.
    ''' </summary>
    Public Sub AddModel(ByRef FilePath As String)
        Dim Document As New XmlDocument
        Dim NodeRoot As XmlNode = Nothing
        Dim HeadModelPositionFromXML As New XYZ
        Try
            'Read model
            _Model = IModel.Create(FilePath)
            ' A failed model read throws with the common message, and _Model is left as Nothing.
            If _Model Is Nothing Then Throw New Exception(Messages.TXT_COMMON_FAILEDTOREADMODEL)

            'Read XML file
            Dim FilePath_XML As String = System.IO.Path.ChangeExtension(FilePath, ".xml")
            If Not File.Exists(FilePath_XML) Then Exit Sub
            Document.Load(FilePath_XML)

            'This part goes on with root node "TurretToolHolder" which contains turret tool maker for user definition.
            XMLReadUtilities.GetSingleNode(Document, "/TurretToolHolder", NodeRoot, True)
            If NodeRoot Is Nothing Then Exit Sub

            'Read position of head model.
            With HeadModelPositionFromXML
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/Position/X", .X, True)
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/Position/Y", .Y, True)
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/Position/Z", .Z, True)
                ' This uses the ToolPositionOrientation axes, the same ones that
                ' _ReadParameters and _WriteParameters use.
                _Position = _TransformESPRITWorldCoordToToolPositionCoord(HeadModelPositionFromXML)
            End With

            'Read tool attach position of "Main".
            ToolAttachPositions.Clear()

            ' The dictionary was emptied just above, so Add here cannot hit a duplicate key. Tools
            ' that still point at a name no longer present are reset by UpdateToolAttachedPoints.
            With HeadModelPositionFromXML
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/ToolShift/Main/X", .X, True)
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/ToolShift/Main/Y", .Y, True)
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/ToolShift/Main/Z", .Z, True)
                ' A shift is stored only when some component differs from zero by more than
                ' 0.000001. For example, (0, 0, 0.0000005) counts as no Main shift, so no entry is
                ' added. A stored shift is converted into the head's Esprit-orientation frame, not
                ' the tool-position frame.
                If Not (CommonMath.IsEqual(.X, 0.0, 0.000001) And _
                    CommonMath.IsEqual(.Y, 0.0, 0.000001) And _
                    CommonMath.IsEqual(.Z, 0.0, 0.000001)) Then _
                    _ToolAttachPositions.Add(
                    "Main",
                    _TransformESPRITWorldCoordToHeadESPRITCoord(HeadModelPositionFromXML))
            End With

            'Read tool attach position of "Sub".
            With HeadModelPositionFromXML
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/ToolShift/Sub/X", .X, True)
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/ToolShift/Sub/Y", .Y, True)
                XMLReadUtilities.GetInnerText(Document, "/TurretToolHolder/ToolShift/Sub/Z", .Z, True)
                ' Same zero test as for Main; Sub is added only when its shift is non-zero.
                If Not (CommonMath.IsEqual(.X, 0.0, 0.000001) And _
                    CommonMath.IsEqual(.Y, 0.0, 0.000001) And _
                    CommonMath.IsEqual(.Z, 0.0, 0.000001)) Then _
                    _ToolAttachPositions.Add(
                    "Sub",
                    _TransformESPRITWorldCoordToHeadESPRITCoord(HeadModelPositionFromXML))
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds a world-to-local matrix from the head's Esprit orientation U and V vectors. Returns
    ''' Nothing if the head is missing or the matrix step throws.
    ''' </summary>
    Private Function _TransformESPRITWorldCoordToHeadESPRITCoord(ByRef xyz As XYZ) As XYZ
        Dim XYZcoord As XYZ = Nothing
        Try
            With _Head
                Dim Matrix As Matrix4x4 = Matrix4x4.CreateTransformMatrixToLocalCoord(.ESPRITOrientationU, .ESPRITOrientationV, Nothing)
                XYZcoord = Matrix4x4.Multiply(Matrix, xyz)
            End With
        Catch ex As Exception
            'Let it go on.
        End Try
        _TransformESPRITWorldCoordToHeadESPRITCoord = XYZcoord
    End Function

    ''' <summary>
    ''' Counterpart of the function above: builds a local-to-world matrix from the same Esprit
    ''' orientation vectors, and yields Nothing on any failure.
    ''' </summary>
    Private Function _TransformHeadESPRITCoordToESPRITWorldCoord(ByRef xyz As XYZ) As XYZ
        Dim XYZcoord As XYZ = Nothing
        Try
            With _Head
                Dim Matrix As Matrix4x4 = Matrix4x4.CreateTransformMatrixToWorldCoord(.ESPRITOrientationU, .ESPRITOrientationV, Nothing)
                XYZcoord = Matrix4x4.Multiply(Matrix, xyz)
            End With
        Catch ex As Exception
            'Let it go on.
        End Try
        _TransformHeadESPRITCoordToESPRITWorldCoord = XYZcoord
    End Function

    ''' <summary>
    ''' World-to-local conversion using the head's tool-position orientation, the frame _Position is
    ''' held in. Returns Nothing on any failure.
    ''' </summary>
    Private Function _TransformESPRITWorldCoordToToolPositionCoord(ByRef xyz As XYZ) As XYZ
        Dim XYZcoord As XYZ = Nothing
        Try
            With _Head
                Dim Matrix As Matrix4x4 = Matrix4x4.CreateTransformMatrixToLocalCoord(.ToolPositionOrientationU, .ToolPositionOrientationV, Nothing)
                XYZcoord = Matrix4x4.Multiply(Matrix, xyz)
            End With
        Catch ex As Exception
            'This method goes on in the case tool have not positioned yet.
        End Try
        _TransformESPRITWorldCoordToToolPositionCoord = XYZcoord
    End Function

    ''' <summary>
    ''' Local-to-world conversion using the tool-position orientation. _WriteParameters uses it
    ''' before storing the position into the Esprit station.
    ''' </summary>
    Private Function _TransformToolPositionCoordToESPRITWorldCoord(ByRef xyz As XYZ) As XYZ
        Dim XYZcoord As XYZ = Nothing
        Try
            With _Head
                Dim Matrix As Matrix4x4 = Matrix4x4.CreateTransformMatrixToWorldCoord(.ToolPositionOrientationU, .ToolPositionOrientationV, Nothing)
                XYZcoord = Matrix4x4.Multiply(Matrix, xyz)
            End With
        Catch ex As Exception
            'This method goes on in the case tool have not positioned yet.
        End Try
        _TransformToolPositionCoordToESPRITWorldCoord = XYZcoord
    End Function

    ''' <summary>
    ''' Only drops the reference. In LatheStation the Esprit solid disappears on the next Write,
    ''' because _WriteModel deletes this station's solids before it checks _Model.
    ''' </summary>
    Public Sub DeleteModel()
        Try
            _Model = Nothing
        Catch ex As Exception
            'Go on.
        End Try
    End Sub

    ''' <summary>
    ''' Falls back to the empty default only if Path.Combine throws, for example on invalid path
    ''' characters.
    ''' </summary>
    Protected Function _GetTemplateXMLFilePath(ByVal FolderPath As String) As String
        _GetTemplateXMLFilePath = ""
        Try
            _GetTemplateXMLFilePath = Path.Combine(FolderPath, "Station.xml")
        Catch ex As Exception
            'This method go on even if certain exception has occurred.
        End Try
    End Function

    ''' <summary>
    ''' Builds &lt;user folder&gt;\ToolModelExchanger\Stations\&lt;HeadID&gt;_&lt;StationID&gt;. For
    ''' head 2 and station 5 the last segment is "2_5", so each head and station pair gets its own
    ''' folder. Any failure, including a missing head, returns the empty default.
    ''' </summary>
    Protected Function _GetUSERFieldFolderPath() As String
        _GetUSERFieldFolderPath = ""
        Try
            _GetUSERFieldFolderPath = PathUtilities.PathUtilities.GetUSERFolder()
            _GetUSERFieldFolderPath = Path.Combine(_GetUSERFieldFolderPath, "ToolModelExchanger")
            _GetUSERFieldFolderPath = Path.Combine(_GetUSERFieldFolderPath, "Stations")
            _GetUSERFieldFolderPath = Path.Combine(_GetUSERFieldFolderPath, _Head.HeadID.ToString & "_" & _StationID.ToString)
        Catch ex As Exception
            'Go on.
        End Try
    End Function

    ''' <summary>
    ''' True only when Station.xml exists, parses and has a /Station root. Any exception counts as
    ''' invalid.
    ''' </summary>
    Protected Function _IsValidTemplate(ByVal FolderPath As String) As Boolean
        _IsValidTemplate = False
        Dim Path_XML As String
        Dim Document As New XmlDocument
        Dim Node As XmlNode = Nothing
        Try
            Path_XML = _GetTemplateXMLFilePath(FolderPath)
            If Not IO.File.Exists(Path_XML) Then Exit Function
            Document.Load(Path_XML)

            XMLReadUtilities.GetSingleNode(Document, "/Station", Node, True)
            If Node Is Nothing Then Exit Function

            _IsValidTemplate = True
        Catch ex As Exception
            'Go on.
        End Try
    End Function

    ''' <summary>
    ''' Returns a new XYZ: the origin for an empty or unknown name, otherwise filled from the stored
    ''' entry through CopyTo. Callers therefore never receive the dictionary's own instance.
    ''' </summary>
    Public Overridable Function GetToolAttachPosition(ByVal Name As String) As XYZ
        GetToolAttachPosition = New XYZ(0, 0, 0)
        Try
            If Name = "" OrElse Not _ToolAttachPositions.ContainsKey(Name) Then Exit Function
            _ToolAttachPositions.Item(Name).CopyTo(GetToolAttachPosition)
        Catch ex As Exception
            'Go on.
        End Try
    End Function

    ''' <summary>
    ''' Clears ToolAttachPositionName on any tool whose name is no longer a key, for example after
    ''' AddModel has rebuilt the dictionary without "Sub". Empty names and names still present are
    ''' left alone.
    ''' </summary>
    Public Overridable Sub UpdateToolAttachedPoints()
        Try
            For Each tool As ITool In Tools.Values
                With tool
                    If .ToolAttachPositionName = "" Then Continue For
                    If _ToolAttachPositions.Keys.Contains(.ToolAttachPositionName) Then Continue For
                    .ToolAttachPositionName = ""
                End With
            Next
        Catch ex As Exception
            'Go on.
        End Try
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets every tool's Clear run even if one of them fails, and the tool
    ''' list is then emptied. The model and attach positions are kept.
    ''' </summary>
    Public Overridable Sub Clear()
        On Error Resume Next
        Dim Tool As ITool
        For Each Tool In _Tools.Values
            Tool.Clear()
        Next Tool

        _Tools.Clear()
    End Sub

End Class

''' <summary>
''' Lathe variant that reaches its Esprit station through LatheMachineSetup.Turrets indexed by
''' HeadID and Stations indexed by StationID.
''' </summary>
Public Class LatheStation
    Inherits IStation

    Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByVal Head As IHead, ByVal StationID As Integer)
        MyBase.New(Document, Machine, Head, StationID)
        ' Set after MyBase.New returns, so _Type is still Unknown while the base class runs its
        ' read sequence.
        _Type = Types.LatheStation
    End Sub

    ''' <summary>
    ''' A missing turret or station entry makes the lookup throw; the exception is rethrown and
    ''' aborts construction.
    ''' </summary>
    Protected Overrides Sub _ReadParameters(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup
                With .Turrets.Item(_Head.HeadID)
                    _ReadParameters(.Stations.Item(_StationID))
                End With
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Takes the first custom solid in this turret's definition that is assigned to this station
    ''' and loads its STL file. Esprit stores the color as an OLE value, which is converted to a
    ''' Color here. If no solid matches, _Model is left unchanged.
    ''' </summary>
    Protected Overrides Sub _ReadModel(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup.Turrets.Item(_Head.HeadID).CustomTurretDefinition
                For Each CustomMachineSolid As Esprit.CustomMachineSolid In .CustomMachineSolids
                    If _IsAssignedSolid(CustomMachineSolid) Then
                        _Model = IModel.Create(CustomMachineSolid.StlFileName)
                        With _Model
                            .Name = CustomMachineSolid.Name
                            .Color = ColorTranslator.FromOle(CInt(CustomMachineSolid.Color))
                        End With
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same turret and station lookup as the read side, then writes through the Station-based base
    ''' overload.
    ''' </summary>
    Protected Overrides Sub _WriteParameters(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup
                With .Turrets.Item(_Head.HeadID)
                    _WriteParameters(.Stations.Item(_StationID))
                End With
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces this station's solids: every matching solid is removed, then one is added from
    ''' _Model if a model is present. The new solid is embedded, linked to the station object and
    ''' given the model's color converted to OLE.
    ''' </summary>
    Protected Overrides Sub _WriteModel(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup.Turrets.Item(_Head.HeadID).CustomTurretDefinition
                ' Runs from Count down to 1 because removing an item shifts the indexes after it.
                ' A forward loop would skip the solid that follows each removal.
                For i As Integer = .CustomMachineSolids.Count To 1 Step -1
                    If _IsAssignedSolid(.CustomMachineSolids.Item(i)) Then .CustomMachineSolids.Remove(i)
                Next
                If _Model Is Nothing Then Exit Sub
                With .CustomMachineSolids.Add
                    .Color = CUInt(ColorTranslator.ToOle(_Model.Color))
                    .DefaultAxis = True
                    .EmbedFile = True
                    .Name = _Model.Name
                    .Station = Document.LatheMachineSetup.Turrets.Item(_Head.HeadID).Stations.Item(_StationID)
                    .StlFileName = _Model.FilePath
                    .Suppress = False
                End With
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
