Imports System.Windows.Forms

Imports MS.ESP.Utils.ExMachineDefinition

''' <summary>
''' The tool model settings dialog. It lists the machine's heads, their stations with each
''' station's holder model, and the tools in them with their components. The selected station's
''' holder model can be replaced by an STL file (its side-car XML beside it gives the position and
''' tool attach positions) or removed; so can the selected tool's holder, and the tool's attach
''' position is chosen from its station's. OK writes the machine back into the document and the
''' USER folder.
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
        LabelAttachPosition.Text = My.Resources.TXT_TOOLMODELEXCHANGER_ATTACHPOSITION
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
                    Dim ToolNode As TreeNode = StationNode.Nodes.Add(Tool.ToolID)
                    ToolNode.Tag = Tool
                    _FillToolNode(ToolNode)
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

    Private Sub _FillToolNode(ByVal ToolNode As TreeNode)
        ToolNode.Nodes.Clear()
        For Each Component As IToolComponent In CType(ToolNode.Tag, ITool).ToolComponents
            ToolNode.Nodes.Add(Component.Name).Tag = Component
        Next
        ToolNode.Expand()
    End Sub

    ''' <summary>
    ''' The node of the selected station or tool, or of the tool of the selected component;
    ''' Nothing when a head or nothing is selected.
    ''' </summary>
    Private Function _GetSelectedNode() As TreeNode
        Dim Node As TreeNode = TreeMachine.SelectedNode
        If Node Is Nothing Then Return Nothing
        If TypeOf Node.Tag Is IToolComponent Then Node = Node.Parent
        If TypeOf Node.Tag Is IStation OrElse TypeOf Node.Tag Is ITool Then Return Node
        Return Nothing
    End Function

    ''' <summary>
    ''' A selected tool offers its station's tool attach positions ("" is the station's origin).
    ''' </summary>
    Private Sub TreeMachine_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeMachine.AfterSelect
        ComboAttachPosition.Items.Clear()
        ComboAttachPosition.Enabled = TypeOf e.Node.Tag Is ITool
        If Not ComboAttachPosition.Enabled Then Exit Sub
        ComboAttachPosition.Items.Add("")
        For Each Name As String In CType(e.Node.Parent.Tag, IStation).ToolAttachPositions.Keys
            ComboAttachPosition.Items.Add(Name)
        Next
        ComboAttachPosition.SelectedItem = CType(e.Node.Tag, ITool).ToolAttachPositionName
    End Sub

    Private Sub ComboAttachPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboAttachPosition.SelectedIndexChanged
        Dim Node As TreeNode = TreeMachine.SelectedNode
        If Node Is Nothing OrElse ComboAttachPosition.SelectedIndex < 0 OrElse Not TypeOf Node.Tag Is ITool Then Exit Sub
        CType(Node.Tag, ITool).ToolAttachPositionName = CStr(ComboAttachPosition.SelectedItem)
    End Sub

    Private Sub ButtonBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonBrowse.Click
        Using Dialog As New OpenFileDialog
            Dialog.Filter = "STL (*.stl)|*.stl"
            If Dialog.ShowDialog(Me) = DialogResult.OK Then TextModelPath.Text = Dialog.FileName
        End Using
    End Sub

    ''' <summary>
    ''' A model that cannot be read leaves the station without a model and says why; a tool
    ''' keeps its components then.
    ''' </summary>
    Private Sub ButtonAddModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddModel.Click
        Dim Node As TreeNode = _GetSelectedNode()
        If Node Is Nothing OrElse TextModelPath.Text = "" Then Exit Sub
        Try
            If TypeOf Node.Tag Is ITool Then
                _AddToolHolder(CType(Node.Tag, ITool))
            Else
                CType(Node.Tag, IStation).AddModel(TextModelPath.Text)
                CType(Node.Tag, IStation).UpdateToolAttachedPoints()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        _UpdateNode(Node)
    End Sub

    ''' <summary>
    ''' The tool's components become a holder from the STL and, where the tool length asks for
    ''' one, the offset from the holder to the tool tip.
    ''' </summary>
    Private Sub _AddToolHolder(ByVal Tool As ITool)
        Dim Holder As New ToolHolder(_Command.Machine, Tool, TextModelPath.Text)
        Dim Offset As New ToolOffset(_Command.Machine, Tool)
        Tool.ToolComponents.Clear()
        Tool.ToolComponents.Add(Holder)
        If Offset.NextAttachPosition.Z <> 0 Then Tool.ToolComponents.Add(Offset)
    End Sub

    Private Sub ButtonRemoveModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveModel.Click
        Dim Node As TreeNode = _GetSelectedNode()
        If Node Is Nothing Then Exit Sub
        If TypeOf Node.Tag Is ITool Then
            CType(Node.Tag, ITool).ToolComponents.Clear()
        Else
            CType(Node.Tag, IStation).DeleteModel()
        End If
        _UpdateNode(Node)
    End Sub

    Private Sub _UpdateNode(ByVal Node As TreeNode)
        If TypeOf Node.Tag Is ITool Then
            _FillToolNode(Node)
        Else
            Node.Text = _GetStationText(CType(Node.Tag, IStation))
        End If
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
