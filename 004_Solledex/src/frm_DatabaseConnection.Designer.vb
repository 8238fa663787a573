<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DatabaseConnection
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
        Me.Tab_DBType = New System.Windows.Forms.TabPage()
        Me.lbl_DBType_Description = New System.Windows.Forms.Label()
        Me.rad_SQLServer = New System.Windows.Forms.RadioButton()
        Me.rad_SQLexpress = New System.Windows.Forms.RadioButton()
        Me.rad_Access = New System.Windows.Forms.RadioButton()
        Me.Tab_DBConnection = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grp_SQLServer = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txt_ServerName = New System.Windows.Forms.TextBox()
        Me.lbl_ServerName = New System.Windows.Forms.Label()
        Me.grp_LocalFile = New System.Windows.Forms.GroupBox()
        Me.btn_Browse = New System.Windows.Forms.Button()
        Me.txt_FilePath = New System.Windows.Forms.TextBox()
        Me.Tab_Test = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.pnl_UsernameAndPassword = New System.Windows.Forms.Panel()
        Me.txt_Account = New System.Windows.Forms.TextBox()
        Me.lbl_Password = New System.Windows.Forms.Label()
        Me.lbl_Account = New System.Windows.Forms.Label()
        Me.txt_Password = New System.Windows.Forms.TextBox()
        Me.btn_TestConnection = New System.Windows.Forms.Button()
        Me.rad_AccountPassword = New System.Windows.Forms.RadioButton()
        Me.rad_NT = New System.Windows.Forms.RadioButton()
        Me.lbl_LogonInfo = New System.Windows.Forms.Label()
        Me.Tab_Ok = New System.Windows.Forms.TabPage()
        Me.btnCreateDatabase = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.txt_DatabaseName = New System.Windows.Forms.TextBox()
        Me.lbl_DatabaseName = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.Tab_DBType.SuspendLayout()
        Me.Tab_DBConnection.SuspendLayout()
        Me.grp_SQLServer.SuspendLayout()
        Me.grp_LocalFile.SuspendLayout()
        Me.Tab_Test.SuspendLayout()
        Me.pnl_UsernameAndPassword.SuspendLayout()
        Me.Tab_Ok.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_DBType)
        Me.TabControl1.Controls.Add(Me.Tab_DBConnection)
        Me.TabControl1.Controls.Add(Me.Tab_Test)
        Me.TabControl1.Controls.Add(Me.Tab_Ok)
        Me.TabControl1.Location = New System.Drawing.Point(12, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(496, 356)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_DBType
        '
        Me.Tab_DBType.Controls.Add(Me.lbl_DBType_Description)
        Me.Tab_DBType.Controls.Add(Me.rad_SQLServer)
        Me.Tab_DBType.Controls.Add(Me.rad_SQLexpress)
        Me.Tab_DBType.Controls.Add(Me.rad_Access)
        Me.Tab_DBType.Location = New System.Drawing.Point(4, 22)
        Me.Tab_DBType.Name = "Tab_DBType"
        Me.Tab_DBType.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_DBType.Size = New System.Drawing.Size(488, 330)
        Me.Tab_DBType.TabIndex = 0
        Me.Tab_DBType.Text = "第一步"
        Me.Tab_DBType.UseVisualStyleBackColor = True
        '
        'lbl_DBType_Description
        '
        Me.lbl_DBType_Description.Location = New System.Drawing.Point(35, 14)
        Me.lbl_DBType_Description.Name = "lbl_DBType_Description"
        Me.lbl_DBType_Description.Size = New System.Drawing.Size(307, 33)
        Me.lbl_DBType_Description.TabIndex = 1
        Me.lbl_DBType_Description.Text = "选择使用何种数据库"
        '
        'rad_SQLServer
        '
        Me.rad_SQLServer.AutoSize = True
        Me.rad_SQLServer.Checked = True
        Me.rad_SQLServer.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rad_SQLServer.Location = New System.Drawing.Point(37, 60)
        Me.rad_SQLServer.Name = "rad_SQLServer"
        Me.rad_SQLServer.Size = New System.Drawing.Size(107, 16)
        Me.rad_SQLServer.TabIndex = 0
        Me.rad_SQLServer.TabStop = True
        Me.rad_SQLServer.Text = "MSSQL Server"
        Me.rad_SQLServer.UseVisualStyleBackColor = True
        '
        'rad_SQLexpress
        '
        Me.rad_SQLexpress.AutoSize = True
        Me.rad_SQLexpress.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rad_SQLexpress.Location = New System.Drawing.Point(37, 97)
        Me.rad_SQLexpress.Name = "rad_SQLexpress"
        Me.rad_SQLexpress.Size = New System.Drawing.Size(114, 16)
        Me.rad_SQLexpress.TabIndex = 0
        Me.rad_SQLexpress.Text = "MSSQL Express"
        Me.rad_SQLexpress.UseVisualStyleBackColor = True
        '
        'rad_Access
        '
        Me.rad_Access.AutoSize = True
        Me.rad_Access.Enabled = False
        Me.rad_Access.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rad_Access.Location = New System.Drawing.Point(37, 132)
        Me.rad_Access.Name = "rad_Access"
        Me.rad_Access.Size = New System.Drawing.Size(65, 16)
        Me.rad_Access.TabIndex = 0
        Me.rad_Access.Text = "Access"
        Me.rad_Access.UseVisualStyleBackColor = True
        Me.rad_Access.Visible = False
        '
        'Tab_DBConnection
        '
        Me.Tab_DBConnection.Controls.Add(Me.Label3)
        Me.Tab_DBConnection.Controls.Add(Me.grp_SQLServer)
        Me.Tab_DBConnection.Controls.Add(Me.grp_LocalFile)
        Me.Tab_DBConnection.Location = New System.Drawing.Point(4, 22)
        Me.Tab_DBConnection.Name = "Tab_DBConnection"
        Me.Tab_DBConnection.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_DBConnection.Size = New System.Drawing.Size(488, 330)
        Me.Tab_DBConnection.TabIndex = 1
        Me.Tab_DBConnection.Text = "第一步"
        Me.Tab_DBConnection.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 308)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(402, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "如果您不太清楚，可以加入QQ群(12345678)免费获取帮助。"
        '
        'grp_SQLServer
        '
        Me.grp_SQLServer.Controls.Add(Me.Label2)
        Me.grp_SQLServer.Controls.Add(Me.Label1)
        Me.grp_SQLServer.Controls.Add(Me.Button1)
        Me.grp_SQLServer.Controls.Add(Me.txt_ServerName)
        Me.grp_SQLServer.Controls.Add(Me.lbl_ServerName)
        Me.grp_SQLServer.Location = New System.Drawing.Point(6, 65)
        Me.grp_SQLServer.Name = "grp_SQLServer"
        Me.grp_SQLServer.Size = New System.Drawing.Size(451, 241)
        Me.grp_SQLServer.TabIndex = 1
        Me.grp_SQLServer.TabStop = False
        Me.grp_SQLServer.Text = "SQL Server"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Image = My.Resources.Resources.tips
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.Location = New System.Drawing.Point(19, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 68)
        Me.Label2.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Location = New System.Drawing.Point(92, 141)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(307, 97)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "当您初次看到这个界面时，表示系统没有连接到默认的数据库，可能您的电脑上已安装了其他版本的SQL数据库，此向导将引导" & _
            "您完成数据库的安装。"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(276, 93)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "下一步"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txt_ServerName
        '
        Me.txt_ServerName.Location = New System.Drawing.Point(94, 95)
        Me.txt_ServerName.Name = "txt_ServerName"
        Me.txt_ServerName.Size = New System.Drawing.Size(176, 21)
        Me.txt_ServerName.TabIndex = 4
        Me.txt_ServerName.Text = "(local)"
        '
        'lbl_ServerName
        '
        Me.lbl_ServerName.AutoSize = True
        Me.lbl_ServerName.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_ServerName.ForeColor = System.Drawing.Color.Blue
        Me.lbl_ServerName.Location = New System.Drawing.Point(20, 40)
        Me.lbl_ServerName.Name = "lbl_ServerName"
        Me.lbl_ServerName.Size = New System.Drawing.Size(408, 16)
        Me.lbl_ServerName.TabIndex = 0
        Me.lbl_ServerName.Text = "请输入需要连接的SQL Server服务器的IP地址或实例名称"
        '
        'grp_LocalFile
        '
        Me.grp_LocalFile.Controls.Add(Me.btn_Browse)
        Me.grp_LocalFile.Controls.Add(Me.txt_FilePath)
        Me.grp_LocalFile.Location = New System.Drawing.Point(12, 5)
        Me.grp_LocalFile.Name = "grp_LocalFile"
        Me.grp_LocalFile.Size = New System.Drawing.Size(334, 54)
        Me.grp_LocalFile.TabIndex = 0
        Me.grp_LocalFile.TabStop = False
        Me.grp_LocalFile.Text = "*.mdf"
        '
        'btn_Browse
        '
        Me.btn_Browse.Location = New System.Drawing.Point(295, 20)
        Me.btn_Browse.Name = "btn_Browse"
        Me.btn_Browse.Size = New System.Drawing.Size(35, 23)
        Me.btn_Browse.TabIndex = 1
        Me.btn_Browse.Text = "..."
        Me.btn_Browse.UseVisualStyleBackColor = True
        '
        'txt_FilePath
        '
        Me.txt_FilePath.Location = New System.Drawing.Point(6, 20)
        Me.txt_FilePath.Name = "txt_FilePath"
        Me.txt_FilePath.Size = New System.Drawing.Size(283, 21)
        Me.txt_FilePath.TabIndex = 1
        '
        'Tab_Test
        '
        Me.Tab_Test.Controls.Add(Me.Button2)
        Me.Tab_Test.Controls.Add(Me.pnl_UsernameAndPassword)
        Me.Tab_Test.Controls.Add(Me.btn_TestConnection)
        Me.Tab_Test.Controls.Add(Me.rad_AccountPassword)
        Me.Tab_Test.Controls.Add(Me.rad_NT)
        Me.Tab_Test.Controls.Add(Me.lbl_LogonInfo)
        Me.Tab_Test.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Test.Name = "Tab_Test"
        Me.Tab_Test.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Test.Size = New System.Drawing.Size(488, 330)
        Me.Tab_Test.TabIndex = 2
        Me.Tab_Test.Text = "第二步"
        Me.Tab_Test.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(358, 172)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "下一步"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'pnl_UsernameAndPassword
        '
        Me.pnl_UsernameAndPassword.Controls.Add(Me.txt_Account)
        Me.pnl_UsernameAndPassword.Controls.Add(Me.lbl_Password)
        Me.pnl_UsernameAndPassword.Controls.Add(Me.lbl_Account)
        Me.pnl_UsernameAndPassword.Controls.Add(Me.txt_Password)
        Me.pnl_UsernameAndPassword.Enabled = False
        Me.pnl_UsernameAndPassword.Location = New System.Drawing.Point(68, 110)
        Me.pnl_UsernameAndPassword.Name = "pnl_UsernameAndPassword"
        Me.pnl_UsernameAndPassword.Size = New System.Drawing.Size(284, 101)
        Me.pnl_UsernameAndPassword.TabIndex = 10
        '
        'txt_Account
        '
        Me.txt_Account.Location = New System.Drawing.Point(114, 18)
        Me.txt_Account.Name = "txt_Account"
        Me.txt_Account.Size = New System.Drawing.Size(127, 21)
        Me.txt_Account.TabIndex = 3
        '
        'lbl_Password
        '
        Me.lbl_Password.Location = New System.Drawing.Point(69, 67)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(42, 12)
        Me.lbl_Password.TabIndex = 0
        Me.lbl_Password.Text = "密码"
        Me.lbl_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Account
        '
        Me.lbl_Account.Location = New System.Drawing.Point(67, 21)
        Me.lbl_Account.Name = "lbl_Account"
        Me.lbl_Account.Size = New System.Drawing.Size(44, 12)
        Me.lbl_Account.TabIndex = 0
        Me.lbl_Account.Text = "名称"
        Me.lbl_Account.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(114, 64)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(127, 21)
        Me.txt_Password.TabIndex = 3
        '
        'btn_TestConnection
        '
        Me.btn_TestConnection.Location = New System.Drawing.Point(358, 138)
        Me.btn_TestConnection.Name = "btn_TestConnection"
        Me.btn_TestConnection.Size = New System.Drawing.Size(75, 23)
        Me.btn_TestConnection.TabIndex = 9
        Me.btn_TestConnection.Text = "测试连接"
        Me.btn_TestConnection.UseVisualStyleBackColor = True
        '
        'rad_AccountPassword
        '
        Me.rad_AccountPassword.AutoSize = True
        Me.rad_AccountPassword.Location = New System.Drawing.Point(121, 88)
        Me.rad_AccountPassword.Name = "rad_AccountPassword"
        Me.rad_AccountPassword.Size = New System.Drawing.Size(167, 16)
        Me.rad_AccountPassword.TabIndex = 8
        Me.rad_AccountPassword.TabStop = True
        Me.rad_AccountPassword.Text = "使用指定的用户名称和密码"
        Me.rad_AccountPassword.UseVisualStyleBackColor = True
        '
        'rad_NT
        '
        Me.rad_NT.AutoSize = True
        Me.rad_NT.Checked = True
        Me.rad_NT.Location = New System.Drawing.Point(121, 54)
        Me.rad_NT.Name = "rad_NT"
        Me.rad_NT.Size = New System.Drawing.Size(203, 16)
        Me.rad_NT.TabIndex = 7
        Me.rad_NT.TabStop = True
        Me.rad_NT.Text = "使用 Windows NT 集成的安全设置"
        Me.rad_NT.UseVisualStyleBackColor = True
        '
        'lbl_LogonInfo
        '
        Me.lbl_LogonInfo.AutoSize = True
        Me.lbl_LogonInfo.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_LogonInfo.ForeColor = System.Drawing.Color.Blue
        Me.lbl_LogonInfo.Location = New System.Drawing.Point(26, 25)
        Me.lbl_LogonInfo.Name = "lbl_LogonInfo"
        Me.lbl_LogonInfo.Size = New System.Drawing.Size(104, 16)
        Me.lbl_LogonInfo.TabIndex = 6
        Me.lbl_LogonInfo.Text = "输入登陆信息"
        '
        'Tab_Ok
        '
        Me.Tab_Ok.Controls.Add(Me.btnCreateDatabase)
        Me.Tab_Ok.Controls.Add(Me.btn_OK)
        Me.Tab_Ok.Controls.Add(Me.txt_DatabaseName)
        Me.Tab_Ok.Controls.Add(Me.lbl_DatabaseName)
        Me.Tab_Ok.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Ok.Name = "Tab_Ok"
        Me.Tab_Ok.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Ok.Size = New System.Drawing.Size(488, 330)
        Me.Tab_Ok.TabIndex = 3
        Me.Tab_Ok.Text = "第三步"
        Me.Tab_Ok.UseVisualStyleBackColor = True
        '
        'btnCreateDatabase
        '
        Me.btnCreateDatabase.Location = New System.Drawing.Point(359, 86)
        Me.btnCreateDatabase.Name = "btnCreateDatabase"
        Me.btnCreateDatabase.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateDatabase.TabIndex = 14
        Me.btnCreateDatabase.Text = "完成"
        Me.btnCreateDatabase.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(6, 301)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "完成"
        Me.btn_OK.UseVisualStyleBackColor = True
        Me.btn_OK.Visible = False
        '
        'txt_DatabaseName
        '
        Me.txt_DatabaseName.Location = New System.Drawing.Point(138, 88)
        Me.txt_DatabaseName.Name = "txt_DatabaseName"
        Me.txt_DatabaseName.Size = New System.Drawing.Size(199, 21)
        Me.txt_DatabaseName.TabIndex = 13
        '
        'lbl_DatabaseName
        '
        Me.lbl_DatabaseName.AutoSize = True
        Me.lbl_DatabaseName.Location = New System.Drawing.Point(54, 91)
        Me.lbl_DatabaseName.Name = "lbl_DatabaseName"
        Me.lbl_DatabaseName.Size = New System.Drawing.Size(65, 12)
        Me.lbl_DatabaseName.TabIndex = 12
        Me.lbl_DatabaseName.Text = "数据库名称"
        '
        'frm_DatabaseConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 362)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_DatabaseConnection"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "108"
        Me.Text = "数据库安装"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_DBType.ResumeLayout(False)
        Me.Tab_DBType.PerformLayout()
        Me.Tab_DBConnection.ResumeLayout(False)
        Me.Tab_DBConnection.PerformLayout()
        Me.grp_SQLServer.ResumeLayout(False)
        Me.grp_SQLServer.PerformLayout()
        Me.grp_LocalFile.ResumeLayout(False)
        Me.grp_LocalFile.PerformLayout()
        Me.Tab_Test.ResumeLayout(False)
        Me.Tab_Test.PerformLayout()
        Me.pnl_UsernameAndPassword.ResumeLayout(False)
        Me.pnl_UsernameAndPassword.PerformLayout()
        Me.Tab_Ok.ResumeLayout(False)
        Me.Tab_Ok.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_DBType As System.Windows.Forms.TabPage
    Friend WithEvents Tab_DBConnection As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_DBType_Description As System.Windows.Forms.Label
    Friend WithEvents rad_SQLServer As System.Windows.Forms.RadioButton
    Friend WithEvents rad_SQLexpress As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Access As System.Windows.Forms.RadioButton
    Friend WithEvents grp_SQLServer As System.Windows.Forms.GroupBox
    Friend WithEvents grp_LocalFile As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Browse As System.Windows.Forms.Button
    Friend WithEvents txt_FilePath As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ServerName As System.Windows.Forms.Label
    Friend WithEvents txt_ServerName As System.Windows.Forms.TextBox
    Friend WithEvents Tab_Test As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Ok As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pnl_UsernameAndPassword As System.Windows.Forms.Panel
    Friend WithEvents txt_Account As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents lbl_Account As System.Windows.Forms.Label
    Friend WithEvents txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents btn_TestConnection As System.Windows.Forms.Button
    Friend WithEvents rad_AccountPassword As System.Windows.Forms.RadioButton
    Friend WithEvents rad_NT As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_LogonInfo As System.Windows.Forms.Label
    Friend WithEvents btnCreateDatabase As System.Windows.Forms.Button
    Friend WithEvents txt_DatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_DatabaseName As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
