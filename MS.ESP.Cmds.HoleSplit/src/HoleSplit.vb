Imports System.Windows.Forms

''' <summary>
''' Splits a hole feature in two. Its points are listed by number, all in set 1 at first; the user
''' moves points between the two sets, and Split keeps set 1 in the feature and puts set 2 into a
''' copy of it. Selecting in a list shows that set's points in the group.
''' </summary>
Public Class HoleSplit

#Region "Declarations"
    Private _Command As Command
    Private _PTop As Esprit.FeaturePtop
#End Region

#Region "Initialize"
    ''' <summary>
    ''' Takes the pre-selected hole feature or asks for one (a cancelled pick lists nothing).
    ''' </summary>
    Public Sub Initialize(ByRef Command As Command)
        _Command = Command
        Me.Text = My.Resources.Resources.TXT_HOLESPLIT_NAME
        _Command.GetPreSelectedPTop(_PTop)
        If _PTop Is Nothing Then _Command.GetPTop(_PTop)
        _ListPoints()
    End Sub
#End Region

#Region "Events"
    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        _PTop = Nothing
        _Command.GetPTop(_PTop)
        _ListPoints()
    End Sub

    Private Sub LstSet1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSet1.SelectedIndexChanged
        _ShowSet(LstSet1)
    End Sub

    Private Sub LstSet2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSet2.SelectedIndexChanged
        _ShowSet(LstSet2)
    End Sub

    Private Sub cmdToSet2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdToSet2.Click
        _Move(LstSet1, LstSet2)
    End Sub

    Private Sub cmdToSet1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdToSet1.Click
        _Move(LstSet2, LstSet1)
    End Sub

    Private Sub cmdSplit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSplit.Click
        Try
            _Command.Divide(_PTop, _Indexes(LstSet1), _Indexes(LstSet2))
            _ListPoints()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
#End Region

#Region "Private"
    ''' <summary>
    ''' Lists every point of the feature in set 1.
    ''' </summary>
    Private Sub _ListPoints()
        LstSet1.Items.Clear()
        LstSet2.Items.Clear()
        LblFeature.Text = ""
        If Not _PTop Is Nothing Then
            LblFeature.Text = _PTop.Name
            For Index As Integer = 1 To _PTop.Count
                LstSet1.Items.Add(Index)
            Next
        End If
        _SetEnabled()
    End Sub

    ''' <summary>
    ''' Moves the selected point numbers to the other set, which stays in order, and shows it.
    ''' </summary>
    Private Sub _Move(ByVal Source As ListBox, ByVal Target As ListBox)
        Dim Indexes As List(Of Integer) = _Indexes(Target)
        For Each Index As Integer In Source.SelectedItems.Cast(Of Integer)().ToList()
            Source.Items.Remove(Index)
            Indexes.Add(Index)
        Next
        Indexes.Sort()
        Target.Items.Clear()
        For Each Index As Integer In Indexes
            Target.Items.Add(Index)
        Next
        _SetEnabled()
        _ShowSet(Target)
    End Sub

    Private Sub _ShowSet(ByVal List As ListBox)
        If _PTop Is Nothing Then Return
        _Command.RefleshGroup(_PTop, _Indexes(List))
    End Sub

    Private Function _Indexes(ByVal List As ListBox) As List(Of Integer)
        Return List.Items.Cast(Of Integer)().ToList()
    End Function

    ''' <summary>
    ''' Split needs a point in each set.
    ''' </summary>
    Private Sub _SetEnabled()
        cmdSplit.Enabled = LstSet1.Items.Count > 0 AndAlso LstSet2.Items.Count > 0
    End Sub
#End Region

End Class
