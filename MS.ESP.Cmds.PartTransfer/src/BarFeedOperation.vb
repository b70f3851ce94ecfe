Imports System.Xml

''' <summary>
''' Feeds the bar out of the main spindle against a lathe tool used as bar stop: the stop stands at
''' the machine setup's start position and the bar comes out by the stock length of one part.
''' </summary>
''' <remarks>
''' &lt;BarFeed ToolID="..."/&gt;; the operation's technology holds the tool ID, the stop position and
''' the feed length under their CL codes.
''' </remarks>
Public Class BarFeedOperation
#Region " Member Variables "
    Protected _ToolID As String = ""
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
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' The IDs of the document's lathe tools (custom to mini boring inserts). The list is created if
    ''' Nothing and cleared first.
    ''' </summary>
    Public Shared Sub GetToolList(ByRef Document As Esprit.Document, ByRef ToolList As List(Of String))
        Dim Tool As EspritTechnology.Tool

        If ToolList Is Nothing Then ToolList = New List(Of String)
        ToolList.Clear()

        For Each Tool In Document.Tools
            If Tool.TechnologyType < EspritConstants.espTechnologyType.espCustomInsert Then Continue For
            If Tool.TechnologyType > EspritConstants.espTechnologyType.espMiniBoringInsert Then Continue For

            ToolList.Add(Tool.ToolID)
        Next
    End Sub

    Public Sub ReadXML(ByVal Node As XmlNode)
        GetAttribute(Node, "ToolID", _ToolID)
    End Sub

    Public Function Add(ByRef Document As Esprit.Document) As Esprit.Operation
        Dim Technology As EspritTechnology.ITechnology
        Dim Operation As Esprit.Operation

        Technology = Document.TechnologyUtility.CreateTechnology(EspritConstants.espTechnologyType.espFeed, Document.SystemUnit)
        Technology.AddClCode(498, EspritConstants.espTechnologyCodeType.espStringCode, "ToolID").Value = _ToolID
        Technology.AddClCode(427, EspritConstants.espTechnologyCodeType.espRealCode, "PositionZ").Value = Document.LatheMachineSetup.StartPositionZ
        Technology.AddClCode(176, EspritConstants.espTechnologyCodeType.espRealCode, "FeedLength").Value = Document.LatheMachineSetup.PartStockLength

        Operation = Document.Operations.Add(Technology)
        Operation.Name = "Bar Feed " & _ToolID
        Return Operation
    End Function
#End Region
End Class
