' Exports the tool data of the current document's machine to a .dat file chosen by the user. The
' Set and Is overrides fill inherited fields with the command's caption, tips, bitmap paths and
' enabling flags. OnCommand asks GetFileName for a target path and builds one SimData. It then
' lets every tool of the machine write into that SimData's ToolData, exports it once, and reports
' success or failure in a message box.
Imports System.Windows.Forms
Imports MS.ESP.Utils.ExMachineDefinition
Imports MS.VB.Utils.BradelinSimData
Public Class Command
    Inherits Templates.ICommand
    Public Sub New(ByRef Connect As MS.ESP.Templates.IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub
    Protected Overrides Sub SetName()
        _Name = My.Resources.TXT_SIMDATATRANSPORTATION_NAME
    End Sub
    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.TXT_SIMDATATRANSPORTATION_SCREENTIP
    End Sub
    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.TXT_SIMDATATRANSPORTATION_HELPSTRING
    End Sub
    Protected Overrides Sub SetLargeBitmapFileName()
        ' The bitmap is expected beside the executing assembly, so the result is that assembly's
        ' folder joined with SimDataTransportation_32.bmp.
        _LargeBitmapFileName = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        _LargeBitmapFileName = System.IO.Path.Combine(_LargeBitmapFileName, "SimDataTransportation_32.bmp")

    End Sub
    Protected Overrides Sub SetSmallBitmapFileName()
        _SmallBitmapFileName = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        _SmallBitmapFileName = System.IO.Path.Combine(_SmallBitmapFileName, "SimDataTransportation_16.bmp")
    End Sub
    Protected Overrides Sub IsDisableWithoutDocument()
        _IsDisableWithoutDocument = True
    End Sub
    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = True
    End Sub
    Protected Overrides Sub IsEnabledOnMillMachining()
        _IsEnabledOnMillMachining = True
    End Sub
    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub

    Protected Overrides Sub OnCommand()
        Dim FileName As String = ""
        Try
            FileName = Me.GetFileName
            ' An empty path or Nothing (Len gives 0 for both) means the dialog was cancelled or
            ' failed, so the command ends without any message.
            If Len(FileName) = 0 Then Return
            Dim oSimData As New SimData
            Dim oMachine As IMachine = Nothing
            oMachine = IMachine.Create(_Document)
            Dim Tools As SortedList(Of String, ITool) = oMachine.GetTools()
            ' All tools fill the same ToolData in the list's key order, and that data is exported
            ' only after the loop.
            For Each oTool As ITool In Tools.Values
                oTool.SetBradelinTools(oSimData.ToolData)
            Next
            oSimData.Export(FileName)
            MessageBox.Show(My.Resources.TXT_SIMDATATRANSPORTATION_MSG01, My.Resources.TXT_SIMDATATRANSPORTATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' An exception whose message is empty produces no dialog.
            If ex.Message <> "" Then
                MessageBox.Show(My.Resources.TXT_SIMDATATRANSPORTATION_MSG02 + vbLf + ex.Message, My.Resources.TXT_SIMDATATRANSPORTATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or Nothing on cancel or if building or showing the dialog throws.
    ''' </summary>
    Public Function GetFileName() As String
        Dim oDlg As SaveFileDialog
        Try
            oDlg = New SaveFileDialog
            With oDlg
                ' The start folder is set only when the document exists as a file on disk.
                If System.IO.File.Exists(_Document.FileName) Then
                    .InitialDirectory = System.IO.Path.GetDirectoryName(_Document.FileName)
                End If
                ' A document named Part1.abc proposes Part1.dat.
                .FileName = System.IO.Path.GetFileNameWithoutExtension(_Document.Name) & ".dat"
                .Filter = MS.VB.Utils.CommonResources.Captions.TXT_COMMON_TOOL & "(*.dat)|*.dat"
                ' If the user types a name without an extension, .dat is appended.
                .AddExtension = True
            End With
            If oDlg.ShowDialog() <> DialogResult.OK Then Return Nothing
            Return oDlg.FileName
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

End Class
