<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Option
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkDtgl = New System.Windows.Forms.CheckBox()
        Me.chkFkgl = New System.Windows.Forms.CheckBox()
        Me.chkSsjk = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtListenPort = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtClientPortSDK = New System.Windows.Forms.TextBox()
        Me.chkListenIPMode = New System.Windows.Forms.CheckBox()
        Me.txtListenIP = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtThreadAmount = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkEnableGroundFloor = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDtgl)
        Me.GroupBox1.Controls.Add(Me.chkFkgl)
        Me.GroupBox1.Controls.Add(Me.chkSsjk)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 50)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "功能模块"
        Me.GroupBox1.TabStop = False
        '
        'chkDtgl
        '
        Me.chkDtgl.AutoSize = True
        Me.chkDtgl.Location = New System.Drawing.Point(20, 22)
        Me.chkDtgl.Name = "chkDtgl"
        Me.chkDtgl.TabIndex = 1
        Me.chkDtgl.Text = "电梯管理"
        Me.chkDtgl.UseVisualStyleBackColor = True
        '
        'chkFkgl
        '
        Me.chkFkgl.AutoSize = True
        Me.chkFkgl.Location = New System.Drawing.Point(130, 22)
        Me.chkFkgl.Name = "chkFkgl"
        Me.chkFkgl.TabIndex = 2
        Me.chkFkgl.Text = "访客管理"
        Me.chkFkgl.UseVisualStyleBackColor = True
        '
        'chkSsjk
        '
        Me.chkSsjk.AutoSize = True
        Me.chkSsjk.Location = New System.Drawing.Point(240, 22)
        Me.chkSsjk.Name = "chkSsjk"
        Me.chkSsjk.TabIndex = 3
        Me.chkSsjk.Text = "实时监控"
        Me.chkSsjk.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtListenPort)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtClientPortSDK)
        Me.GroupBox2.Controls.Add(Me.chkListenIPMode)
        Me.GroupBox2.Controls.Add(Me.txtListenIP)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtThreadAmount)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 70)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 140)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.Text = "通讯"
        Me.GroupBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "控制器监听端口"
        '
        'txtListenPort
        '
        Me.txtListenPort.Location = New System.Drawing.Point(130, 20)
        Me.txtListenPort.Name = "txtListenPort"
        Me.txtListenPort.Size = New System.Drawing.Size(80, 21)
        Me.txtListenPort.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "客户端端口"
        '
        'txtClientPortSDK
        '
        Me.txtClientPortSDK.Location = New System.Drawing.Point(130, 47)
        Me.txtClientPortSDK.Name = "txtClientPortSDK"
        Me.txtClientPortSDK.Size = New System.Drawing.Size(80, 21)
        Me.txtClientPortSDK.TabIndex = 8
        '
        'chkListenIPMode
        '
        Me.chkListenIPMode.AutoSize = True
        Me.chkListenIPMode.Location = New System.Drawing.Point(20, 78)
        Me.chkListenIPMode.Name = "chkListenIPMode"
        Me.chkListenIPMode.TabIndex = 9
        Me.chkListenIPMode.Text = "绑定IP地址"
        Me.chkListenIPMode.UseVisualStyleBackColor = True
        '
        'txtListenIP
        '
        Me.txtListenIP.Location = New System.Drawing.Point(130, 74)
        Me.txtListenIP.Name = "txtListenIP"
        Me.txtListenIP.Size = New System.Drawing.Size(120, 21)
        Me.txtListenIP.TabIndex = 10
        Me.txtListenIP.Enabled = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "最大线程数"
        '
        'txtThreadAmount
        '
        Me.txtThreadAmount.Location = New System.Drawing.Point(130, 101)
        Me.txtThreadAmount.Name = "txtThreadAmount"
        Me.txtThreadAmount.Size = New System.Drawing.Size(80, 21)
        Me.txtThreadAmount.TabIndex = 12
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkEnableGroundFloor)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 218)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(360, 50)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.Text = "电梯"
        Me.GroupBox3.TabStop = False
        '
        'chkEnableGroundFloor
        '
        Me.chkEnableGroundFloor.AutoSize = True
        Me.chkEnableGroundFloor.Location = New System.Drawing.Point(20, 22)
        Me.chkEnableGroundFloor.Name = "chkEnableGroundFloor"
        Me.chkEnableGroundFloor.TabIndex = 14
        Me.chkEnableGroundFloor.Text = "楼层含0层"
        Me.chkEnableGroundFloor.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 278)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "修改后重新启动程序生效"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(186, 300)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 23)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(287, 300)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 23)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frm_Option
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 335)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Option"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "选项"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDtgl As System.Windows.Forms.CheckBox
    Friend WithEvents chkFkgl As System.Windows.Forms.CheckBox
    Friend WithEvents chkSsjk As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtListenPort As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtClientPortSDK As System.Windows.Forms.TextBox
    Friend WithEvents chkListenIPMode As System.Windows.Forms.CheckBox
    Friend WithEvents txtListenIP As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtThreadAmount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnableGroundFloor As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
