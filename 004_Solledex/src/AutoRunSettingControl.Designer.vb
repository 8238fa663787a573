<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoRunSettingControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.chk_IsEnabled = New System.Windows.Forms.CheckBox()
        Me.lbl_Interval = New System.Windows.Forms.Label()
        Me.txt_Interval = New System.Windows.Forms.TextBox()
        Me.chk_IsFromSelectedTerminal = New System.Windows.Forms.CheckBox()
        Me.clb_Terminal = New System.Windows.Forms.CheckedListBox()
        Me.SuspendLayout()
        '
        'chk_IsEnabled
        '
        Me.chk_IsEnabled.AutoSize = True
        Me.chk_IsEnabled.Location = New System.Drawing.Point(15, 15)
        Me.chk_IsEnabled.Name = "chk_IsEnabled"
        Me.chk_IsEnabled.Size = New System.Drawing.Size(72, 16)
        Me.chk_IsEnabled.TabIndex = 0
        Me.chk_IsEnabled.Text = "启用"
        Me.chk_IsEnabled.UseVisualStyleBackColor = True
        '
        'lbl_Interval
        '
        Me.lbl_Interval.AutoSize = True
        Me.lbl_Interval.Location = New System.Drawing.Point(13, 47)
        Me.lbl_Interval.Name = "lbl_Interval"
        Me.lbl_Interval.Size = New System.Drawing.Size(89, 12)
        Me.lbl_Interval.TabIndex = 1
        Me.lbl_Interval.Text = "执行间隔(分钟)"
        '
        'txt_Interval
        '
        Me.txt_Interval.Location = New System.Drawing.Point(180, 43)
        Me.txt_Interval.Name = "txt_Interval"
        Me.txt_Interval.Size = New System.Drawing.Size(80, 21)
        Me.txt_Interval.TabIndex = 2
        '
        'chk_IsFromSelectedTerminal
        '
        Me.chk_IsFromSelectedTerminal.AutoSize = True
        Me.chk_IsFromSelectedTerminal.Location = New System.Drawing.Point(15, 77)
        Me.chk_IsFromSelectedTerminal.Name = "chk_IsFromSelectedTerminal"
        Me.chk_IsFromSelectedTerminal.Size = New System.Drawing.Size(156, 16)
        Me.chk_IsFromSelectedTerminal.TabIndex = 3
        Me.chk_IsFromSelectedTerminal.Text = "只对下列选中的终端机执行"
        Me.chk_IsFromSelectedTerminal.UseVisualStyleBackColor = True
        '
        'clb_Terminal
        '
        Me.clb_Terminal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clb_Terminal.CheckOnClick = True
        Me.clb_Terminal.FormattingEnabled = True
        Me.clb_Terminal.IntegralHeight = False
        Me.clb_Terminal.Location = New System.Drawing.Point(15, 102)
        Me.clb_Terminal.Name = "clb_Terminal"
        Me.clb_Terminal.Size = New System.Drawing.Size(380, 170)
        Me.clb_Terminal.TabIndex = 4
        '
        'AutoRunSettingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.clb_Terminal)
        Me.Controls.Add(Me.chk_IsFromSelectedTerminal)
        Me.Controls.Add(Me.txt_Interval)
        Me.Controls.Add(Me.lbl_Interval)
        Me.Controls.Add(Me.chk_IsEnabled)
        Me.Name = "AutoRunSettingControl"
        Me.Size = New System.Drawing.Size(409, 281)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk_IsEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Interval As System.Windows.Forms.Label
    Friend WithEvents txt_Interval As System.Windows.Forms.TextBox
    Friend WithEvents chk_IsFromSelectedTerminal As System.Windows.Forms.CheckBox
    Friend WithEvents clb_Terminal As System.Windows.Forms.CheckedListBox

End Class
