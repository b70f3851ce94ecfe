Imports System.Windows.Forms

Namespace MS.ESP.Cmds.RotaryTableUtility

''' <summary>
''' The command's dialog: a rotary table or center file (an XML file, see RotaryTable) is added to
''' the document's custom table, or the rotary table there is deleted. A table is added only while
''' the document has none; a center and Delete need one.
''' </summary>
Public Class RotaryTableUtility

#Region " Fields "
    Private _Command As Command
#End Region

#Region " Methods "

    ''' <summary>
    ''' Shows the dialog over the command until it is closed.
    ''' </summary>
    Public Sub Initialize(ByRef Command As Command)
        _Command = Command
        Me.ShowDialog()
    End Sub

    Private Sub _ShowState()
        Dim IsExisting As Boolean = _Command.Exists()
        If IsExisting Then
            lblState.Text = "The machine setup has a rotary table."
        Else
            lblState.Text = "The machine setup has no rotary table."
        End If
        cmdAddRotaryTable.Enabled = Not IsExisting
        cmdAddCenter.Enabled = IsExisting
        cmdDelete.Enabled = IsExisting
    End Sub

    Private Sub _ShowError(ByVal ex As Exception)
        MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region

#Region " Events "

    Private Sub RotaryTableUtility_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _ShowState()
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Using Dialog As New OpenFileDialog
            Dialog.Filter = "XML files (*.xml)|*.xml"
            Dialog.InitialDirectory = MS.ESP.Utils.PathUtilities.PathUtilities.GetDataFolder("RotaryTable")
            If Dialog.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = Dialog.FileName
        End Using
    End Sub

    Private Sub cmdAddRotaryTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddRotaryTable.Click
        Try
            _Command.Clear()
            _Command.ReadXML(txtFile.Text)
            _Command.AddRotaryTable()
        Catch ex As Exception
            _ShowError(ex)
        End Try
        _ShowState()
    End Sub

    Private Sub cmdAddCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddCenter.Click
        Try
            _Command.Clear()
            _Command.ReadCenterXML(txtFile.Text)
            _Command.AddCenter()
        Catch ex As Exception
            _ShowError(ex)
        End Try
        _ShowState()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            _Command.Delete()
        Catch ex As Exception
            _ShowError(ex)
        End Try
        _ShowState()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

#End Region

End Class

End Namespace
