''' <summary>
''' The tools of the simulator's data, in the order they were added.
''' </summary>
Public Class ToolData

    Private _Tools As New List(Of ToolItem)

    Public ReadOnly Property Tools() As List(Of ToolItem)
        Get
            Return _Tools
        End Get
    End Property

    ''' <summary>
    ''' Adds a tool with its head, station and tool tip position and returns it.
    ''' </summary>
    Public Function AddTool(ByVal ToolID As String, ByVal HeadID As Integer, ByVal StationID As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As ToolItem
        Dim Item As New ToolItem(ToolID, HeadID, StationID, X, Y, Z)
        _Tools.Add(Item)
        Return Item
    End Function

End Class
