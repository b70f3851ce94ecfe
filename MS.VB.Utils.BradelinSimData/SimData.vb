Imports System.Globalization
Imports System.Xml.Linq

''' <summary>
''' The data file for the outside simulator: the tools, each with its head, station, tip and holder
''' models. Export writes it as XML.
''' </summary>
Public Class SimData

    Private _ToolData As New ToolData

    Public ReadOnly Property ToolData() As ToolData
        Get
            Return _ToolData
        End Get
    End Property

    ''' <summary>
    ''' Writes the tools, in the order they were added, to FileName.
    ''' </summary>
    Public Sub Export(ByVal FileName As String)
        Dim Root As New XElement("SimData")
        Dim Tools As New XElement("Tools")
        For Each Tool As ToolItem In _ToolData.Tools
            Dim ToolElement As New XElement("Tool", _
                New XAttribute("ID", Tool.ToolID), New XAttribute("Head", Tool.HeadID), New XAttribute("Station", Tool.StationID), _
                New XAttribute("X", _Text(Tool.X)), New XAttribute("Y", _Text(Tool.Y)), New XAttribute("Z", _Text(Tool.Z)))
            For Each Holder As HolderItem In Tool.Holders
                ToolElement.Add(New XElement("Holder", _
                    New XAttribute("Name", Holder.Name), New XAttribute("File", Holder.FilePath), _
                    New XAttribute("X", _Text(Holder.X)), New XAttribute("Y", _Text(Holder.Y)), New XAttribute("Z", _Text(Holder.Z)), _
                    New XAttribute("Ux", _Text(Holder.Ux)), New XAttribute("Uy", _Text(Holder.Uy)), New XAttribute("Uz", _Text(Holder.Uz)), _
                    New XAttribute("Vx", _Text(Holder.Vx)), New XAttribute("Vy", _Text(Holder.Vy)), New XAttribute("Vz", _Text(Holder.Vz))))
            Next
            Tools.Add(ToolElement)
        Next
        Root.Add(Tools)
        Root.Save(FileName)
    End Sub

    Private Shared Function _Text(ByVal Value As Double) As String
        Return Value.ToString("R", CultureInfo.InvariantCulture)
    End Function

End Class
