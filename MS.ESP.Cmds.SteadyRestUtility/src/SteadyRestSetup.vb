Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Lists the steady rests of the machine setup (checked), then those of the steady rest files in
''' a folder by file name (unchecked; a file's steady rest replaces the setup's one of its name).
''' OK writes the checked ones, in the list's order, into the machine setup; Cancel leaves it.
''' </summary>
Public Class SteadyRestSetup

#Region "Declarations"
    Private _Command As Command
    Private _FolderPath As String
#End Region

#Region "Constructor"
    Public Sub New(ByRef Command As Command, ByVal FolderPath As String)
        InitializeComponent()
        _Command = Command
        _FolderPath = FolderPath
    End Sub
#End Region

#Region "Events"
    Private Sub SteadyRestSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SteadyRest As ISteadyRest = Nothing
        Dim InSetup As List(Of String)
        Dim FilePaths As String()
        Try
            _Command.Clear()
            _Command.ReadESPRITSteadyRests()
            InSetup = New List(Of String)(_Command.SteadyRests.Keys)
        Catch ex As Exception
            MessageBox.Show(My.Resources.TXT_MACHINESETUP_MESSAGE4 & vbCrLf & ex.Message, Me.Text)
            Return
        End Try

        If Directory.Exists(_FolderPath) Then
            FilePaths = Directory.GetFiles(_FolderPath, "*.xml")
            Array.Sort(FilePaths, StringComparer.OrdinalIgnoreCase)
            For Each FilePath As String In FilePaths
                Try
                    _Command.ReadXMLSteadyRest(FilePath, SteadyRest)
                    _Command.AddSteadyRest(SteadyRest)
                Catch ex As Exception
                    MessageBox.Show(My.Resources.TXT_MACHINESETUP_MESSAGE5 & vbCrLf & FilePath, Me.Text)
                End Try
            Next
        End If

        LstSteadyRest.Items.Clear()
        For Each Name As String In _Command.SteadyRests.Keys
            LstSteadyRest.Items.Add(Name, LstSteadyRest.ImageIndex).Checked = InSetup.Contains(Name)
        Next
    End Sub

    Private Sub LstSteadyRest_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSteadyRest.SelectedIndexChanged
        If LstSteadyRest.SelectedItems.Count = 0 Then Return
        ' The frame shows the type of the selected steady rest.
        RadioOnTurret.Checked = TypeOf _Command.SteadyRests.Item(LstSteadyRest.SelectedItems(0).Text) Is OnTurretSteadyRest
    End Sub

    Private Sub cmdSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        For Each Item As ListViewItem In LstSteadyRest.Items
            Item.Checked = True
        Next
    End Sub

    Private Sub cmdDeSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeSelectAll.Click
        For Each Item As ListViewItem In LstSteadyRest.Items
            Item.Checked = False
        Next
    End Sub

    Private Sub CmdContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdContinue.Click
        Dim Order As New List(Of String)
        Try
            For Each Item As ListViewItem In LstSteadyRest.Items
                If Item.Checked Then
                    Order.Add(Item.Text)
                End If
            Next
            _Command.WriteESPRITSteadyRests(Order)
            ' The unchecked ones go only once the write has succeeded, so a failed OK keeps them.
            For Each Item As ListViewItem In LstSteadyRest.Items
                If Not Item.Checked Then
                    _Command.DeleteSteadyRest(Item.Text)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(My.Resources.TXT_MACHINESETUP_MESSAGE6 & vbCrLf & ex.Message, Me.Text)
            Return
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        _Command.Clear()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

End Class
