<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HoleSplit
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
        Me.LblFeature = New System.Windows.Forms.Label()
        Me.cmdSelect = New System.Windows.Forms.Button()
        Me.LblSet1 = New System.Windows.Forms.Label()
        Me.LblSet2 = New System.Windows.Forms.Label()
        Me.LstSet1 = New System.Windows.Forms.ListBox()
        Me.LstSet2 = New System.Windows.Forms.ListBox()
        Me.cmdToSet2 = New System.Windows.Forms.Button()
        Me.cmdToSet1 = New System.Windows.Forms.Button()
        Me.cmdSplit = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblFeature
        '
        Me.LblFeature.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblFeature.Location = New System.Drawing.Point(12, 12)
        Me.LblFeature.Name = "LblFeature"
        Me.LblFeature.Size = New System.Drawing.Size(180, 23)
        Me.LblFeature.TabIndex = 0
        '
        'cmdSelect
        '
        Me.cmdSelect.Location = New System.Drawing.Point(198, 12)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(94, 23)
        Me.cmdSelect.TabIndex = 1
        Me.cmdSelect.Text = "Select..."
        '
        'LblSet1
        '
        Me.LblSet1.Location = New System.Drawing.Point(12, 44)
        Me.LblSet1.Name = "LblSet1"
        Me.LblSet1.Size = New System.Drawing.Size(110, 16)
        Me.LblSet1.TabIndex = 2
        Me.LblSet1.Text = "Set 1 (feature)"
        '
        'LblSet2
        '
        Me.LblSet2.Location = New System.Drawing.Point(182, 44)
        Me.LblSet2.Name = "LblSet2"
        Me.LblSet2.Size = New System.Drawing.Size(110, 16)
        Me.LblSet2.TabIndex = 3
        Me.LblSet2.Text = "Set 2 (copy)"
        '
        'LstSet1
        '
        Me.LstSet1.Location = New System.Drawing.Point(12, 62)
        Me.LstSet1.Name = "LstSet1"
        Me.LstSet1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstSet1.Size = New System.Drawing.Size(110, 160)
        Me.LstSet1.TabIndex = 4
        '
        'LstSet2
        '
        Me.LstSet2.Location = New System.Drawing.Point(182, 62)
        Me.LstSet2.Name = "LstSet2"
        Me.LstSet2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstSet2.Size = New System.Drawing.Size(110, 160)
        Me.LstSet2.TabIndex = 7
        '
        'cmdToSet2
        '
        Me.cmdToSet2.Location = New System.Drawing.Point(130, 100)
        Me.cmdToSet2.Name = "cmdToSet2"
        Me.cmdToSet2.Size = New System.Drawing.Size(44, 23)
        Me.cmdToSet2.TabIndex = 5
        Me.cmdToSet2.Text = ">>"
        '
        'cmdToSet1
        '
        Me.cmdToSet1.Location = New System.Drawing.Point(130, 140)
        Me.cmdToSet1.Name = "cmdToSet1"
        Me.cmdToSet1.Size = New System.Drawing.Size(44, 23)
        Me.cmdToSet1.TabIndex = 6
        Me.cmdToSet1.Text = "<<"
        '
        'cmdSplit
        '
        Me.cmdSplit.Location = New System.Drawing.Point(118, 234)
        Me.cmdSplit.Name = "cmdSplit"
        Me.cmdSplit.Size = New System.Drawing.Size(84, 25)
        Me.cmdSplit.TabIndex = 8
        Me.cmdSplit.Text = "Split"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(208, 234)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(84, 25)
        Me.cmdClose.TabIndex = 9
        Me.cmdClose.Text = "Close"
        '
        'HoleSplit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(304, 271)
        Me.Controls.Add(Me.LblFeature)
        Me.Controls.Add(Me.cmdSelect)
        Me.Controls.Add(Me.LblSet1)
        Me.Controls.Add(Me.LblSet2)
        Me.Controls.Add(Me.LstSet1)
        Me.Controls.Add(Me.cmdToSet2)
        Me.Controls.Add(Me.cmdToSet1)
        Me.Controls.Add(Me.LstSet2)
        Me.Controls.Add(Me.cmdSplit)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HoleSplit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hole Split"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents LblFeature As System.Windows.Forms.Label
    Public WithEvents cmdSelect As System.Windows.Forms.Button
    Public WithEvents LblSet1 As System.Windows.Forms.Label
    Public WithEvents LblSet2 As System.Windows.Forms.Label
    Public WithEvents LstSet1 As System.Windows.Forms.ListBox
    Public WithEvents LstSet2 As System.Windows.Forms.ListBox
    Public WithEvents cmdToSet2 As System.Windows.Forms.Button
    Public WithEvents cmdToSet1 As System.Windows.Forms.Button
    Public WithEvents cmdSplit As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
End Class
