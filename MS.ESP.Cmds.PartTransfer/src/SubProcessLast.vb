Imports System.Xml

''' <summary>
''' The end of a part: on G54 the other turret is parked (machines of more than one turret) and the
''' part is cut off into the sub spindle; then G55, the part's origin on the sub spindle, becomes the
''' active work coordinate for the operations that follow.
''' </summary>
''' <remarks>
''' &lt;Process Type="Last"&gt; holds an optional &lt;Park ToolID X Z/&gt; and a &lt;CutOff ToolID/&gt;.
''' </remarks>
Public Class SubProcessLast
    Inherits ISubProcess

    Public Sub New(ByVal NumberOfTurrets As Integer)
        MyBase.New(NumberOfTurrets)
    End Sub

    Public Overrides ReadOnly Property [Type]() As ISubProcess.Types
        Get
            Return Types.Last
        End Get
    End Property

    ''' <summary>
    ''' A missing CutOff element throws.
    ''' </summary>
    Public Overrides Sub ReadXML(ByVal Node As XmlNode, ByRef Document As Esprit.Document)
        Dim CutOffNode As XmlNode = Nothing

        ReadPark(Node)

        GetSingleNode(Node, "CutOff", CutOffNode)
        _CutOff = New CutOffOperation
        _CutOff.ReadXML(CutOffNode)
    End Sub

    Public Overrides Sub Add(ByRef Document As Esprit.Document)
        Dim G54 As New G54WorkCoordinate, G55 As New G55WorkCoordinate

        G54.Activate(Document)
        AddPark(Document)
        _CutOff.Add(Document)
        G55.Activate(Document)
    End Sub
End Class
