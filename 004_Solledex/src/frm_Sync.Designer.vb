<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Sync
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
        Me.chkIsEnabled = New System.Windows.Forms.CheckBox()
        Me.radInterval = New System.Windows.Forms.RadioButton()
        Me.pnlInterval = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radClock = New System.Windows.Forms.RadioButton()
        Me.pnlClock = New System.Windows.Forms.Panel()
        Me.dtpTime = New System.Windows.Forms.DateTimePicker()
        Me.btnAddTime = New System.Windows.Forms.Button()
        Me.btnDeleteTime = New System.Windows.Forms.Button()
        Me.lstTime = New System.Windows.Forms.ListBox()
        Me.btnExecuteNow = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.pnlInterval.SuspendLayout()
        Me.pnlClock.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkIsEnabled
        '
        Me.chkIsEnabled.AutoSize = True
        Me.chkIsEnabled.Location = New System.Drawing.Point(20, 14)
        Me.chkIsEnabled.Name = "chkIsEnabled"
        Me.chkIsEnabled.TabIndex = 0
        Me.chkIsEnabled.Text = "启用人员自动同步"
        Me.chkIsEnabled.UseVisualStyleBackColor = True
        '
        'radInterval
        '
        Me.radInterval.AutoSize = True
        Me.radInterval.Location = New System.Drawing.Point(20, 44)
        Me.radInterval.Name = "radInterval"
        Me.radInterval.TabIndex = 1
        Me.radInterval.Text = "按间隔同步"
        Me.radInterval.UseVisualStyleBackColor = True
        Me.radInterval.Checked = True
        Me.radInterval.TabStop = True
        '
        'pnlInterval
        '
        Me.pnlInterval.Controls.Add(Me.Label1)
        Me.pnlInterval.Controls.Add(Me.txtInterval)
        Me.pnlInterval.Controls.Add(Me.Label2)
        Me.pnlInterval.Location = New System.Drawing.Point(40, 66)
        Me.pnlInterval.Name = "pnlInterval"
        Me.pnlInterval.Size = New System.Drawing.Size(300, 30)
        Me.pnlInterval.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "每隔"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(40, 4)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(60, 21)
        Me.txtInterval.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(106, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "分钟"
        '
        'radClock
        '
        Me.radClock.AutoSize = True
        Me.radClock.Location = New System.Drawing.Point(20, 104)
        Me.radClock.Name = "radClock"
        Me.radClock.TabIndex = 6
        Me.radClock.Text = "按时间同步"
        Me.radClock.UseVisualStyleBackColor = True
        '
        'pnlClock
        '
        Me.pnlClock.Controls.Add(Me.dtpTime)
        Me.pnlClock.Controls.Add(Me.btnAddTime)
        Me.pnlClock.Controls.Add(Me.btnDeleteTime)
        Me.pnlClock.Controls.Add(Me.lstTime)
        Me.pnlClock.Location = New System.Drawing.Point(40, 126)
        Me.pnlClock.Name = "pnlClock"
        Me.pnlClock.Size = New System.Drawing.Size(300, 150)
        Me.pnlClock.TabIndex = 7
        Me.pnlClock.Enabled = False
        '
        'dtpTime
        '
        Me.dtpTime.Location = New System.Drawing.Point(0, 4)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.Size = New System.Drawing.Size(70, 21)
        Me.dtpTime.TabIndex = 8
        Me.dtpTime.CustomFormat = "HH:mm"
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTime.ShowUpDown = True
        '
        'btnAddTime
        '
        Me.btnAddTime.Location = New System.Drawing.Point(80, 3)
        Me.btnAddTime.Name = "btnAddTime"
        Me.btnAddTime.Size = New System.Drawing.Size(75, 23)
        Me.btnAddTime.TabIndex = 9
        Me.btnAddTime.Text = "添加时间"
        Me.btnAddTime.UseVisualStyleBackColor = True
        '
        'btnDeleteTime
        '
        Me.btnDeleteTime.Location = New System.Drawing.Point(80, 32)
        Me.btnDeleteTime.Name = "btnDeleteTime"
        Me.btnDeleteTime.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteTime.TabIndex = 10
        Me.btnDeleteTime.Text = "删除时间"
        Me.btnDeleteTime.UseVisualStyleBackColor = True
        '
        'lstTime
        '
        Me.lstTime.Location = New System.Drawing.Point(0, 32)
        Me.lstTime.Name = "lstTime"
        Me.lstTime.Size = New System.Drawing.Size(70, 112)
        Me.lstTime.TabIndex = 11
        Me.lstTime.FormattingEnabled = True
        Me.lstTime.ItemHeight = 12
        '
        'btnExecuteNow
        '
        Me.btnExecuteNow.Location = New System.Drawing.Point(20, 290)
        Me.btnExecuteNow.Name = "btnExecuteNow"
        Me.btnExecuteNow.Size = New System.Drawing.Size(85, 23)
        Me.btnExecuteNow.TabIndex = 12
        Me.btnExecuteNow.Text = "立即同步"
        Me.btnExecuteNow.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(160, 290)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(85, 23)
        Me.btn_OK.TabIndex = 13
        Me.btn_OK.Text = "确定"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(255, 290)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(85, 23)
        Me.btn_Cancel.TabIndex = 14
        Me.btn_Cancel.Text = "取消"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frm_Sync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 325)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Sync"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "同步设置"
        Me.AcceptButton = Me.btn_OK
        Me.CancelButton = Me.btn_Cancel
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btnExecuteNow)
        Me.Controls.Add(Me.pnlClock)
        Me.Controls.Add(Me.radClock)
        Me.Controls.Add(Me.pnlInterval)
        Me.Controls.Add(Me.radInterval)
        Me.Controls.Add(Me.chkIsEnabled)
        Me.pnlInterval.ResumeLayout(False)
        Me.pnlInterval.PerformLayout()
        Me.pnlClock.ResumeLayout(False)
        Me.pnlClock.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkIsEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents radInterval As System.Windows.Forms.RadioButton
    Friend WithEvents pnlInterval As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radClock As System.Windows.Forms.RadioButton
    Friend WithEvents pnlClock As System.Windows.Forms.Panel
    Friend WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAddTime As System.Windows.Forms.Button
    Friend WithEvents btnDeleteTime As System.Windows.Forms.Button
    Friend WithEvents lstTime As System.Windows.Forms.ListBox
    Friend WithEvents btnExecuteNow As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
