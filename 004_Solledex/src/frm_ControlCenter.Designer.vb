<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ControlCenter
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.btn_DownloadLog = New System.Windows.Forms.ToolStripButton()
        Me.btn_SyncDateTime = New System.Windows.Forms.ToolStripButton()
        Me.btn_OpenDoor = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Reboot = New System.Windows.Forms.ToolStripButton()
        Me.btn_UploadPerson = New System.Windows.Forms.ToolStripButton()
        Me.btn_UploadGroup = New System.Windows.Forms.ToolStripButton()
        Me.btn_AutoDownloadSetting = New System.Windows.Forms.ToolStripButton()
        Me.btn_AutoSyncSetting = New System.Windows.Forms.ToolStripButton()
        Me.mnu_Door1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Door2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Door3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Door4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TerminalListControl1 = New Solledex.TerminalListControl()
        Me.TerminalInfoControl1 = New Solledex.TerminalInfoControl()
        Me.Timer_AutoDownload = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_AutoSync = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Refresh, Me.btn_DownloadLog, Me.btn_SyncDateTime, Me.btn_OpenDoor, Me.btn_Reboot, Me.btn_UploadPerson, Me.btn_UploadGroup, Me.btn_AutoDownloadSetting, Me.btn_AutoSyncSetting})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(784, 40)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Image = My.Resources.Resources.refresh
        Me.btn_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Text = "刷新"
        Me.btn_Refresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_DownloadLog
        '
        Me.btn_DownloadLog.Image = My.Resources.Resources.Downloading
        Me.btn_DownloadLog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_DownloadLog.Name = "btn_DownloadLog"
        Me.btn_DownloadLog.Text = "下载记录"
        Me.btn_DownloadLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_SyncDateTime
        '
        Me.btn_SyncDateTime.Image = My.Resources.Resources.Sync
        Me.btn_SyncDateTime.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_SyncDateTime.Name = "btn_SyncDateTime"
        Me.btn_SyncDateTime.Text = "校准时间"
        Me.btn_SyncDateTime.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_OpenDoor
        '
        Me.btn_OpenDoor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Door1, Me.mnu_Door2, Me.mnu_Door3, Me.mnu_Door4})
        Me.btn_OpenDoor.Image = My.Resources.Resources.Way
        Me.btn_OpenDoor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_OpenDoor.Name = "btn_OpenDoor"
        Me.btn_OpenDoor.Text = "开门"
        Me.btn_OpenDoor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Reboot
        '
        Me.btn_Reboot.Image = My.Resources.Resources.Terminal
        Me.btn_Reboot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Reboot.Name = "btn_Reboot"
        Me.btn_Reboot.Text = "重启"
        Me.btn_Reboot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_UploadPerson
        '
        Me.btn_UploadPerson.Image = My.Resources.Resources.Users
        Me.btn_UploadPerson.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_UploadPerson.Name = "btn_UploadPerson"
        Me.btn_UploadPerson.Text = "上传人员"
        Me.btn_UploadPerson.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_UploadGroup
        '
        Me.btn_UploadGroup.Image = My.Resources.Resources.Role
        Me.btn_UploadGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_UploadGroup.Name = "btn_UploadGroup"
        Me.btn_UploadGroup.Text = "上传群组"
        Me.btn_UploadGroup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_AutoDownloadSetting
        '
        Me.btn_AutoDownloadSetting.Image = My.Resources.Resources.tool
        Me.btn_AutoDownloadSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_AutoDownloadSetting.Name = "btn_AutoDownloadSetting"
        Me.btn_AutoDownloadSetting.Text = "自动下载设置"
        Me.btn_AutoDownloadSetting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_AutoSyncSetting
        '
        Me.btn_AutoSyncSetting.Image = My.Resources.Resources.tool
        Me.btn_AutoSyncSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_AutoSyncSetting.Name = "btn_AutoSyncSetting"
        Me.btn_AutoSyncSetting.Text = "自动校时设置"
        Me.btn_AutoSyncSetting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'mnu_Door1
        '
        Me.mnu_Door1.Name = "mnu_Door1"
        Me.mnu_Door1.Tag = "1"
        Me.mnu_Door1.Text = "门1"
        '
        'mnu_Door2
        '
        Me.mnu_Door2.Name = "mnu_Door2"
        Me.mnu_Door2.Tag = "2"
        Me.mnu_Door2.Text = "门2"
        '
        'mnu_Door3
        '
        Me.mnu_Door3.Name = "mnu_Door3"
        Me.mnu_Door3.Tag = "3"
        Me.mnu_Door3.Text = "门3"
        '
        'mnu_Door4
        '
        Me.mnu_Door4.Name = "mnu_Door4"
        Me.mnu_Door4.Tag = "4"
        Me.mnu_Door4.Text = "门4"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 40)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TerminalListControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TerminalInfoControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 422)
        Me.SplitContainer1.SplitterDistance = 530
        Me.SplitContainer1.TabIndex = 1
        '
        'TerminalListControl1
        '
        Me.TerminalListControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TerminalListControl1.Location = New System.Drawing.Point(0, 0)
        Me.TerminalListControl1.Name = "TerminalListControl1"
        Me.TerminalListControl1.Size = New System.Drawing.Size(530, 422)
        Me.TerminalListControl1.TabIndex = 0
        '
        'TerminalInfoControl1
        '
        Me.TerminalInfoControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TerminalInfoControl1.Location = New System.Drawing.Point(0, 0)
        Me.TerminalInfoControl1.Name = "TerminalInfoControl1"
        Me.TerminalInfoControl1.Size = New System.Drawing.Size(250, 422)
        Me.TerminalInfoControl1.TabIndex = 0
        '
        'frm_ControlCenter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 462)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_ControlCenter"
        Me.Tag = "404"
        Me.Text = "数据管理"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_DownloadLog As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_SyncDateTime As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_OpenDoor As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Reboot As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_UploadPerson As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_UploadGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_AutoDownloadSetting As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_AutoSyncSetting As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Door1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Door2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Door3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Door4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TerminalListControl1 As Solledex.TerminalListControl
    Friend WithEvents TerminalInfoControl1 As Solledex.TerminalInfoControl
    Friend WithEvents Timer_AutoDownload As System.Windows.Forms.Timer
    Friend WithEvents Timer_AutoSync As System.Windows.Forms.Timer
End Class
