<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SteadyRestSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SteadyRestSetup))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTipManager = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FrameType = New System.Windows.Forms.GroupBox()
        Me.RadioOnTurret = New MS.VB.Utils.FormControls.RadioButton()
        Me.LstSteadyRest = New MS.VB.Utils.FormControls.ListView()
        Me.cmdDeSelectAll = New MS.VB.Utils.FormControls.Button()
        Me.cmdSelectAll = New MS.VB.Utils.FormControls.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdCancel = New MS.VB.Utils.FormControls.Button()
        Me.CmdContinue = New MS.VB.Utils.FormControls.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New MS.VB.Utils.FormControls.RadioButton()
        Me.RadioButton4 = New MS.VB.Utils.FormControls.RadioButton()
        Me.RadioButton3 = New MS.VB.Utils.FormControls.RadioButton()
        Me.RadioButton2 = New MS.VB.Utils.FormControls.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.FrameType.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Panel1.Location = New System.Drawing.Point(-4, -3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(464, 9)
        Me.Panel1.TabIndex = 12
        '
        'FrameType
        '
        Me.FrameType.BackColor = System.Drawing.Color.Transparent
        Me.FrameType.Controls.Add(Me.RadioOnTurret)
        Me.FrameType.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FrameType.Location = New System.Drawing.Point(10, 12)
        Me.FrameType.Name = "FrameType"
        Me.FrameType.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameType.Size = New System.Drawing.Size(438, 35)
        Me.FrameType.TabIndex = 13
        Me.FrameType.TabStop = False
        '
        'RadioOnTurret
        '
        Me.RadioOnTurret.BackColor = System.Drawing.Color.Transparent
        Me.RadioOnTurret.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioOnTurret.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioOnTurret.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioOnTurret.Location = New System.Drawing.Point(165, 10)
        Me.RadioOnTurret.Name = "RadioOnTurret"
        Me.RadioOnTurret.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioOnTurret.Size = New System.Drawing.Size(80, 23)
        Me.RadioOnTurret.TabIndex = 0
        Me.RadioOnTurret.TabStop = True
        Me.RadioOnTurret.Text = "On Turret"
        Me.RadioOnTurret.UseVisualStyleBackColor = False
        '
        'LstSteadyRest
        '
        Me.LstSteadyRest.CheckBoxes = True
        Me.LstSteadyRest.Cursor = System.Windows.Forms.Cursors.Default
        Me.LstSteadyRest.ImageIndex = 0
        Me.LstSteadyRest.ImageList = Me.ImageList
        Me.LstSteadyRest.Location = New System.Drawing.Point(10, 53)
        Me.LstSteadyRest.Name = "LstSteadyRest"
        Me.LstSteadyRest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LstSteadyRest.Size = New System.Drawing.Size(236, 342)
        Me.LstSteadyRest.TabIndex = 14
        Me.LstSteadyRest.UseCompatibleStateImageBehavior = False
        Me.LstSteadyRest.View = System.Windows.Forms.View.List
        '
        'cmdDeSelectAll
        '
        Me.cmdDeSelectAll.BackColor = System.Drawing.Color.Transparent
        Me.cmdDeSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeSelectAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdDeSelectAll.Location = New System.Drawing.Point(86, 397)
        Me.cmdDeSelectAll.Name = "cmdDeSelectAll"
        Me.cmdDeSelectAll.OverrideFocusManagement = False
        Me.cmdDeSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeSelectAll.Size = New System.Drawing.Size(70, 28)
        Me.cmdDeSelectAll.TabIndex = 16
        Me.cmdDeSelectAll.Text = "&Deselect"
        Me.cmdDeSelectAll.UseVisualStyleBackColor = False
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdSelectAll.Location = New System.Drawing.Point(10, 397)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.OverrideFocusManagement = False
        Me.cmdSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectAll.Size = New System.Drawing.Size(70, 28)
        Me.cmdSelectAll.TabIndex = 15
        Me.cmdSelectAll.Text = "Sele&ct"
        Me.cmdSelectAll.UseVisualStyleBackColor = False
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList.Images.SetKeyName(0, "")
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCancel.Location = New System.Drawing.Point(328, 397)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.OverrideFocusManagement = False
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(70, 28)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'CmdContinue
        '
        Me.CmdContinue.BackColor = System.Drawing.Color.Transparent
        Me.CmdContinue.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdContinue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdContinue.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdContinue.Location = New System.Drawing.Point(252, 397)
        Me.CmdContinue.Name = "CmdContinue"
        Me.CmdContinue.OverrideFocusManagement = False
        Me.CmdContinue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdContinue.Size = New System.Drawing.Size(70, 28)
        Me.CmdContinue.TabIndex = 18
        Me.CmdContinue.Text = "&OK"
        Me.CmdContinue.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupBox1.Location = New System.Drawing.Point(252, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(194, 111)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        '
        'RadioButton5
        '
        Me.RadioButton5.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton5.Location = New System.Drawing.Point(43, 85)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton5.Size = New System.Drawing.Size(80, 23)
        Me.RadioButton5.TabIndex = 13
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "On Turret"
        Me.RadioButton5.UseVisualStyleBackColor = False
        '
        'RadioButton4
        '
        Me.RadioButton4.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton4.Location = New System.Drawing.Point(36, 54)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton4.Size = New System.Drawing.Size(80, 28)
        Me.RadioButton4.TabIndex = 12
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "On Turret"
        Me.RadioButton4.UseVisualStyleBackColor = False
        '
        'RadioButton3
        '
        Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton3.Location = New System.Drawing.Point(34, 24)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton3.Size = New System.Drawing.Size(80, 25)
        Me.RadioButton3.TabIndex = 11
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "On Turret"
        Me.RadioButton3.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton2.Location = New System.Drawing.Point(9, 6)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton2.Size = New System.Drawing.Size(80, 21)
        Me.RadioButton2.TabIndex = 10
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "On Turret"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'SteadyRestSetup
        '
        Me.AcceptButton = Me.CmdContinue
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(457, 434)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmdContinue)
        Me.Controls.Add(Me.cmdDeSelectAll)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.FrameType)
        Me.Controls.Add(Me.LstSteadyRest)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(410, 265)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SteadyRestSetup"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Setup SteadyRests"
        Me.Panel1.ResumeLayout(False)
        Me.FrameType.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTipManager As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents FrameType As System.Windows.Forms.GroupBox
    Public WithEvents RadioOnTurret As MS.VB.Utils.FormControls.RadioButton
    Public WithEvents LstSteadyRest As MS.VB.Utils.FormControls.ListView
    Public WithEvents cmdDeSelectAll As MS.VB.Utils.FormControls.Button
    Public WithEvents cmdSelectAll As MS.VB.Utils.FormControls.Button
    Public WithEvents cmdCancel As MS.VB.Utils.FormControls.Button
    Public WithEvents CmdContinue As MS.VB.Utils.FormControls.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As VB.Utils.FormControls.RadioButton
    Friend WithEvents RadioButton4 As VB.Utils.FormControls.RadioButton
    Friend WithEvents RadioButton3 As VB.Utils.FormControls.RadioButton
    Friend WithEvents RadioButton2 As VB.Utils.FormControls.RadioButton
    Public WithEvents ImageList As System.Windows.Forms.ImageList
End Class
