Imports System.Xml

''' <summary>
''' Moves the turret of a tool to its park position, out of the way of the spindles. Any tool of the
''' document can be the park tool.
''' </summary>
''' <remarks>
''' &lt;Park ToolID="..." X="..." Z="..."/&gt;; the operation's technology holds the tool ID and the
''' park position under their CL codes.
''' </remarks>
Public Class ParkOperation
#Region " Member Variables "
    Protected _ToolID As String = ""
    Protected _PositionX As Double
    Protected _PositionZ As Double
#End Region

#Region " Properties "
    Public Property ToolID() As String
        Get
            Return _ToolID
        End Get
        Set(ByVal value As String)
            _ToolID = value
        End Set
    End Property

    Public ReadOnly Property PositionX() As Double
        Get
            Return _PositionX
        End Get
    End Property

    Public ReadOnly Property PositionZ() As Double
        Get
            Return _PositionZ
        End Get
    End Property
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' The IDs of all the document's tools. The list is created if Nothing and cleared first.
    ''' </summary>
    Public Shared Sub GetToolList(ByRef Document As Esprit.Document, ByRef ToolList As List(Of String))
        Dim Tool As EspritTechnology.Tool

        If ToolList Is Nothing Then ToolList = New List(Of String)
        ToolList.Clear()

        For Each Tool In Document.Tools
            ToolList.Add(Tool.ToolID)
        Next
    End Sub

    Public Sub ReadXML(ByVal Node As XmlNode)
        GetAttribute(Node, "ToolID", _ToolID)
        GetAttribute(Node, "X", _PositionX)
        GetAttribute(Node, "Z", _PositionZ)
    End Sub

    Public Function Add(ByRef Document As Esprit.Document) As Esprit.Operation
        Dim Technology As EspritTechnology.ITechnology
        Dim Operation As Esprit.Operation

        Technology = Document.TechnologyUtility.CreateTechnology(EspritConstants.espTechnologyType.espTechPark, Document.SystemUnit)
        Technology.AddClCode(498, EspritConstants.espTechnologyCodeType.espStringCode, "ToolID").Value = _ToolID
        Technology.AddClCode(425, EspritConstants.espTechnologyCodeType.espRealCode, "PositionX").Value = _PositionX
        Technology.AddClCode(427, EspritConstants.espTechnologyCodeType.espRealCode, "PositionZ").Value = _PositionZ

        Operation = Document.Operations.Add(Technology)
        Operation.Name = "Park " & _ToolID
        Return Operation
    End Function
#End Region
End Class
