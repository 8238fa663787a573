<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Map_Setting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_General = New System.Windows.Forms.TabPage()
        Me.grp_SpecialEvent = New System.Windows.Forms.GroupBox()
        Me.lbl_SpecialEvent_Des = New System.Windows.Forms.Label()
        Me.btn_SelectEvent_InOutInfo = New System.Windows.Forms.Button()
        Me.txt_AnimationTime = New System.Windows.Forms.TextBox()
        Me.lbl_AnimationTime = New System.Windows.Forms.Label()
        Me.chk_ShowInOutDetail = New System.Windows.Forms.CheckBox()
        Me.cbo_AnimationType = New System.Windows.Forms.ComboBox()
        Me.lbl_AnimationOfDoorIcon = New System.Windows.Forms.Label()
        Me.cbo_DoorIconSizeMode = New System.Windows.Forms.ComboBox()
        Me.lbl_SizeOfDoorIcon = New System.Windows.Forms.Label()
        Me.Tab_ActivatedEvent = New System.Windows.Forms.TabPage()
        Me.Tab_AlarmEvent = New System.Windows.Forms.TabPage()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.Tab_General.SuspendLayout()
        Me.grp_SpecialEvent.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_ActivatedEvent)
        Me.TabControl1.Controls.Add(Me.Tab_AlarmEvent)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(465, 296)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_General
        '
        Me.Tab_General.Controls.Add(Me.grp_SpecialEvent)
        Me.Tab_General.Controls.Add(Me.txt_AnimationTime)
        Me.Tab_General.Controls.Add(Me.lbl_AnimationTime)
        Me.Tab_General.Controls.Add(Me.chk_ShowInOutDetail)
        Me.Tab_General.Controls.Add(Me.cbo_AnimationType)
        Me.Tab_General.Controls.Add(Me.lbl_AnimationOfDoorIcon)
        Me.Tab_General.Controls.Add(Me.cbo_DoorIconSizeMode)
        Me.Tab_General.Controls.Add(Me.lbl_SizeOfDoorIcon)
        Me.Tab_General.Location = New System.Drawing.Point(4, 21)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(457, 271)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "常规"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'grp_SpecialEvent
        '
        Me.grp_SpecialEvent.Controls.Add(Me.lbl_SpecialEvent_Des)
        Me.grp_SpecialEvent.Controls.Add(Me.btn_SelectEvent_InOutInfo)
        Me.grp_SpecialEvent.Location = New System.Drawing.Point(20, 169)
        Me.grp_SpecialEvent.Name = "grp_SpecialEvent"
        Me.grp_SpecialEvent.Size = New System.Drawing.Size(416, 87)
        Me.grp_SpecialEvent.TabIndex = 11
        Me.grp_SpecialEvent.TabStop = False
        Me.grp_SpecialEvent.Text = "特别事件"
        '
        'lbl_SpecialEvent_Des
        '
        Me.lbl_SpecialEvent_Des.AutoSize = True
        Me.lbl_SpecialEvent_Des.Location = New System.Drawing.Point(28, 27)
        Me.lbl_SpecialEvent_Des.Name = "lbl_SpecialEvent_Des"
        Me.lbl_SpecialEvent_Des.Size = New System.Drawing.Size(257, 12)
        Me.lbl_SpecialEvent_Des.TabIndex = 6
        Me.lbl_SpecialEvent_Des.Text = "以下事件发生时信息窗口需手动关闭(双击关闭)"
        '
        'btn_SelectEvent_InOutInfo
        '
        Me.btn_SelectEvent_InOutInfo.Location = New System.Drawing.Point(30, 47)
        Me.btn_SelectEvent_InOutInfo.Name = "btn_SelectEvent_InOutInfo"
        Me.btn_SelectEvent_InOutInfo.Size = New System.Drawing.Size(98, 23)
        Me.btn_SelectEvent_InOutInfo.TabIndex = 0
        Me.btn_SelectEvent_InOutInfo.Text = "选择事件"
        Me.btn_SelectEvent_InOutInfo.UseVisualStyleBackColor = True
        '
        'txt_AnimationTime
        '
        Me.txt_AnimationTime.Location = New System.Drawing.Point(153, 85)
        Me.txt_AnimationTime.Name = "txt_AnimationTime"
        Me.txt_AnimationTime.Size = New System.Drawing.Size(121, 21)
        Me.txt_AnimationTime.TabIndex = 2
        '
        'lbl_AnimationTime
        '
        Me.lbl_AnimationTime.Location = New System.Drawing.Point(6, 89)
        Me.lbl_AnimationTime.Name = "lbl_AnimationTime"
        Me.lbl_AnimationTime.Size = New System.Drawing.Size(140, 12)
        Me.lbl_AnimationTime.TabIndex = 4
        Me.lbl_AnimationTime.Text = "持续时间(秒)"
        Me.lbl_AnimationTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_ShowInOutDetail
        '
        Me.chk_ShowInOutDetail.AutoSize = True
        Me.chk_ShowInOutDetail.Location = New System.Drawing.Point(20, 143)
        Me.chk_ShowInOutDetail.Name = "chk_ShowInOutDetail"
        Me.chk_ShowInOutDetail.Size = New System.Drawing.Size(120, 16)
        Me.chk_ShowInOutDetail.TabIndex = 3
        Me.chk_ShowInOutDetail.Text = "显示刷卡提示信息"
        Me.chk_ShowInOutDetail.UseVisualStyleBackColor = True
        '
        'cbo_AnimationType
        '
        Me.cbo_AnimationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AnimationType.FormattingEnabled = True
        Me.cbo_AnimationType.Items.AddRange(New Object() {"闪烁", "变大变小", "颜色变亮"})
        Me.cbo_AnimationType.Location = New System.Drawing.Point(153, 54)
        Me.cbo_AnimationType.Name = "cbo_AnimationType"
        Me.cbo_AnimationType.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AnimationType.TabIndex = 1
        '
        'lbl_AnimationOfDoorIcon
        '
        Me.lbl_AnimationOfDoorIcon.Location = New System.Drawing.Point(8, 57)
        Me.lbl_AnimationOfDoorIcon.Name = "lbl_AnimationOfDoorIcon"
        Me.lbl_AnimationOfDoorIcon.Size = New System.Drawing.Size(140, 12)
        Me.lbl_AnimationOfDoorIcon.TabIndex = 0
        Me.lbl_AnimationOfDoorIcon.Text = "动画效果"
        Me.lbl_AnimationOfDoorIcon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_DoorIconSizeMode
        '
        Me.cbo_DoorIconSizeMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DoorIconSizeMode.FormattingEnabled = True
        Me.cbo_DoorIconSizeMode.Items.AddRange(New Object() {"16 x 16", "24 x 24", "36 x 36", "48 x 48"})
        Me.cbo_DoorIconSizeMode.Location = New System.Drawing.Point(153, 24)
        Me.cbo_DoorIconSizeMode.Name = "cbo_DoorIconSizeMode"
        Me.cbo_DoorIconSizeMode.Size = New System.Drawing.Size(121, 20)
        Me.cbo_DoorIconSizeMode.TabIndex = 0
        '
        'lbl_SizeOfDoorIcon
        '
        Me.lbl_SizeOfDoorIcon.Location = New System.Drawing.Point(8, 27)
        Me.lbl_SizeOfDoorIcon.Name = "lbl_SizeOfDoorIcon"
        Me.lbl_SizeOfDoorIcon.Size = New System.Drawing.Size(140, 12)
        Me.lbl_SizeOfDoorIcon.TabIndex = 0
        Me.lbl_SizeOfDoorIcon.Text = "图标大小"
        Me.lbl_SizeOfDoorIcon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Tab_ActivatedEvent
        '
        Me.Tab_ActivatedEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_ActivatedEvent.Name = "Tab_ActivatedEvent"
        Me.Tab_ActivatedEvent.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_ActivatedEvent.Size = New System.Drawing.Size(457, 271)
        Me.Tab_ActivatedEvent.TabIndex = 1
        Me.Tab_ActivatedEvent.Text = "事件"
        Me.Tab_ActivatedEvent.UseVisualStyleBackColor = True
        '
        'Tab_AlarmEvent
        '
        Me.Tab_AlarmEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_AlarmEvent.Name = "Tab_AlarmEvent"
        Me.Tab_AlarmEvent.Size = New System.Drawing.Size(457, 271)
        Me.Tab_AlarmEvent.TabIndex = 3
        Me.Tab_AlarmEvent.Text = "声音报警"
        Me.Tab_AlarmEvent.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(321, 314)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "确定"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(402, 314)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "取消"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_Monitor_Map_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 344)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Monitor_Map_Setting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "设置"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_General.ResumeLayout(False)
        Me.Tab_General.PerformLayout()
        Me.grp_SpecialEvent.ResumeLayout(False)
        Me.grp_SpecialEvent.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents Tab_ActivatedEvent As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_SizeOfDoorIcon As System.Windows.Forms.Label
    Friend WithEvents cbo_DoorIconSizeMode As System.Windows.Forms.ComboBox
    Friend WithEvents chk_ShowInOutDetail As System.Windows.Forms.CheckBox
    Friend WithEvents Tab_AlarmEvent As System.Windows.Forms.TabPage
    Friend WithEvents cbo_AnimationType As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_AnimationOfDoorIcon As System.Windows.Forms.Label
    Friend WithEvents txt_AnimationTime As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AnimationTime As System.Windows.Forms.Label
    Friend WithEvents lbl_SpecialEvent_Des As System.Windows.Forms.Label
    Friend WithEvents btn_SelectEvent_InOutInfo As System.Windows.Forms.Button
    Friend WithEvents grp_SpecialEvent As System.Windows.Forms.GroupBox
End Class
