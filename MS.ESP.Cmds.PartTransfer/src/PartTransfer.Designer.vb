<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PartTransfer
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
        Me.lblMachineType = New System.Windows.Forms.Label()
        Me.cboMachineType = New System.Windows.Forms.ComboBox()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.lstTemplates = New System.Windows.Forms.ListBox()
        Me.lblParkTool = New System.Windows.Forms.Label()
        Me.cboParkTool = New System.Windows.Forms.ComboBox()
        Me.lblBarFeedTool = New System.Windows.Forms.Label()
        Me.cboBarFeedTool = New System.Windows.Forms.ComboBox()
        Me.lblCutOffTool = New System.Windows.Forms.Label()
        Me.cboCutOffTool = New System.Windows.Forms.ComboBox()
        Me.lblCutOffWidth = New System.Windows.Forms.Label()
        Me.txtCutOffWidth = New System.Windows.Forms.TextBox()
        Me.lblCutOffRadius = New System.Windows.Forms.Label()
        Me.txtCutOffRadius = New System.Windows.Forms.TextBox()
        Me.lblStartPosition = New System.Windows.Forms.Label()
        Me.txtStartPosition = New System.Windows.Forms.TextBox()
        Me.lblStockLength = New System.Windows.Forms.Label()
        Me.txtStockLength = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMachineType
        '
        Me.lblMachineType.Location = New System.Drawing.Point(12, 15)
        Me.lblMachineType.Name = "lblMachineType"
        Me.lblMachineType.Size = New System.Drawing.Size(110, 20)
        Me.lblMachineType.TabIndex = 0
        Me.lblMachineType.Text = "Machine type"
        '
        'cboMachineType
        '
        Me.cboMachineType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMachineType.FormattingEnabled = True
        Me.cboMachineType.Location = New System.Drawing.Point(130, 12)
        Me.cboMachineType.Name = "cboMachineType"
        Me.cboMachineType.Size = New System.Drawing.Size(250, 21)
        Me.cboMachineType.TabIndex = 1
        '
        'lblTemplate
        '
        Me.lblTemplate.Location = New System.Drawing.Point(12, 45)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(110, 20)
        Me.lblTemplate.TabIndex = 2
        Me.lblTemplate.Text = "Template"
        '
        'lstTemplates
        '
        Me.lstTemplates.FormattingEnabled = True
        Me.lstTemplates.Location = New System.Drawing.Point(130, 42)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(250, 82)
        Me.lstTemplates.TabIndex = 3
        '
        'lblParkTool
        '
        Me.lblParkTool.Location = New System.Drawing.Point(12, 135)
        Me.lblParkTool.Name = "lblParkTool"
        Me.lblParkTool.Size = New System.Drawing.Size(110, 20)
        Me.lblParkTool.TabIndex = 4
        Me.lblParkTool.Text = "Park tool"
        '
        'cboParkTool
        '
        Me.cboParkTool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParkTool.FormattingEnabled = True
        Me.cboParkTool.Location = New System.Drawing.Point(130, 132)
        Me.cboParkTool.Name = "cboParkTool"
        Me.cboParkTool.Size = New System.Drawing.Size(250, 21)
        Me.cboParkTool.TabIndex = 5
        '
        'lblBarFeedTool
        '
        Me.lblBarFeedTool.Location = New System.Drawing.Point(12, 165)
        Me.lblBarFeedTool.Name = "lblBarFeedTool"
        Me.lblBarFeedTool.Size = New System.Drawing.Size(110, 20)
        Me.lblBarFeedTool.TabIndex = 6
        Me.lblBarFeedTool.Text = "Bar feed tool"
        '
        'cboBarFeedTool
        '
        Me.cboBarFeedTool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBarFeedTool.FormattingEnabled = True
        Me.cboBarFeedTool.Location = New System.Drawing.Point(130, 162)
        Me.cboBarFeedTool.Name = "cboBarFeedTool"
        Me.cboBarFeedTool.Size = New System.Drawing.Size(250, 21)
        Me.cboBarFeedTool.TabIndex = 7
        '
        'lblCutOffTool
        '
        Me.lblCutOffTool.Location = New System.Drawing.Point(12, 195)
        Me.lblCutOffTool.Name = "lblCutOffTool"
        Me.lblCutOffTool.Size = New System.Drawing.Size(110, 20)
        Me.lblCutOffTool.TabIndex = 8
        Me.lblCutOffTool.Text = "Cut-off tool"
        '
        'cboCutOffTool
        '
        Me.cboCutOffTool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCutOffTool.FormattingEnabled = True
        Me.cboCutOffTool.Location = New System.Drawing.Point(130, 192)
        Me.cboCutOffTool.Name = "cboCutOffTool"
        Me.cboCutOffTool.Size = New System.Drawing.Size(250, 21)
        Me.cboCutOffTool.TabIndex = 9
        '
        'lblCutOffWidth
        '
        Me.lblCutOffWidth.Location = New System.Drawing.Point(12, 225)
        Me.lblCutOffWidth.Name = "lblCutOffWidth"
        Me.lblCutOffWidth.Size = New System.Drawing.Size(110, 20)
        Me.lblCutOffWidth.TabIndex = 10
        Me.lblCutOffWidth.Text = "Cut-off width"
        '
        'txtCutOffWidth
        '
        Me.txtCutOffWidth.ReadOnly = True
        Me.txtCutOffWidth.Location = New System.Drawing.Point(130, 222)
        Me.txtCutOffWidth.Name = "txtCutOffWidth"
        Me.txtCutOffWidth.Size = New System.Drawing.Size(80, 20)
        Me.txtCutOffWidth.TabIndex = 11
        '
        'lblCutOffRadius
        '
        Me.lblCutOffRadius.Location = New System.Drawing.Point(220, 225)
        Me.lblCutOffRadius.Name = "lblCutOffRadius"
        Me.lblCutOffRadius.Size = New System.Drawing.Size(80, 20)
        Me.lblCutOffRadius.TabIndex = 12
        Me.lblCutOffRadius.Text = "Tool radius"
        '
        'txtCutOffRadius
        '
        Me.txtCutOffRadius.ReadOnly = True
        Me.txtCutOffRadius.Location = New System.Drawing.Point(300, 222)
        Me.txtCutOffRadius.Name = "txtCutOffRadius"
        Me.txtCutOffRadius.Size = New System.Drawing.Size(80, 20)
        Me.txtCutOffRadius.TabIndex = 13
        '
        'lblStartPosition
        '
        Me.lblStartPosition.Location = New System.Drawing.Point(12, 255)
        Me.lblStartPosition.Name = "lblStartPosition"
        Me.lblStartPosition.Size = New System.Drawing.Size(110, 20)
        Me.lblStartPosition.TabIndex = 14
        Me.lblStartPosition.Text = "Start position Z"
        '
        'txtStartPosition
        '
        Me.txtStartPosition.ReadOnly = True
        Me.txtStartPosition.Location = New System.Drawing.Point(130, 252)
        Me.txtStartPosition.Name = "txtStartPosition"
        Me.txtStartPosition.Size = New System.Drawing.Size(80, 20)
        Me.txtStartPosition.TabIndex = 15
        '
        'lblStockLength
        '
        Me.lblStockLength.Location = New System.Drawing.Point(220, 255)
        Me.lblStockLength.Name = "lblStockLength"
        Me.lblStockLength.Size = New System.Drawing.Size(80, 20)
        Me.lblStockLength.TabIndex = 16
        Me.lblStockLength.Text = "Stock length"
        '
        'txtStockLength
        '
        Me.txtStockLength.ReadOnly = True
        Me.txtStockLength.Location = New System.Drawing.Point(300, 252)
        Me.txtStockLength.Name = "txtStockLength"
        Me.txtStockLength.Size = New System.Drawing.Size(80, 20)
        Me.txtStockLength.TabIndex = 17
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(224, 290)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 25)
        Me.cmdAdd.TabIndex = 18
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(305, 290)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 19
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'PartTransfer
        '
        Me.AcceptButton = Me.cmdAdd
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(394, 327)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.txtStockLength)
        Me.Controls.Add(Me.lblStockLength)
        Me.Controls.Add(Me.txtStartPosition)
        Me.Controls.Add(Me.lblStartPosition)
        Me.Controls.Add(Me.txtCutOffRadius)
        Me.Controls.Add(Me.lblCutOffRadius)
        Me.Controls.Add(Me.txtCutOffWidth)
        Me.Controls.Add(Me.lblCutOffWidth)
        Me.Controls.Add(Me.cboCutOffTool)
        Me.Controls.Add(Me.lblCutOffTool)
        Me.Controls.Add(Me.cboBarFeedTool)
        Me.Controls.Add(Me.lblBarFeedTool)
        Me.Controls.Add(Me.cboParkTool)
        Me.Controls.Add(Me.lblParkTool)
        Me.Controls.Add(Me.lstTemplates)
        Me.Controls.Add(Me.lblTemplate)
        Me.Controls.Add(Me.cboMachineType)
        Me.Controls.Add(Me.lblMachineType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PartTransfer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Workpiece Transfer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblMachineType As System.Windows.Forms.Label
    Public WithEvents cboMachineType As System.Windows.Forms.ComboBox
    Public WithEvents lblTemplate As System.Windows.Forms.Label
    Public WithEvents lstTemplates As System.Windows.Forms.ListBox
    Public WithEvents lblParkTool As System.Windows.Forms.Label
    Public WithEvents cboParkTool As System.Windows.Forms.ComboBox
    Public WithEvents lblBarFeedTool As System.Windows.Forms.Label
    Public WithEvents cboBarFeedTool As System.Windows.Forms.ComboBox
    Public WithEvents lblCutOffTool As System.Windows.Forms.Label
    Public WithEvents cboCutOffTool As System.Windows.Forms.ComboBox
    Public WithEvents lblCutOffWidth As System.Windows.Forms.Label
    Public WithEvents txtCutOffWidth As System.Windows.Forms.TextBox
    Public WithEvents lblCutOffRadius As System.Windows.Forms.Label
    Public WithEvents txtCutOffRadius As System.Windows.Forms.TextBox
    Public WithEvents lblStartPosition As System.Windows.Forms.Label
    Public WithEvents txtStartPosition As System.Windows.Forms.TextBox
    Public WithEvents lblStockLength As System.Windows.Forms.Label
    Public WithEvents txtStockLength As System.Windows.Forms.TextBox
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
End Class
