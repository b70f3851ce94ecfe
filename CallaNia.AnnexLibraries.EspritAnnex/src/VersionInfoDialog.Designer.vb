<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class VersionInfoDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VersionInfoDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpEspritVersion = New System.Windows.Forms.GroupBox()
        Me.txtEspritVersion = New System.Windows.Forms.TextBox()
        Me.grpAddInVersion = New System.Windows.Forms.GroupBox()
        Me.txtAddInVersion = New System.Windows.Forms.TextBox()
        Me.btnCheckForUpdates = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpEspritVersion.SuspendLayout()
        Me.grpAddInVersion.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.grpEspritVersion, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpAddInVersion, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCheckForUpdates, 0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'grpEspritVersion
        '
        Me.grpEspritVersion.Controls.Add(Me.txtEspritVersion)
        resources.ApplyResources(Me.grpEspritVersion, "grpEspritVersion")
        Me.grpEspritVersion.Name = "grpEspritVersion"
        Me.grpEspritVersion.TabStop = False
        '
        'txtEspritVersion
        '
        resources.ApplyResources(Me.txtEspritVersion, "txtEspritVersion")
        Me.txtEspritVersion.Name = "txtEspritVersion"
        Me.txtEspritVersion.ReadOnly = True
        '
        'grpAddInVersion
        '
        Me.grpAddInVersion.Controls.Add(Me.txtAddInVersion)
        resources.ApplyResources(Me.grpAddInVersion, "grpAddInVersion")
        Me.grpAddInVersion.Name = "grpAddInVersion"
        Me.grpAddInVersion.TabStop = False
        '
        'txtAddInVersion
        '
        resources.ApplyResources(Me.txtAddInVersion, "txtAddInVersion")
        Me.txtAddInVersion.Name = "txtAddInVersion"
        Me.txtAddInVersion.ReadOnly = True
        '
        'btnCheckForUpdates
        '
        resources.ApplyResources(Me.btnCheckForUpdates, "btnCheckForUpdates")
        Me.btnCheckForUpdates.Name = "btnCheckForUpdates"
        Me.btnCheckForUpdates.UseVisualStyleBackColor = True
        '
        'VersionInfoDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VersionInfoDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.grpEspritVersion.ResumeLayout(false)
        Me.grpEspritVersion.PerformLayout
        Me.grpAddInVersion.ResumeLayout(false)
        Me.grpAddInVersion.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpEspritVersion As GroupBox
    Friend WithEvents grpAddInVersion As GroupBox
    Friend WithEvents btnCheckForUpdates As Button
    Friend WithEvents txtEspritVersion As TextBox
    Friend WithEvents txtAddInVersion As TextBox
End Class
