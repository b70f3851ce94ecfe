Imports System.Windows.Forms

''' <summary>
''' Lists the machine types (the one of the document's post first selected) and the templates of the
''' selected type, with the park, bar feed and cut-off tools of the document; a template's tools are
''' selected when it is. Add applies the selected template with the selected tools to the document
''' and closes the dialog.
''' </summary>
Public Class PartTransfer

#Region "Declarations"
    ''' <summary>
    ''' Assigned in Initialize before anything else; every event handler goes through it.
    ''' </summary>
    Private _Command As Command
#End Region

#Region "Public Methods"
    Public Sub Initialize(ByRef Command As Command)
        Dim MachineTypes As List(Of String) = Nothing
        Dim MachineType As String

        ' Set before the combo boxes are filled: selecting the first cut-off tool raises
        ' cboCutOffTool_SelectedIndexChanged, which already calls the command.
        _Command = Command

        ' The three tool lists are filled before the machine type is selected, so the template
        ' selection that follows can find a template's tools in them through _Select.
        _Fill(cboParkTool, AddressOf _Command.GetParkToolList)
        _Fill(cboBarFeedTool, AddressOf _Command.GetBarFeedToolList)
        _Fill(cboCutOffTool, AddressOf _Command.GetCutOffToolList)
        txtStartPosition.Text = CStr(_Command.GetStartPositionZ())
        txtStockLength.Text = CStr(_Command.GetPartStockLength())

        _Command.GetMachineTypeList(MachineTypes)
        cboMachineType.Items.Clear()
        For Each MachineType In MachineTypes
            cboMachineType.Items.Add(MachineType)
        Next

        ' Selecting an item raises cboMachineType_SelectedIndexChanged, which lists the templates
        ' and selects the first one. If the document's machine type is not listed, the first type
        ' is used; with no types, nothing is selected and the template list stays empty.
        MachineType = _Command.GetMachineType()
        If cboMachineType.Items.Contains(MachineType) Then
            cboMachineType.SelectedItem = MachineType
        ElseIf cboMachineType.Items.Count > 0 Then
            cboMachineType.SelectedIndex = 0
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub cboMachineType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMachineType.SelectedIndexChanged
        lstTemplates.Items.Clear()
        Try
            ' On failure the message is shown, but the template list is still filled from whatever
            ' Templates holds afterwards.
            _Command.SetTemplates(CStr(cboMachineType.SelectedItem))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try

        For Each Name As String In _Command.Templates.Keys
            lstTemplates.Items.Add(Name)
        Next
        ' Selecting the first template raises lstTemplates_SelectedIndexChanged, which selects
        ' that template's tools.
        If lstTemplates.Items.Count > 0 Then lstTemplates.SelectedIndex = 0
    End Sub

    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        If lstTemplates.SelectedItem Is Nothing Then Return

        ' Each sub process selects only the tools of the operations it has. If two sub processes
        ' have the same kind of operation, the later one's tool wins.
        For Each SubProcess As ISubProcess In _Command.Templates.Item(CStr(lstTemplates.SelectedItem)).SubProcesses.Values
            If SubProcess.Park IsNot Nothing Then _Select(cboParkTool, SubProcess.Park.ToolID)
            If SubProcess.BarFeed IsNot Nothing Then _Select(cboBarFeedTool, SubProcess.BarFeed.ToolID)
            If SubProcess.CutOff IsNot Nothing Then _Select(cboCutOffTool, SubProcess.CutOff.ToolID)
        Next
    End Sub

    Private Sub cboCutOffTool_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCutOffTool.SelectedIndexChanged
        txtCutOffWidth.Text = CStr(_Command.GetCutOffWidth(CStr(cboCutOffTool.SelectedItem)))
        txtCutOffRadius.Text = CStr(_Command.GetCutOffToolRadius(CStr(cboCutOffTool.SelectedItem)))
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If lstTemplates.SelectedItem Is Nothing Then Return

        Try
            ' The chosen tools are written into the command's template objects, replacing the IDs
            ' read from the file. A combo box with no selection leaves the template's own tool ID.
            For Each SubProcess As ISubProcess In _Command.Templates.Item(CStr(lstTemplates.SelectedItem)).SubProcesses.Values
                If SubProcess.Park IsNot Nothing AndAlso cboParkTool.SelectedItem IsNot Nothing Then SubProcess.Park.ToolID = CStr(cboParkTool.SelectedItem)
                If SubProcess.BarFeed IsNot Nothing AndAlso cboBarFeedTool.SelectedItem IsNot Nothing Then SubProcess.BarFeed.ToolID = CStr(cboBarFeedTool.SelectedItem)
                If SubProcess.CutOff IsNot Nothing AndAlso cboCutOffTool.SelectedItem IsNot Nothing Then SubProcess.CutOff.ToolID = CStr(cboCutOffTool.SelectedItem)
            Next

            _Command.Add(CStr(lstTemplates.SelectedItem))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
            ' After an error the dialog stays open with its selections, so the user can retry.
            Return
        End Try

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Matches the command's tool list methods: the list is handed back through ByRef.
    ''' </summary>
    Private Delegate Sub GetToolList(ByRef ToolList As List(Of String))

    Private Sub _Fill(ByVal Combo As ComboBox, ByVal GetList As GetToolList)
        Dim ToolList As List(Of String) = Nothing

        ' ToolList starts as Nothing; the callee supplies the list through the ByRef parameter.
        GetList(ToolList)
        Combo.Items.Clear()
        For Each ToolID As String In ToolList
            Combo.Items.Add(ToolID)
        Next
        If Combo.Items.Count > 0 Then Combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Selects the tool when the list holds it; otherwise the selection stays.
    ''' </summary>
    Private Sub _Select(ByVal Combo As ComboBox, ByVal ToolID As String)
        ' If the template names a tool the document lacks, the combo box keeps its current tool.
        If Combo.Items.Contains(ToolID) Then Combo.SelectedItem = ToolID
    End Sub
#End Region

End Class
