' Models steady rests for a lathe machine setup and moves their data in and out of Esprit.
' SteadyRestSolid holds one solid's name, STL path, location label and color. It is filled either
' from an XML node or by copying. OnTurretSteadyRest.Read pulls a steady rest's geometry, solids
' and home position from Esprit into the inherited fields. Write pushes those fields back by
' adding a new steady rest and binding it to the second turret's first station, and it requires at
' least two turrets. SteadyRestUtility opens the setup dialog over the "SteadyRest" data folder.
Imports System.Xml
Imports System.Drawing
Imports MS.VB.Utils.XMLUtilities.XMLReadUtilities

#Region "Base Classes"
Public Class SteadyRestSolid

#Region "Declarations"
    Protected _Name As String
    Protected _FilePath As String
    Protected _Location As String
    ''' <summary>
    ''' Gray is the default because ReadXML never sets a color, so solids read from XML stay gray
    ''' unless Color is assigned later.
    ''' </summary>
    Protected _Color As System.Drawing.Color = Color.Gray
#End Region

#Region "Properties"
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property FilePath As String
        Get
            Return _FilePath
        End Get
        Set(ByVal value As String)
            _FilePath = value
        End Set
    End Property
    Public Property Location As String
        Get
            Return _Location
        End Get
        Set(ByVal value As String)
            _Location = value
        End Set
    End Property
    Public Property Color As System.Drawing.Color
        Get
            Return _Color
        End Get
        Set(ByVal value As System.Drawing.Color)
            _Color = value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Overwrites all four fields of an existing instance rather than creating one, so the target
    ''' must already be constructed.
    ''' </summary>
    Public Sub CopyTo(ByRef SteadyRestSolid As SteadyRestSolid)
        Try
            With SteadyRestSolid
                .Name = _Name
                .FilePath = _FilePath
                .Location = _Location
                .Color = _Color
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Name comes from the "name" attribute and Location from the inner text of the "Location"
    ''' child node. The STL path is not read from the XML but derived from the XML file's own path.
    ''' </summary>
    Public Sub ReadXML(ByRef xmlSolid As XmlNode, ByRef FilePath As String)
        Dim xmlAttContents As XmlNode = Nothing
        Dim strSteadyRestSolidFilePath As String = ""
        Try
            GetAttribute(xmlSolid, "name", _Name, False)
            GetSingleNode(xmlSolid, "Location", xmlAttContents, False)
            GetInnerText(xmlAttContents, _Location, False)
            'Set the FilePath for the solid
            strSteadyRestSolidFilePath = System.IO.Path.GetFileNameWithoutExtension(FilePath) & "_" & _Name & ".stl"
            _FilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(FilePath), strSteadyRestSolidFilePath)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region

#Region "OnTurret SteadyRest"
Public Class OnTurretSteadyRest
    Inherits ISteadyRest

#Region "Constructor"
    ''' <summary>
    ''' The type is preset for new instances; Read replaces it with the Esprit value, while Write
    ''' always writes espSTEADY2.
    ''' </summary>
    Public Sub New()
        _Type = EspritConstants.espSteadyRestType.espSTEADY2
    End Sub
#End Region

#Region "Inherited Methods"
    Public Overrides Sub Read(ByRef LatheMachineSetup As Esprit.LatheMachineSetup, ByRef SteadyRest As Esprit.SteadyRest)

        Dim CustomMachineSolid As Esprit.CustomMachineSolid
        Dim CustomMachineSolids As Esprit.CustomMachineSolids
        Dim SteadyRestSolid As SteadyRestSolid
        Dim Station As Esprit.Station
        Dim Stations As Esprit.Stations
        Dim Turret As Esprit.Turret
        Dim Turrets As Esprit.Turrets
        Dim CustomMachineAxes As Esprit.CustomMachineAxes
        Try

            'Get the inherited class equivalent of the Esprit steadyrest
            _Type = SteadyRest.Type
            _Name = SteadyRest.Name
            ' Esprit stores the angle in radians but this class keeps degrees, so PI/2 becomes 90.
            ' Write converts it back.
            _OrientAngle = SteadyRest.OrientationAngle * 180 / Math.PI
            _RollerDiameter = SteadyRest.RollerDiameter
            _ArmLength = SteadyRest.ArmLength
            _ArmThickness = SteadyRest.ArmThickness
            _CenterDistance = SteadyRest.CenterDistance
            CustomMachineAxes = SteadyRest.CustomMachineAxes
            CustomMachineSolids = SteadyRest.CustomMachineSolids

            'Replaced with the not supported values
            _AxisLabel = "N/A"
            ' This kind of steady rest has no axis or travel range, so a placeholder label and
            ' zero limits are stored instead.
            _MinPos = 0.0
            _MaxPos = 0.0

            ' Each Esprit solid becomes a SteadyRestSolid with location "Default" and its OLE
            ' color converted to a System.Drawing color. It is stored in Solids under its name.
            For Each CustomMachineSolid In CustomMachineSolids
                SteadyRestSolid = New SteadyRestSolid
                SteadyRestSolid.Location = "Default"
                SteadyRestSolid.Color = ColorTranslator.FromOle(CInt(CustomMachineSolid.Color))
                SteadyRestSolid.Name = CustomMachineSolid.Name
                SteadyRestSolid.FilePath = CustomMachineSolid.StlFileName
                Solids.Add(SteadyRestSolid.Name, SteadyRestSolid)
            Next

            ' Home position stays at zero unless a second turret with at least one station exists.
            ' In that case the station's tool position is used, matching where Write stores it.
            _HomePosX = 0.0
            _HomePosY = 0.0
            _HomePosZ = 0.0
            Turrets = LatheMachineSetup.Turrets
            If Turrets.Count > 1 Then
                Turret = Turrets.Item(2)
                Stations = Turret.Stations
                If Stations.Count > 0 Then
                    Station = Stations.Item(1)
                    _HomePosX = Station.ToolPositionX
                    _HomePosY = Station.ToolPositionY
                    _HomePosZ = Station.ToolPositionZ
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Overrides Sub Write(ByRef LatheMachineSetup As Esprit.LatheMachineSetup)
        Dim CustomMachineSolid As Esprit.CustomMachineSolid
        Dim CustomMachineSolids As Esprit.CustomMachineSolids
        Dim SteadyRestSolid As SteadyRestSolid
        Dim Station As Esprit.Station
        Dim Stations As Esprit.Stations
        Dim SteadyRest As Esprit.SteadyRest
        Dim SteadyRests As Esprit.SteadyRests
        Dim Turret As Esprit.Turret
        Dim Turrets As Esprit.Turrets
        Try
            'All steady rests need to be on a separate turret
            Turrets = LatheMachineSetup.Turrets
            ' Fails before anything is added, so a setup with fewer than two turrets gets no
            ' partial steady rest.
            If Turrets.Count < 2 Then Throw New Exception(My.Resources.TXT_MACHINESETUP_MESSAGE9)
            'Create a new Esprit steadyrest
            SteadyRests = LatheMachineSetup.SteadyRests
            SteadyRest = SteadyRests.Add()
            With SteadyRest
                ' Numbering by the count after Add puts the new steady rest last; with two
                ' existing ones it becomes number 3.
                .Number = SteadyRests.Count
                .Type = EspritConstants.espSteadyRestType.espSTEADY2
                .Name = Me._Name
                .OrientationAngle = _OrientAngle * Math.PI / 180
                .RapidRatePM = 0
                .ClampingTime = 0
                .HomePositionX = 0
                .HomePositionY = 0
                .HomePositionZ = 0
                .RollerDiameter = _RollerDiameter
                .ArmLength = _ArmLength
                .ArmThickness = _ArmThickness
                .CenterDistance = _CenterDistance
                ' Body dimensions are fixed at 0.001 rather than taken from any field of this
                ' class.
                .BodyDepth = 0.001
                .BodyThickness = 0.001
                .BodyWidth = 0.001
                .ControlPointX = 0
                .ControlPointY = 0
                .ControlPointZ = 0

            End With
            CustomMachineSolids = SteadyRest.CustomMachineSolids
            ' Each stored solid is added as embedded, unsuppressed and opaque on the default axis.
            ' Its color is converted back to an OLE value held as UInteger.
            For Each SteadyRestSolid In Me.Solids.Values
                CustomMachineSolid = CustomMachineSolids.Add()
                With CustomMachineSolid
                    .DefaultAxis = True
                    .EmbedFile = True
                    .Suppress = False
                    .Transparency = 0
                    .Color = CUInt(ColorTranslator.ToOle(SteadyRestSolid.Color))
                    .Name = SteadyRestSolid.Name
                    .StlFileName = SteadyRestSolid.FilePath
                End With
            Next
            'Apply all settings to the steadyrest
            If Turrets.Count > 1 Then
                Turret = Turrets.Item(2)
                Stations = Turret.Stations
                If Stations.Count > 0 Then
                    Station = Stations.Item(1)
                    ' Home position goes into the station's tool position, while the steady rest's
                    ' own HomePosition fields stay zero; Read reads it back from the same place.
                    Station.ToolPositionX = Me._HomePosX
                    Station.ToolPositionY = Me._HomePosY
                    Station.ToolPositionZ = Me._HomePosZ
                    SteadyRest.Turret = Turret
                    SteadyRest.Station = Station
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region


#Region "Utility"
''' <summary>
''' What the command runs: the setup form over the command's steady rests and the steady rest
''' files of the host's data folder "SteadyRest".
''' </summary>
Public Class SteadyRestUtility

    ''' <summary>
    ''' Resolves the host's "SteadyRest" data folder and shows the setup form modally. The form is
    ''' disposed when the dialog closes.
    ''' </summary>
    Public Sub Initialize(ByRef Command As Command)
        Dim FolderPath As String
        Try
            FolderPath = MS.ESP.Utils.PathUtilities.PathUtilities.GetDataFolder("SteadyRest")
            Using Form As New SteadyRestSetup(Command, FolderPath)
                Form.ShowDialog()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
#End Region
