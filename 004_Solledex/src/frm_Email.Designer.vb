<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Email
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabGeneral = New System.Windows.Forms.TabPage
        Me.txtSmtpServer = New System.Windows.Forms.TextBox
        Me.txtSmtpPort = New System.Windows.Forms.TextBox
        Me.txtAccount = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.chkEnableSSL = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkIsEnabled = New System.Windows.Forms.CheckBox
        Me.TabTr1 = New System.Windows.Forms.TabPage
        Me.pnlEvent1 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAddAddress = New System.Windows.Forms.Button
        Me.btnDeleteAddress = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabTr2 = New System.Windows.Forms.TabPage
        Me.pnlPreowe = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbZQUnit2 = New System.Windows.Forms.ComboBox
        Me.txtPreoweMessage = New System.Windows.Forms.TextBox
        Me.cmbZQCount2 = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.dtpZQ2 = New System.Windows.Forms.DateTimePicker
        Me.numPreoweDay = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.pnlOwe = New System.Windows.Forms.Panel
        Me.txtOweFeeMessage = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbZQUnit1 = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbZQCount1 = New System.Windows.Forms.ComboBox
        Me.dtpZQ1 = New System.Windows.Forms.DateTimePicker
        Me.chkEnablePreoweFee = New System.Windows.Forms.CheckBox
        Me.chkEnableOweFee = New System.Windows.Forms.CheckBox
        Me.TabTr3 = New System.Windows.Forms.TabPage
        Me.btnRemoveAddressManual = New System.Windows.Forms.Button
        Me.btnAddAddressManual = New System.Windows.Forms.Button
        Me.txtAddressManual = New System.Windows.Forms.TextBox
        Me.lstAddressManual = New System.Windows.Forms.ListBox
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabHouse = New System.Windows.Forms.TabPage
        Me.TabCompany = New System.Windows.Forms.TabPage
        Me.TabCarPlace = New System.Windows.Forms.TabPage
        Me.btnSend = New System.Windows.Forms.Button
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.TabTr1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabTr2.SuspendLayout()
        Me.pnlPreowe.SuspendLayout()
        CType(Me.numPreoweDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOwe.SuspendLayout()
        Me.TabTr3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabGeneral)
        Me.TabControl1.Controls.Add(Me.TabTr1)
        Me.TabControl1.Controls.Add(Me.TabTr2)
        Me.TabControl1.Controls.Add(Me.TabTr3)
        Me.TabControl1.Location = New System.Drawing.Point(9, 7)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(527, 388)
        Me.TabControl1.TabIndex = 0
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.Label1)
        Me.TabGeneral.Controls.Add(Me.txtSmtpServer)
        Me.TabGeneral.Controls.Add(Me.Label2)
        Me.TabGeneral.Controls.Add(Me.txtSmtpPort)
        Me.TabGeneral.Controls.Add(Me.Label14)
        Me.TabGeneral.Controls.Add(Me.txtAccount)
        Me.TabGeneral.Controls.Add(Me.Label15)
        Me.TabGeneral.Controls.Add(Me.txtPassword)
        Me.TabGeneral.Controls.Add(Me.Label16)
        Me.TabGeneral.Controls.Add(Me.txtFrom)
        Me.TabGeneral.Controls.Add(Me.chkEnableSSL)
        Me.TabGeneral.Controls.Add(Me.chkIsEnabled)
        Me.TabGeneral.Location = New System.Drawing.Point(4, 21)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGeneral.Size = New System.Drawing.Size(519, 363)
        Me.TabGeneral.TabIndex = 0
        Me.TabGeneral.Text = "常规"
        Me.TabGeneral.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SMTP服务器"
        '
        'txtSmtpServer
        '
        Me.txtSmtpServer.Location = New System.Drawing.Point(130, 62)
        Me.txtSmtpServer.Name = "txtSmtpServer"
        Me.txtSmtpServer.Size = New System.Drawing.Size(240, 21)
        Me.txtSmtpServer.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(48, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "端口"
        '
        'txtSmtpPort
        '
        Me.txtSmtpPort.Location = New System.Drawing.Point(130, 92)
        Me.txtSmtpPort.Name = "txtSmtpPort"
        Me.txtSmtpPort.Size = New System.Drawing.Size(60, 21)
        Me.txtSmtpPort.TabIndex = 4
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(48, 155)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "账号"
        '
        'txtAccount
        '
        Me.txtAccount.Location = New System.Drawing.Point(130, 152)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(240, 21)
        Me.txtAccount.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(48, 185)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "密码"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(130, 182)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(240, 21)
        Me.txtPassword.TabIndex = 8
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(48, 215)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "发件人地址"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(130, 212)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(240, 21)
        Me.txtFrom.TabIndex = 10
        '
        'chkEnableSSL
        '
        Me.chkEnableSSL.AutoSize = True
        Me.chkEnableSSL.Location = New System.Drawing.Point(130, 122)
        Me.chkEnableSSL.Name = "chkEnableSSL"
        Me.chkEnableSSL.Size = New System.Drawing.Size(66, 16)
        Me.chkEnableSSL.TabIndex = 5
        Me.chkEnableSSL.Text = "SSL加密"
        Me.chkEnableSSL.UseVisualStyleBackColor = True
        '
        'chkIsEnabled
        '
        Me.chkIsEnabled.AutoSize = True
        Me.chkIsEnabled.Location = New System.Drawing.Point(25, 29)
        Me.chkIsEnabled.Name = "chkIsEnabled"
        Me.chkIsEnabled.Size = New System.Drawing.Size(48, 16)
        Me.chkIsEnabled.TabIndex = 0
        Me.chkIsEnabled.Text = "启用"
        Me.chkIsEnabled.UseVisualStyleBackColor = True
        '
        'TabTr1
        '
        Me.TabTr1.Controls.Add(Me.pnlEvent1)
        Me.TabTr1.Controls.Add(Me.Panel1)
        Me.TabTr1.Location = New System.Drawing.Point(4, 21)
        Me.TabTr1.Name = "TabTr1"
        Me.TabTr1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTr1.Size = New System.Drawing.Size(519, 363)
        Me.TabTr1.TabIndex = 1
        Me.TabTr1.Text = "触发条件1"
        Me.TabTr1.UseVisualStyleBackColor = True
        '
        'pnlEvent1
        '
        Me.pnlEvent1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlEvent1.Location = New System.Drawing.Point(3, 3)
        Me.pnlEvent1.Name = "pnlEvent1"
        Me.pnlEvent1.Size = New System.Drawing.Size(352, 357)
        Me.pnlEvent1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAddAddress)
        Me.Panel1.Controls.Add(Me.btnDeleteAddress)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.txtAddress)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(350, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(166, 357)
        Me.Panel1.TabIndex = 0
        '
        'btnAddAddress
        '
        Me.btnAddAddress.Location = New System.Drawing.Point(84, 57)
        Me.btnAddAddress.Name = "btnAddAddress"
        Me.btnAddAddress.Size = New System.Drawing.Size(66, 23)
        Me.btnAddAddress.TabIndex = 3
        Me.btnAddAddress.Text = "添加地址"
        Me.btnAddAddress.UseVisualStyleBackColor = True
        '
        'btnDeleteAddress
        '
        Me.btnDeleteAddress.Location = New System.Drawing.Point(11, 57)
        Me.btnDeleteAddress.Name = "btnDeleteAddress"
        Me.btnDeleteAddress.Size = New System.Drawing.Size(67, 23)
        Me.btnDeleteAddress.TabIndex = 3
        Me.btnDeleteAddress.Text = "删除地址"
        Me.btnDeleteAddress.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(11, 83)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(139, 268)
        Me.ListBox1.TabIndex = 2
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(11, 30)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(139, 21)
        Me.txtAddress.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "接收人邮件地址"
        '
        'TabTr2
        '
        Me.TabTr2.Controls.Add(Me.pnlPreowe)
        Me.TabTr2.Controls.Add(Me.pnlOwe)
        Me.TabTr2.Controls.Add(Me.chkEnablePreoweFee)
        Me.TabTr2.Controls.Add(Me.chkEnableOweFee)
        Me.TabTr2.Location = New System.Drawing.Point(4, 21)
        Me.TabTr2.Name = "TabTr2"
        Me.TabTr2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTr2.Size = New System.Drawing.Size(519, 363)
        Me.TabTr2.TabIndex = 2
        Me.TabTr2.Text = "触发条件2"
        Me.TabTr2.UseVisualStyleBackColor = True
        '
        'pnlPreowe
        '
        Me.pnlPreowe.Controls.Add(Me.Label6)
        Me.pnlPreowe.Controls.Add(Me.Label5)
        Me.pnlPreowe.Controls.Add(Me.cmbZQUnit2)
        Me.pnlPreowe.Controls.Add(Me.txtPreoweMessage)
        Me.pnlPreowe.Controls.Add(Me.cmbZQCount2)
        Me.pnlPreowe.Controls.Add(Me.Label11)
        Me.pnlPreowe.Controls.Add(Me.dtpZQ2)
        Me.pnlPreowe.Controls.Add(Me.numPreoweDay)
        Me.pnlPreowe.Controls.Add(Me.Label12)
        Me.pnlPreowe.Enabled = False
        Me.pnlPreowe.Location = New System.Drawing.Point(62, 195)
        Me.pnlPreowe.Name = "pnlPreowe"
        Me.pnlPreowe.Size = New System.Drawing.Size(421, 153)
        Me.pnlPreowe.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "提前天数"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "邮件内容"
        '
        'cmbZQUnit2
        '
        Me.cmbZQUnit2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZQUnit2.FormattingEnabled = True
        Me.cmbZQUnit2.Items.AddRange(New Object() {"天", "周", "月"})
        Me.cmbZQUnit2.Location = New System.Drawing.Point(314, 115)
        Me.cmbZQUnit2.Name = "cmbZQUnit2"
        Me.cmbZQUnit2.Size = New System.Drawing.Size(66, 20)
        Me.cmbZQUnit2.TabIndex = 5
        '
        'txtPreoweMessage
        '
        Me.txtPreoweMessage.Location = New System.Drawing.Point(5, 67)
        Me.txtPreoweMessage.Multiline = True
        Me.txtPreoweMessage.Name = "txtPreoweMessage"
        Me.txtPreoweMessage.Size = New System.Drawing.Size(319, 40)
        Me.txtPreoweMessage.TabIndex = 2
        '
        'cmbZQCount2
        '
        Me.cmbZQCount2.DropDownHeight = 300
        Me.cmbZQCount2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZQCount2.FormattingEnabled = True
        Me.cmbZQCount2.IntegralHeight = False
        Me.cmbZQCount2.Location = New System.Drawing.Point(223, 115)
        Me.cmbZQCount2.Name = "cmbZQCount2"
        Me.cmbZQCount2.Size = New System.Drawing.Size(85, 20)
        Me.cmbZQCount2.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "发送时间"
        '
        'dtpZQ2
        '
        Me.dtpZQ2.CustomFormat = "HH:mm"
        Me.dtpZQ2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpZQ2.Location = New System.Drawing.Point(64, 113)
        Me.dtpZQ2.Name = "dtpZQ2"
        Me.dtpZQ2.ShowUpDown = True
        Me.dtpZQ2.Size = New System.Drawing.Size(60, 21)
        Me.dtpZQ2.TabIndex = 4
        '
        'numPreoweDay
        '
        Me.numPreoweDay.Location = New System.Drawing.Point(5, 19)
        Me.numPreoweDay.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.numPreoweDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numPreoweDay.Name = "numPreoweDay"
        Me.numPreoweDay.Size = New System.Drawing.Size(89, 21)
        Me.numPreoweDay.TabIndex = 3
        Me.numPreoweDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(168, 118)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "重复周期"
        '
        'pnlOwe
        '
        Me.pnlOwe.Controls.Add(Me.txtOweFeeMessage)
        Me.pnlOwe.Controls.Add(Me.Label4)
        Me.pnlOwe.Controls.Add(Me.cmbZQUnit1)
        Me.pnlOwe.Controls.Add(Me.Label9)
        Me.pnlOwe.Controls.Add(Me.Label10)
        Me.pnlOwe.Controls.Add(Me.cmbZQCount1)
        Me.pnlOwe.Controls.Add(Me.dtpZQ1)
        Me.pnlOwe.Enabled = False
        Me.pnlOwe.Location = New System.Drawing.Point(62, 59)
        Me.pnlOwe.Name = "pnlOwe"
        Me.pnlOwe.Size = New System.Drawing.Size(421, 103)
        Me.pnlOwe.TabIndex = 6
        '
        'txtOweFeeMessage
        '
        Me.txtOweFeeMessage.Location = New System.Drawing.Point(3, 18)
        Me.txtOweFeeMessage.Multiline = True
        Me.txtOweFeeMessage.Name = "txtOweFeeMessage"
        Me.txtOweFeeMessage.Size = New System.Drawing.Size(319, 40)
        Me.txtOweFeeMessage.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "邮件内容"
        '
        'cmbZQUnit1
        '
        Me.cmbZQUnit1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZQUnit1.FormattingEnabled = True
        Me.cmbZQUnit1.Items.AddRange(New Object() {"天", "周", "月"})
        Me.cmbZQUnit1.Location = New System.Drawing.Point(312, 67)
        Me.cmbZQUnit1.Name = "cmbZQUnit1"
        Me.cmbZQUnit1.Size = New System.Drawing.Size(66, 20)
        Me.cmbZQUnit1.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "发送时间"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(166, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "重复周期"
        '
        'cmbZQCount1
        '
        Me.cmbZQCount1.DropDownHeight = 300
        Me.cmbZQCount1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZQCount1.FormattingEnabled = True
        Me.cmbZQCount1.IntegralHeight = False
        Me.cmbZQCount1.Location = New System.Drawing.Point(221, 67)
        Me.cmbZQCount1.Name = "cmbZQCount1"
        Me.cmbZQCount1.Size = New System.Drawing.Size(85, 20)
        Me.cmbZQCount1.TabIndex = 5
        '
        'dtpZQ1
        '
        Me.dtpZQ1.CustomFormat = "HH:mm"
        Me.dtpZQ1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpZQ1.Location = New System.Drawing.Point(62, 65)
        Me.dtpZQ1.Name = "dtpZQ1"
        Me.dtpZQ1.ShowUpDown = True
        Me.dtpZQ1.Size = New System.Drawing.Size(60, 21)
        Me.dtpZQ1.TabIndex = 4
        '
        'chkEnablePreoweFee
        '
        Me.chkEnablePreoweFee.AutoSize = True
        Me.chkEnablePreoweFee.Location = New System.Drawing.Point(43, 173)
        Me.chkEnablePreoweFee.Name = "chkEnablePreoweFee"
        Me.chkEnablePreoweFee.Size = New System.Drawing.Size(108, 16)
        Me.chkEnablePreoweFee.TabIndex = 0
        Me.chkEnablePreoweFee.Text = "启用将到期提醒"
        Me.chkEnablePreoweFee.UseVisualStyleBackColor = True
        '
        'chkEnableOweFee
        '
        Me.chkEnableOweFee.AutoSize = True
        Me.chkEnableOweFee.Location = New System.Drawing.Point(43, 37)
        Me.chkEnableOweFee.Name = "chkEnableOweFee"
        Me.chkEnableOweFee.Size = New System.Drawing.Size(96, 16)
        Me.chkEnableOweFee.TabIndex = 0
        Me.chkEnableOweFee.Text = "启用欠费提醒"
        Me.chkEnableOweFee.UseVisualStyleBackColor = True
        '
        'TabTr3
        '
        Me.TabTr3.Controls.Add(Me.btnRemoveAddressManual)
        Me.TabTr3.Controls.Add(Me.btnAddAddressManual)
        Me.TabTr3.Controls.Add(Me.txtAddressManual)
        Me.TabTr3.Controls.Add(Me.lstAddressManual)
        Me.TabTr3.Controls.Add(Me.TabControl2)
        Me.TabTr3.Controls.Add(Me.btnSend)
        Me.TabTr3.Controls.Add(Me.txtMessage)
        Me.TabTr3.Controls.Add(Me.Label8)
        Me.TabTr3.Controls.Add(Me.Label13)
        Me.TabTr3.Controls.Add(Me.Label7)
        Me.TabTr3.Location = New System.Drawing.Point(4, 21)
        Me.TabTr3.Name = "TabTr3"
        Me.TabTr3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTr3.Size = New System.Drawing.Size(519, 363)
        Me.TabTr3.TabIndex = 3
        Me.TabTr3.Text = "邮件群发"
        Me.TabTr3.UseVisualStyleBackColor = True
        '
        'btnRemoveAddressManual
        '
        Me.btnRemoveAddressManual.Location = New System.Drawing.Point(84, 200)
        Me.btnRemoveAddressManual.Name = "btnRemoveAddressManual"
        Me.btnRemoveAddressManual.Size = New System.Drawing.Size(60, 23)
        Me.btnRemoveAddressManual.TabIndex = 9
        Me.btnRemoveAddressManual.Text = "移除"
        Me.btnRemoveAddressManual.UseVisualStyleBackColor = True
        '
        'btnAddAddressManual
        '
        Me.btnAddAddressManual.Location = New System.Drawing.Point(18, 200)
        Me.btnAddAddressManual.Name = "btnAddAddressManual"
        Me.btnAddAddressManual.Size = New System.Drawing.Size(60, 23)
        Me.btnAddAddressManual.TabIndex = 9
        Me.btnAddAddressManual.Text = "加入"
        Me.btnAddAddressManual.UseVisualStyleBackColor = True
        '
        'txtAddressManual
        '
        Me.txtAddressManual.Location = New System.Drawing.Point(18, 155)
        Me.txtAddressManual.Multiline = True
        Me.txtAddressManual.Name = "txtAddressManual"
        Me.txtAddressManual.Size = New System.Drawing.Size(160, 40)
        Me.txtAddressManual.TabIndex = 8
        '
        'lstAddressManual
        '
        Me.lstAddressManual.FormattingEnabled = True
        Me.lstAddressManual.ItemHeight = 12
        Me.lstAddressManual.Location = New System.Drawing.Point(18, 228)
        Me.lstAddressManual.Name = "lstAddressManual"
        Me.lstAddressManual.Size = New System.Drawing.Size(160, 88)
        Me.lstAddressManual.TabIndex = 7
        '
        'TabControl2
        '
        Me.TabControl2.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl2.Controls.Add(Me.TabHouse)
        Me.TabControl2.Controls.Add(Me.TabCompany)
        Me.TabControl2.Controls.Add(Me.TabCarPlace)
        Me.TabControl2.Location = New System.Drawing.Point(192, 32)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(327, 327)
        Me.TabControl2.TabIndex = 6
        '
        'TabHouse
        '
        Me.TabHouse.BackColor = System.Drawing.SystemColors.Window
        Me.TabHouse.Location = New System.Drawing.Point(4, 4)
        Me.TabHouse.Name = "TabHouse"
        Me.TabHouse.Padding = New System.Windows.Forms.Padding(3)
        Me.TabHouse.Size = New System.Drawing.Size(319, 302)
        Me.TabHouse.TabIndex = 0
        Me.TabHouse.Text = "住宅"
        '
        'TabCompany
        '
        Me.TabCompany.Location = New System.Drawing.Point(4, 4)
        Me.TabCompany.Name = "TabCompany"
        Me.TabCompany.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCompany.Size = New System.Drawing.Size(319, 302)
        Me.TabCompany.TabIndex = 1
        Me.TabCompany.Text = "商铺"
        Me.TabCompany.UseVisualStyleBackColor = True
        '
        'TabCarPlace
        '
        Me.TabCarPlace.Location = New System.Drawing.Point(4, 4)
        Me.TabCarPlace.Name = "TabCarPlace"
        Me.TabCarPlace.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCarPlace.Size = New System.Drawing.Size(319, 302)
        Me.TabCarPlace.TabIndex = 2
        Me.TabCarPlace.Text = "停车位"
        Me.TabCarPlace.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(35, 321)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(124, 26)
        Me.btnSend.TabIndex = 5
        Me.btnSend.Text = "立即发送"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(18, 32)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(157, 82)
        Me.txtMessage.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(190, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 12)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "收件人"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(113, 12)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "其他接收邮件的地址"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "邮件内容"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(343, 401)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(85, 23)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(447, 401)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frm_Email
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(543, 432)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Email"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "邮件通知"
        Me.TabControl1.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.TabGeneral.PerformLayout()
        Me.TabTr1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabTr2.ResumeLayout(False)
        Me.TabTr2.PerformLayout()
        Me.pnlPreowe.ResumeLayout(False)
        Me.pnlPreowe.PerformLayout()
        CType(Me.numPreoweDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOwe.ResumeLayout(False)
        Me.pnlOwe.PerformLayout()
        Me.TabTr3.ResumeLayout(False)
        Me.TabTr3.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabTr1 As System.Windows.Forms.TabPage
    Friend WithEvents TabTr2 As System.Windows.Forms.TabPage
    Friend WithEvents TabTr3 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkIsEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents pnlEvent1 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numPreoweDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPreoweMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtOweFeeMessage As System.Windows.Forms.TextBox
    Friend WithEvents chkEnablePreoweFee As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkEnableOweFee As System.Windows.Forms.CheckBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnAddAddress As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAddress As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents cmbZQUnit1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbZQCount1 As System.Windows.Forms.ComboBox
    Friend WithEvents dtpZQ1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbZQUnit2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbZQCount2 As System.Windows.Forms.ComboBox
    Friend WithEvents dtpZQ2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlPreowe As System.Windows.Forms.Panel
    Friend WithEvents pnlOwe As System.Windows.Forms.Panel
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabHouse As System.Windows.Forms.TabPage
    Friend WithEvents TabCompany As System.Windows.Forms.TabPage
    Friend WithEvents TabCarPlace As System.Windows.Forms.TabPage
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAddressManual As System.Windows.Forms.Button
    Friend WithEvents btnAddAddressManual As System.Windows.Forms.Button
    Friend WithEvents txtAddressManual As System.Windows.Forms.TextBox
    Friend WithEvents lstAddressManual As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSmtpServer As System.Windows.Forms.TextBox
    Friend WithEvents txtSmtpPort As System.Windows.Forms.TextBox
    Friend WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkEnableSSL As System.Windows.Forms.CheckBox
End Class
