Imports MS.VB.Utils.MathUtilities

''' <summary>
''' A head of the machine: one turret of the lathe machine setup and its stations. A head with
''' more than one station is a turret, whose tools are all in place from the start; a head with
''' one station changes its tools one at a time.
''' </summary>
Public Class IHead
    Protected _HeadID As Integer
    Protected _IsTurret As Boolean
    Protected _Stations As New SortedList(Of Integer, IStation)
    Protected _ESPRITOrientationU As New XYZ(1.0, 0.0, 0.0)
    Protected _ESPRITOrientationV As New XYZ(0.0, 1.0, 0.0)
    Protected _ToolPositionOrientationU As New XYZ(1.0, 0.0, 0.0)
    Protected _ToolPositionOrientationV As New XYZ(0.0, 1.0, 0.0)

    ''' <summary>
    ''' The turret's ID.
    ''' </summary>
    ReadOnly Property HeadID() As Integer
        Get
            HeadID = _HeadID
        End Get
    End Property

    ReadOnly Property IsTurret() As Boolean
        Get
            IsTurret = _IsTurret
        End Get
    End Property

    ''' <summary>
    ''' Keyed by StationID.
    ''' </summary>
    ReadOnly Property Stations() As SortedList(Of Integer, IStation)
        Get
            Stations = _Stations
        End Get
    End Property

    ''' <summary>
    ''' The head's axes in world coordinates. Head models and tool attach positions are kept in
    ''' these axes.
    ''' </summary>
    ReadOnly Property ESPRITOrientationU() As XYZ
        Get
            ESPRITOrientationU = _ESPRITOrientationU
        End Get
    End Property

    ReadOnly Property ESPRITOrientationV() As XYZ
        Get
            ESPRITOrientationV = _ESPRITOrientationV
        End Get
    End Property

    ''' <summary>
    ''' The axes of the station positions in world coordinates.
    ''' </summary>
    ReadOnly Property ToolPositionOrientationU() As XYZ
        Get
            ToolPositionOrientationU = _ToolPositionOrientationU
        End Get
    End Property

    ReadOnly Property ToolPositionOrientationV() As XYZ
        Get
            ToolPositionOrientationV = _ToolPositionOrientationV
        End Get
    End Property

    ''' <summary>
    ''' The turret's orientation angle turns the head's axes about the spindle (Z) axis, e.g. a
    ''' lower turret at pi has U = (-1, 0, 0). The axes are set before the stations are read,
    ''' because the stations transform their positions with them. Station 0 is added as a
    ''' BlankStation when tools of this turret have no station.
    ''' </summary>
    Public Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByRef Turret As Esprit.Turret)
        Try
            _HeadID = Turret.TurretID
            Dim Angle As Double = Turret.OrientationAngle
            _ESPRITOrientationU = New XYZ(Math.Cos(Angle), Math.Sin(Angle), 0.0)
            _ESPRITOrientationV = New XYZ(-Math.Sin(Angle), Math.Cos(Angle), 0.0)
            _ToolPositionOrientationU = New XYZ(Math.Cos(Angle), Math.Sin(Angle), 0.0)
            _ToolPositionOrientationV = New XYZ(-Math.Sin(Angle), Math.Cos(Angle), 0.0)

            For Each Station As Esprit.Station In Turret.Stations
                _Stations.Add(Station.StationID, IStation.Create(Document, Machine, Me, Station.StationID))
            Next
            If Not _Stations.ContainsKey(0) AndAlso _HasToolsWithoutStation(Document) Then
                _Stations.Add(0, IStation.Create(Document, Machine, Me, 0))
            End If

            _IsTurret = Turret.Stations.Count > 1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function _HasToolsWithoutStation(ByRef Document As Esprit.Document) As Boolean
        _HasToolsWithoutStation = False
        For Each Tool As EspritTechnology.Tool In Document.Tools
            If Tool.TurretID = _HeadID AndAlso Tool.StationID = 0 Then Return True
        Next
    End Function

    Public Overridable Sub Write(ByRef Document As Esprit.Document)
        Try
            For Each Station As IStation In _Stations.Values
                Station.Write(Document)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overridable Sub Clear()
        On Error Resume Next
        Dim Station As IStation
        For Each Station In _Stations.Values
            Station.Clear()
        Next Station

        _Stations.Clear()
    End Sub

End Class
