Imports System.Windows.Forms

Imports MS.ESP.Utils.ExMachineDefinition

''' <summary>
''' The tool model settings dialog. It lists the machine's heads, their stations with each
''' station's holder model, and the tools in them. The selected station's holder model can be
''' replaced by an STL file (its side-car XML beside it gives the position and tool attach
''' positions) or removed; OK writes the machine back into the document.
''' </summary>
Public Class ToolModelSetting

#Region "Variable"
    Protected _Command As Command
#End Region

#Region "Function"
    ''' <summary>
    ''' Reads the machine from the command's document and fills the list.
    ''' </summary>
    Public Sub Initialize(ByRef Command As Command)
        _Command = Command
        Text = My.Resources.TXT_TOOLMODELEXCHANGER_NAME
        LabelModel.Text = My.Resources.TXT_TOOLMODELEXCHANGER_MODEL
        ButtonAddModel.Text = My.Resources.TXT_TOOLMODELEXCHANGER_ADD
        ButtonRemoveModel.Text = My.Resources.TXT_TOOLMODELEXCHANGER_REMOVE
        ButtonOK.Text = My.Resources.TXT_TOOLMODELEXCHANGER_OK
        ButtonCancel.Text = My.Resources.TXT_TOOLMODELEXCHANGER_CANCEL

        _Command.ReadESPRIT()
        _FillTree()
    End Sub

    Private Sub _FillTree()
        TreeMachine.BeginUpdate()
        TreeMachine.Nodes.Clear()
        For Each Head As IHead In _Command.Machine.Heads.Values
            Dim HeadNode As TreeNode = TreeMachine.Nodes.Add(My.Resources.TXT_TOOLMODELEXCHANGER_HEAD & " " & Head.HeadID.ToString)
            HeadNode.Tag = Head
            For Each Station As IStation In Head.Stations.Values
                Dim StationNode As TreeNode = HeadNode.Nodes.Add(_GetStationText(Station))
                StationNode.Tag = Station
                For Each Tool As ITool In Station.Tools.Values
                    StationNode.Nodes.Add(Tool.ToolID).Tag = Tool
                Next
            Next
        Next
        TreeMachine.ExpandAll()
        TreeMachine.EndUpdate()
    End Sub

    Private Function _GetStationText(ByVal Station As IStation) As String
        Dim ModelName As String = My.Resources.TXT_TOOLMODELEXCHANGER_NOMODEL
        If Not Station.Model Is Nothing Then ModelName = Station.Model.Name
        Return My.Resources.TXT_TOOLMODELEXCHANGER_STATION & " " & Station.StationID.ToString & " " & Station.Name & ": " & ModelName
    End Function

    ''' <summary>
    ''' The node of the selected station, or of the station of the selected tool; Nothing when a
    ''' head or nothing is selected.
    ''' </summary>
    Private Function _GetSelectedStationNode() As TreeNode
        Dim Node As TreeNode = TreeMachine.SelectedNode
        If Node Is Nothing Then Return Nothing
        If TypeOf Node.Tag Is ITool Then Node = Node.Parent
        If TypeOf Node.Tag Is IStation Then Return Node
        Return Nothing
    End Function

    Private Sub ButtonBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonBrowse.Click
        Using Dialog As New OpenFileDialog
            Dialog.Filter = "STL (*.stl)|*.stl"
            If Dialog.ShowDialog(Me) = DialogResult.OK Then TextModelPath.Text = Dialog.FileName
        End Using
    End Sub

    ''' <summary>
    ''' A model that cannot be read leaves the station without a model and says why.
    ''' </summary>
    Private Sub ButtonAddModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddModel.Click
        Dim Node As TreeNode = _GetSelectedStationNode()
        If Node Is Nothing OrElse TextModelPath.Text = "" Then Exit Sub
        Dim Station As IStation = CType(Node.Tag, IStation)
        Try
            Station.AddModel(TextModelPath.Text)
            Station.UpdateToolAttachedPoints()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Node.Text = _GetStationText(Station)
    End Sub

    Private Sub ButtonRemoveModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveModel.Click
        Dim Node As TreeNode = _GetSelectedStationNode()
        If Node Is Nothing Then Exit Sub
        Dim Station As IStation = CType(Node.Tag, IStation)
        Station.DeleteModel()
        Node.Text = _GetStationText(Station)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        Try
            _Command.WriteESPRIT()
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ToolModelSetting_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        _Command.Clear()
    End Sub
#End Region

End Class
