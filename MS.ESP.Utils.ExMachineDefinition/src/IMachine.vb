''' <summary>
''' The machine of a document: one head for each turret of the lathe machine setup, with its
''' stations and the tools in them. Write stores everything back into the document and the
''' USER folder.
''' </summary>
Public Class IMachine
    Protected _Heads As New Dictionary(Of Integer, IHead)

    ''' <summary>
    ''' Keyed by HeadID, which is the turret's ID.
    ''' </summary>
    ReadOnly Property Heads() As Dictionary(Of Integer, IHead)
        Get
            Heads = _Heads
        End Get
    End Property

    Public Shared Function Create(ByRef Document As Esprit.Document) As IMachine
        Try
            Return New IMachine(Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A document without a lathe machine setup gives a machine without heads.
    ''' </summary>
    Public Sub New(ByRef Document As Esprit.Document)
        Try
            If Document.LatheMachineSetup Is Nothing Then Exit Sub
            For Each Turret As Esprit.Turret In Document.LatheMachineSetup.Turrets
                Dim Head As New IHead(Document, Me, Turret)
                _Heads.Add(Head.HeadID, Head)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The head whose stations hold the tool, or Nothing.
    ''' </summary>
    Public Function GetHead(ByVal ToolID As String) As IHead
        GetHead = Nothing
        Try
            For Each Head As IHead In _Heads.Values
                For Each Station As IStation In Head.Stations.Values
                    If Station.Tools.ContainsKey(ToolID) Then Return Head
                Next
            Next
        Catch ex As Exception
            'Go on.
        End Try
    End Function

    ''' <summary>
    ''' The tool with this ID in any station of any head, or Nothing.
    ''' </summary>
    Public Function GetTool(ByVal ToolID As String) As ITool
        GetTool = Nothing
        Try
            For Each Head As IHead In _Heads.Values
                For Each Station As IStation In Head.Stations.Values
                    If Station.Tools.ContainsKey(ToolID) Then Return Station.Tools(ToolID)
                Next
            Next
        Catch ex As Exception
            'Go on.
        End Try
    End Function

    ''' <summary>
    ''' Every tool of the machine, keyed and sorted by ToolID.
    ''' </summary>
    Public Function GetTools() As SortedList(Of String, ITool)
        GetTools = New SortedList(Of String, ITool)
        Try
            For Each Head As IHead In _Heads.Values
                For Each Station As IStation In Head.Stations.Values
                    For Each Tool As ITool In Station.Tools.Values
                        GetTools.Add(Tool.ToolID, Tool)
                    Next
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Overridable Sub Write(ByRef Document As Esprit.Document)
        Try
            For Each Head As IHead In _Heads.Values
                Head.Write(Document)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overridable Sub Clear()
        On Error Resume Next
        Dim Head As IHead
        For Each Head In _Heads.Values
            Head.Clear()
        Next Head

        _Heads.Clear()
    End Sub

End Class
