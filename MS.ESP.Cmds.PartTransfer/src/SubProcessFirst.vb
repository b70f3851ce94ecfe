Imports System.Xml

''' <summary>
''' The start of a part on the main spindle: G54 becomes the active work coordinate, the other
''' turret is parked (machines of more than one turret) and the bar is fed out for the next part.
''' </summary>
''' <remarks>
''' &lt;Process Type="First"&gt; holds an optional &lt;Park ToolID X Z/&gt; and a &lt;BarFeed ToolID/&gt;.
''' </remarks>
Public Class SubProcessFirst
    Inherits ISubProcess

    Public Sub New(ByVal NumberOfTurrets As Integer)
        MyBase.New(NumberOfTurrets)
    End Sub

    Public Overrides ReadOnly Property [Type]() As ISubProcess.Types
        Get
            Return Types.First
        End Get
    End Property

    ''' <summary>
    ''' A missing BarFeed element throws.
    ''' </summary>
    Public Overrides Sub ReadXML(ByVal Node As XmlNode, ByRef Document As Esprit.Document)
        Dim BarFeedNode As XmlNode = Nothing

        ReadPark(Node)

        GetSingleNode(Node, "BarFeed", BarFeedNode)
        _BarFeed = New BarFeedOperation
        _BarFeed.ReadXML(BarFeedNode)
    End Sub

    Public Overrides Sub Add(ByRef Document As Esprit.Document)
        Dim WorkCoordinate As New G54WorkCoordinate

        WorkCoordinate.Activate(Document)
        AddPark(Document)
        _BarFeed.Add(Document)
    End Sub
End Class
