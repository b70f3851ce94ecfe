Namespace MS.ESP.Cmds.RotaryTableUtility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RotaryTableUtility
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblState = New System.Windows.Forms.Label()
        Me.cmdAddRotaryTable = New System.Windows.Forms.Button()
        Me.cmdAddCenter = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(12, 15)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(26, 13)
        Me.lblFile.TabIndex = 0
        Me.lblFile.Text = "File:"
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(48, 12)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(300, 20)
        Me.txtFile.TabIndex = 1
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(354, 10)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(30, 23)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "..."
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(12, 45)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(0, 13)
        Me.lblState.TabIndex = 3
        '
        'cmdAddRotaryTable
        '
        Me.cmdAddRotaryTable.Location = New System.Drawing.Point(12, 70)
        Me.cmdAddRotaryTable.Name = "cmdAddRotaryTable"
        Me.cmdAddRotaryTable.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddRotaryTable.TabIndex = 4
        Me.cmdAddRotaryTable.Text = "Add Rotary Table"
        '
        'cmdAddCenter
        '
        Me.cmdAddCenter.Location = New System.Drawing.Point(128, 70)
        Me.cmdAddCenter.Name = "cmdAddCenter"
        Me.cmdAddCenter.Size = New System.Drawing.Size(80, 23)
        Me.cmdAddCenter.TabIndex = 5
        Me.cmdAddCenter.Text = "Add Center"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(214, 70)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 23)
        Me.cmdDelete.TabIndex = 6
        Me.cmdDelete.Text = "Delete"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(304, 70)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 23)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Close"
        '
        'RotaryTableUtility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(396, 105)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.cmdAddRotaryTable)
        Me.Controls.Add(Me.cmdAddCenter)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RotaryTableUtility"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rotary Table Utility"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblFile As System.Windows.Forms.Label
    Public WithEvents txtFile As System.Windows.Forms.TextBox
    Public WithEvents cmdBrowse As System.Windows.Forms.Button
    Public WithEvents lblState As System.Windows.Forms.Label
    Public WithEvents cmdAddRotaryTable As System.Windows.Forms.Button
    Public WithEvents cmdAddCenter As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
End Class

End Namespace
