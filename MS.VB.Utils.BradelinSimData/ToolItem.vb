''' <summary>
''' One tool of the simulator's data: its head, station, tip and holder models.
''' </summary>
Public Class ToolItem

    Public ReadOnly Property ToolID As String
    Public ReadOnly Property HeadID As Integer
    Public ReadOnly Property StationID As Integer
    Public ReadOnly Property X As Double
    Public ReadOnly Property Y As Double
    Public ReadOnly Property Z As Double
    Public ReadOnly Property Holders As New List(Of HolderItem)

    Public Sub New(ByVal ToolID As String, ByVal HeadID As Integer, ByVal StationID As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Me.ToolID = ToolID
        Me.HeadID = HeadID
        Me.StationID = StationID
        Me.X = X
        Me.Y = Y
        Me.Z = Z
    End Sub

    ''' <summary>
    ''' Adds a holder model: its position relative to the tool tip and its U and V axes.
    ''' </summary>
    Public Sub AddHolder(ByVal Name As String, ByVal FilePath As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal Ux As Double, ByVal Uy As Double, ByVal Uz As Double, ByVal Vx As Double, ByVal Vy As Double, ByVal Vz As Double)
        Holders.Add(New HolderItem With {.Name = Name, .FilePath = FilePath, .X = X, .Y = Y, .Z = Z, .Ux = Ux, .Uy = Uy, .Uz = Uz, .Vx = Vx, .Vy = Vy, .Vz = Vz})
    End Sub

End Class

''' <summary>
''' A holder model of a tool.
''' </summary>
Public Class HolderItem
    Public Property Name As String
    Public Property FilePath As String
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
    Public Property Ux As Double
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double
    Public Property Vz As Double
End Class
