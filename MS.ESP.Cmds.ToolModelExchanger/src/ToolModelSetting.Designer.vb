<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolModelSetting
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
        Me.TreeMachine = New System.Windows.Forms.TreeView()
        Me.LabelModel = New System.Windows.Forms.Label()
        Me.TextModelPath = New System.Windows.Forms.TextBox()
        Me.ButtonBrowse = New System.Windows.Forms.Button()
        Me.ButtonAddModel = New System.Windows.Forms.Button()
        Me.ButtonRemoveModel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.LabelAttachPosition = New System.Windows.Forms.Label()
        Me.ComboAttachPosition = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'TreeMachine
        '
        Me.TreeMachine.HideSelection = False
        Me.TreeMachine.Location = New System.Drawing.Point(12, 12)
        Me.TreeMachine.Name = "TreeMachine"
        Me.TreeMachine.Size = New System.Drawing.Size(360, 260)
        Me.TreeMachine.TabIndex = 0
        '
        'LabelModel
        '
        Me.LabelModel.AutoSize = True
        Me.LabelModel.Location = New System.Drawing.Point(12, 284)
        Me.LabelModel.Name = "LabelModel"
        Me.LabelModel.Size = New System.Drawing.Size(100, 13)
        Me.LabelModel.TabIndex = 1
        '
        'TextModelPath
        '
        Me.TextModelPath.Location = New System.Drawing.Point(12, 302)
        Me.TextModelPath.Name = "TextModelPath"
        Me.TextModelPath.Size = New System.Drawing.Size(324, 20)
        Me.TextModelPath.TabIndex = 2
        '
        'ButtonBrowse
        '
        Me.ButtonBrowse.Location = New System.Drawing.Point(342, 300)
        Me.ButtonBrowse.Name = "ButtonBrowse"
        Me.ButtonBrowse.Size = New System.Drawing.Size(30, 23)
        Me.ButtonBrowse.TabIndex = 3
        Me.ButtonBrowse.Text = "..."
        Me.ButtonBrowse.UseVisualStyleBackColor = True
        '
        'ButtonAddModel
        '
        Me.ButtonAddModel.Location = New System.Drawing.Point(12, 330)
        Me.ButtonAddModel.Name = "ButtonAddModel"
        Me.ButtonAddModel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonAddModel.TabIndex = 4
        Me.ButtonAddModel.UseVisualStyleBackColor = True
        '
        'ButtonRemoveModel
        '
        Me.ButtonRemoveModel.Location = New System.Drawing.Point(98, 330)
        Me.ButtonRemoveModel.Name = "ButtonRemoveModel"
        Me.ButtonRemoveModel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonRemoveModel.TabIndex = 5
        Me.ButtonRemoveModel.UseVisualStyleBackColor = True
        '
        'LabelAttachPosition
        '
        Me.LabelAttachPosition.AutoSize = True
        Me.LabelAttachPosition.Location = New System.Drawing.Point(12, 366)
        Me.LabelAttachPosition.Name = "LabelAttachPosition"
        Me.LabelAttachPosition.Size = New System.Drawing.Size(100, 13)
        Me.LabelAttachPosition.TabIndex = 8
        '
        'ComboAttachPosition
        '
        Me.ComboAttachPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAttachPosition.Enabled = False
        Me.ComboAttachPosition.Location = New System.Drawing.Point(12, 384)
        Me.ComboAttachPosition.Name = "ComboAttachPosition"
        Me.ComboAttachPosition.Size = New System.Drawing.Size(166, 21)
        Me.ComboAttachPosition.TabIndex = 9
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(206, 418)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 6
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(292, 418)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 7
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ToolModelSetting
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(384, 453)
        Me.Controls.Add(Me.TreeMachine)
        Me.Controls.Add(Me.LabelModel)
        Me.Controls.Add(Me.TextModelPath)
        Me.Controls.Add(Me.ButtonBrowse)
        Me.Controls.Add(Me.ButtonAddModel)
        Me.Controls.Add(Me.ButtonRemoveModel)
        Me.Controls.Add(Me.LabelAttachPosition)
        Me.Controls.Add(Me.ComboAttachPosition)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ToolModelSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TreeMachine As System.Windows.Forms.TreeView
    Friend WithEvents LabelModel As System.Windows.Forms.Label
    Friend WithEvents TextModelPath As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBrowse As System.Windows.Forms.Button
    Friend WithEvents ButtonAddModel As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveModel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelAttachPosition As System.Windows.Forms.Label
    Friend WithEvents ComboAttachPosition As System.Windows.Forms.ComboBox
End Class
