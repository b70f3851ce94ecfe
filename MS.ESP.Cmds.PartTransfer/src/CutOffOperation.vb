Imports System.Xml

''' <summary>
''' Cuts the part off the bar with a grooving insert at the part's end, the stock length of one part
''' behind the face, so that the sub spindle takes it.
''' </summary>
''' <remarks>
''' &lt;CutOff ToolID="..."/&gt;; the operation's technology holds the tool ID, the cut-off position
''' and the insert's width and corner radius under their CL codes.
''' </remarks>
Public Class CutOffOperation
    ''' <summary>
    ''' The CL codes of a tool's insert width and corner radius.
    ''' </summary>
    Private Const _InsertWidthCode As Integer = 106
    Private Const _CornerRadiusCode As Integer = 3330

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
    ''' The IDs of the document's grooving inserts. The list is created if Nothing and cleared first.
    ''' </summary>
    Public Shared Sub GetToolList(ByRef Document As Esprit.Document, ByRef ToolList As List(Of String))
        Dim Tool As EspritTechnology.Tool

        If ToolList Is Nothing Then ToolList = New List(Of String)
        ToolList.Clear()

        For Each Tool In Document.Tools
            Select Case Tool.TechnologyType
                Case EspritConstants.espTechnologyType.espGroovingInsert, EspritConstants.espTechnologyType.espMiniGroovingInsert
                    ToolList.Add(Tool.ToolID)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The insert width of the tool; 0 when the tool or its width cannot be read.
    ''' </summary>
    Public Shared Function GetCutOffWidth(ByRef Document As Esprit.Document, ByVal ToolID As String) As Double
        Return _GetToolValue(Document, ToolID, _InsertWidthCode)
    End Function

    ''' <summary>
    ''' The corner radius of the tool; 0 when the tool or its radius cannot be read.
    ''' </summary>
    Public Shared Function GetCutOffToolRadius(ByRef Document As Esprit.Document, ByVal ToolID As String) As Double
        Return _GetToolValue(Document, ToolID, _CornerRadiusCode)
    End Function

    Public Sub ReadXML(ByVal Node As XmlNode)
        GetAttribute(Node, "ToolID", _ToolID)
    End Sub

    Public Function Add(ByRef Document As Esprit.Document) As Esprit.Operation
        Dim Technology As EspritTechnology.ITechnology
        Dim Operation As Esprit.Operation

        Technology = Document.TechnologyUtility.CreateTechnology(EspritConstants.espTechnologyType.espCutOff, Document.SystemUnit)
        Technology.AddClCode(498, EspritConstants.espTechnologyCodeType.espStringCode, "ToolID").Value = _ToolID
        Technology.AddClCode(427, EspritConstants.espTechnologyCodeType.espRealCode, "PositionZ").Value = Document.LatheMachineSetup.PartStockLength * -1
        Technology.AddClCode(_InsertWidthCode, EspritConstants.espTechnologyCodeType.espRealCode, "InsertWidth").Value = GetCutOffWidth(Document, _ToolID)
        Technology.AddClCode(_CornerRadiusCode, EspritConstants.espTechnologyCodeType.espRealCode, "CornerRadius").Value = GetCutOffToolRadius(Document, _ToolID)

        Operation = Document.Operations.Add(Technology)
        Operation.Name = "Cut Off " & _ToolID
        Return Operation
    End Function
#End Region

    Private Shared Function _GetToolValue(ByVal Document As Esprit.Document, ByVal ToolID As String, ByVal ClCode As Integer) As Double
        Dim Tool As EspritTechnology.Tool

        _GetToolValue = 0
        Try
            For Each Tool In Document.Tools
                If Tool.ToolID <> ToolID Then Continue For

                _GetToolValue = CDbl(Tool.Item(CStr(ClCode)).Value)
                Exit For
            Next
        Catch ex As Exception
        End Try
    End Function
End Class
