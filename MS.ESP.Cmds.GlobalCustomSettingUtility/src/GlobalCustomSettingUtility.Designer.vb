<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GlobalCustomSettingUtility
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
    Me.SettingsTable = New System.Windows.Forms.TableLayoutPanel
    Me.ButtonPanel = New System.Windows.Forms.FlowLayoutPanel
    Me.Cancel_Button = New System.Windows.Forms.Button
    Me.OK_Button = New System.Windows.Forms.Button
    Me.ButtonPanel.SuspendLayout()
    Me.SuspendLayout()
    '
    'SettingsTable
    '
    Me.SettingsTable.AutoSize = True
    Me.SettingsTable.ColumnCount = 2
    Me.SettingsTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
    Me.SettingsTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
    Me.SettingsTable.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SettingsTable.Location = New System.Drawing.Point(0, 0)
    Me.SettingsTable.Name = "SettingsTable"
    Me.SettingsTable.Padding = New System.Windows.Forms.Padding(8)
    Me.SettingsTable.TabIndex = 0
    '
    'ButtonPanel
    '
    Me.ButtonPanel.AutoSize = True
    Me.ButtonPanel.Controls.Add(Me.Cancel_Button)
    Me.ButtonPanel.Controls.Add(Me.OK_Button)
    Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.ButtonPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
    Me.ButtonPanel.Name = "ButtonPanel"
    Me.ButtonPanel.Padding = New System.Windows.Forms.Padding(8)
    Me.ButtonPanel.TabIndex = 1
    '
    'Cancel_Button
    '
    Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel_Button.Name = "Cancel_Button"
    Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
    Me.Cancel_Button.TabIndex = 1
    Me.Cancel_Button.Text = "Cancel"
    '
    'OK_Button
    '
    Me.OK_Button.Name = "OK_Button"
    Me.OK_Button.Size = New System.Drawing.Size(75, 23)
    Me.OK_Button.TabIndex = 0
    Me.OK_Button.Text = "OK"
    '
    'GlobalCustomSettingUtility
    '
    Me.AcceptButton = Me.OK_Button
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CancelButton = Me.Cancel_Button
    Me.Controls.Add(Me.SettingsTable)
    Me.Controls.Add(Me.ButtonPanel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "GlobalCustomSettingUtility"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.ButtonPanel.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents SettingsTable As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents ButtonPanel As System.Windows.Forms.FlowLayoutPanel
  Friend WithEvents OK_Button As System.Windows.Forms.Button
  Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
