Partial Class frm_TerminalAndDoor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.MenuOwner = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnRefreshUser = New System.Windows.Forms.ToolStripMenuItem
        Me.btnModifyUser = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnDeleteUser = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btnDeleteDoor = New System.Windows.Forms.Button
        Me.btnDeleteTerminal = New System.Windows.Forms.Button
        Me.btnAddTerminal = New System.Windows.Forms.Button
        Me.btnAddDoor = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabTerminal = New System.Windows.Forms.TabPage
        Me.txtTerminalID = New System.Windows.Forms.TextBox
        Me.txtTerminalNote = New System.Windows.Forms.TextBox
        Me.btnUpdateTerminal = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_DortavoDNS = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnSaveTerminal = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblTerminalMessage = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_DortavoGateway = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbl_IPAddress = New System.Windows.Forms.Label
        Me.txtTerminalName = New System.Windows.Forms.TextBox
        Me.txt_WebManagementPort = New System.Windows.Forms.TextBox
        Me.lbl_AntiPassBack = New System.Windows.Forms.Label
        Me.txt_NextDortavoIP = New System.Windows.Forms.TextBox
        Me.lbl_SoftIP = New System.Windows.Forms.Label
        Me.txt_DortavoSubnetMask = New System.Windows.Forms.TextBox
        Me.lbl_SubnetMask = New System.Windows.Forms.Label
        Me.txt_SoftIPAddress = New System.Windows.Forms.TextBox
        Me.lbl_AntiDuress = New System.Windows.Forms.Label
        Me.txt_AntiDuress_Password = New System.Windows.Forms.TextBox
        Me.lbl_DNS = New System.Windows.Forms.Label
        Me.cbo_AntiPassBack = New System.Windows.Forms.ComboBox
        Me.txt_DortavoIPAddress = New System.Windows.Forms.TextBox
        Me.lbl_Gateway = New System.Windows.Forms.Label
        Me.lbl_WebManagementPort = New System.Windows.Forms.Label
        Me.lbl_AntiDuress_Password = New System.Windows.Forms.Label
        Me.lbl_NextDortavoIP = New System.Windows.Forms.Label
        Me.txt_ListenPort = New System.Windows.Forms.TextBox
        Me.txt_AntiPassBack_Time = New System.Windows.Forms.TextBox
        Me.cbo_AntiDuress = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Time = New System.Windows.Forms.Label
        Me.lbl_SoftPort = New System.Windows.Forms.Label
        Me.TabDoor = New System.Windows.Forms.TabPage
        Me.radIN = New System.Windows.Forms.RadioButton
        Me.radOut = New System.Windows.Forms.RadioButton
        Me.cmbDoorIndex = New System.Windows.Forms.ComboBox
        Me.lblDoorMessage = New System.Windows.Forms.Label
        Me.cmbDoorType = New System.Windows.Forms.ComboBox
        Me.btnUpdateDoor = New System.Windows.Forms.Button
        Me.txtDoorID = New System.Windows.Forms.TextBox
        Me.txtIPOut = New System.Windows.Forms.TextBox
        Me.nup_DoorOpenDelayTime = New System.Windows.Forms.NumericUpDown
        Me.txtIPIN = New System.Windows.Forms.TextBox
        Me.nup_LockReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbl_DoorCloseDelayTime = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnSaveDoor = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.lbl_DoorSensorMode = New System.Windows.Forms.Label
        Me.cbo_DoorSensorMode = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lbl_EntryLogRecordable = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbo_AccessLogRecord = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.lbl_DoorOpenDelayTime = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lbl_DoorOpenDelayTime_Unit = New System.Windows.Forms.Label
        Me.txtDoorName = New System.Windows.Forms.TextBox
        Me.lbl_DoorCloseDelayTime_Unit = New System.Windows.Forms.Label
        Me.cbo_DualInterlockingChecking = New System.Windows.Forms.ComboBox
        Me.lbl_DualInterLock = New System.Windows.Forms.Label
        Me.lbl_RemoteControlNeeded = New System.Windows.Forms.Label
        Me.cbo_RemoteGrantNeeded = New System.Windows.Forms.ComboBox
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded = New System.Windows.Forms.ComboBox
        Me.nup_AntiPassBackOutLevel = New System.Windows.Forms.NumericUpDown
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_CardOrCommonPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.nup_AntiPassBackINLevel = New System.Windows.Forms.NumericUpDown
        Me.lbl_Password_TZ = New System.Windows.Forms.Label
        Me.cbo_CommonPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.lbl_ExitButton_TZ = New System.Windows.Forms.Label
        Me.cbo_LockReleaseTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.lbl_CardAndPersonalPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_LockRelease_TZ = New System.Windows.Forms.Label
        Me.cbo_CardOnlyTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_ExitButtonTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.lbl_CardOrPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_Card_TZ = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Level = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Level_In = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Level_Out = New System.Windows.Forms.Label
        Me.lbl_LockRelease_TZ_FirstCard = New System.Windows.Forms.Label
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.lbl_CardAndAdminPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_MultiCardAndAdminPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_FirstCardIn_TZ = New System.Windows.Forms.Label
        Me.cbo_MultipleBadgeTimeZoneIndex_Type = New System.Windows.Forms.ComboBox
        Me.cbo_AdminPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type = New System.Windows.Forms.ComboBox
        Me.lbl_MultiCardAndPersonalPassword_TZ = New System.Windows.Forms.Label
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_CardAndAdminPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.lbl_MultiCard_TZ = New System.Windows.Forms.Label
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.MenuCar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnRefreshCar = New System.Windows.Forms.ToolStripMenuItem
        Me.btnModifyCar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnDeleteCar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuOwner.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabTerminal.SuspendLayout()
        Me.TabDoor.SuspendLayout()
        CType(Me.nup_DoorOpenDelayTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_LockReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_AntiPassBackOutLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_AntiPassBackINLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuCar.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(202, 711)
        Me.pnlLeft.TabIndex = 0
        '
        'MenuOwner
        '
        Me.MenuOwner.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefreshUser, Me.btnModifyUser, Me.ToolStripSeparator1, Me.btnDeleteUser})
        Me.MenuOwner.Name = "ContextMenuStrip1"
        Me.MenuOwner.Size = New System.Drawing.Size(123, 76)
        '
        'btnRefreshUser
        '
        Me.btnRefreshUser.Name = "btnRefreshUser"
        Me.btnRefreshUser.Size = New System.Drawing.Size(122, 22)
        Me.btnRefreshUser.Text = "刷新"
        '
        'btnModifyUser
        '
        Me.btnModifyUser.Name = "btnModifyUser"
        Me.btnModifyUser.Size = New System.Drawing.Size(122, 22)
        Me.btnModifyUser.Text = "修改员工"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(119, 6)
        '
        'btnDeleteUser
        '
        Me.btnDeleteUser.Name = "btnDeleteUser"
        Me.btnDeleteUser.Size = New System.Drawing.Size(122, 22)
        Me.btnDeleteUser.Text = "删除员工"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnDeleteDoor)
        Me.pnlTop.Controls.Add(Me.btnDeleteTerminal)
        Me.pnlTop.Controls.Add(Me.btnAddTerminal)
        Me.pnlTop.Controls.Add(Me.btnAddDoor)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(202, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(697, 51)
        Me.pnlTop.TabIndex = 0
        '
        'btnDeleteDoor
        '
        Me.btnDeleteDoor.Enabled = False
        Me.btnDeleteDoor.Location = New System.Drawing.Point(291, 12)
        Me.btnDeleteDoor.Name = "btnDeleteDoor"
        Me.btnDeleteDoor.Size = New System.Drawing.Size(86, 29)
        Me.btnDeleteDoor.TabIndex = 3
        Me.btnDeleteDoor.Text = "删除通道"
        Me.btnDeleteDoor.UseVisualStyleBackColor = True
        '
        'btnDeleteTerminal
        '
        Me.btnDeleteTerminal.Enabled = False
        Me.btnDeleteTerminal.Location = New System.Drawing.Point(199, 12)
        Me.btnDeleteTerminal.Name = "btnDeleteTerminal"
        Me.btnDeleteTerminal.Size = New System.Drawing.Size(86, 29)
        Me.btnDeleteTerminal.TabIndex = 2
        Me.btnDeleteTerminal.Text = "删除控制器"
        Me.btnDeleteTerminal.UseVisualStyleBackColor = True
        '
        'btnAddTerminal
        '
        Me.btnAddTerminal.Enabled = False
        Me.btnAddTerminal.Location = New System.Drawing.Point(15, 12)
        Me.btnAddTerminal.Name = "btnAddTerminal"
        Me.btnAddTerminal.Size = New System.Drawing.Size(86, 29)
        Me.btnAddTerminal.TabIndex = 0
        Me.btnAddTerminal.Text = "新建控制器"
        Me.btnAddTerminal.UseVisualStyleBackColor = True
        '
        'btnAddDoor
        '
        Me.btnAddDoor.Enabled = False
        Me.btnAddDoor.Location = New System.Drawing.Point(107, 12)
        Me.btnAddDoor.Name = "btnAddDoor"
        Me.btnAddDoor.Size = New System.Drawing.Size(86, 29)
        Me.btnAddDoor.TabIndex = 1
        Me.btnAddDoor.Text = "新建通道"
        Me.btnAddDoor.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabTerminal)
        Me.TabControl1.Controls.Add(Me.TabDoor)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(202, 51)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(697, 660)
        Me.TabControl1.TabIndex = 0
        '
        'TabTerminal
        '
        Me.TabTerminal.Controls.Add(Me.txtTerminalID)
        Me.TabTerminal.Controls.Add(Me.txtTerminalNote)
        Me.TabTerminal.Controls.Add(Me.btnUpdateTerminal)
        Me.TabTerminal.Controls.Add(Me.Label1)
        Me.TabTerminal.Controls.Add(Me.txt_DortavoDNS)
        Me.TabTerminal.Controls.Add(Me.Label3)
        Me.TabTerminal.Controls.Add(Me.btnSaveTerminal)
        Me.TabTerminal.Controls.Add(Me.Label13)
        Me.TabTerminal.Controls.Add(Me.lblTerminalMessage)
        Me.TabTerminal.Controls.Add(Me.Label5)
        Me.TabTerminal.Controls.Add(Me.txt_DortavoGateway)
        Me.TabTerminal.Controls.Add(Me.Label2)
        Me.TabTerminal.Controls.Add(Me.lbl_IPAddress)
        Me.TabTerminal.Controls.Add(Me.txtTerminalName)
        Me.TabTerminal.Controls.Add(Me.txt_WebManagementPort)
        Me.TabTerminal.Controls.Add(Me.lbl_AntiPassBack)
        Me.TabTerminal.Controls.Add(Me.txt_NextDortavoIP)
        Me.TabTerminal.Controls.Add(Me.lbl_SoftIP)
        Me.TabTerminal.Controls.Add(Me.txt_DortavoSubnetMask)
        Me.TabTerminal.Controls.Add(Me.lbl_SubnetMask)
        Me.TabTerminal.Controls.Add(Me.txt_SoftIPAddress)
        Me.TabTerminal.Controls.Add(Me.lbl_AntiDuress)
        Me.TabTerminal.Controls.Add(Me.txt_AntiDuress_Password)
        Me.TabTerminal.Controls.Add(Me.lbl_DNS)
        Me.TabTerminal.Controls.Add(Me.cbo_AntiPassBack)
        Me.TabTerminal.Controls.Add(Me.txt_DortavoIPAddress)
        Me.TabTerminal.Controls.Add(Me.lbl_Gateway)
        Me.TabTerminal.Controls.Add(Me.lbl_WebManagementPort)
        Me.TabTerminal.Controls.Add(Me.lbl_AntiDuress_Password)
        Me.TabTerminal.Controls.Add(Me.lbl_NextDortavoIP)
        Me.TabTerminal.Controls.Add(Me.txt_ListenPort)
        Me.TabTerminal.Controls.Add(Me.txt_AntiPassBack_Time)
        Me.TabTerminal.Controls.Add(Me.cbo_AntiDuress)
        Me.TabTerminal.Controls.Add(Me.Label7)
        Me.TabTerminal.Controls.Add(Me.lbl_AntiPassBack_Time)
        Me.TabTerminal.Controls.Add(Me.lbl_SoftPort)
        Me.TabTerminal.Location = New System.Drawing.Point(4, 22)
        Me.TabTerminal.Name = "TabTerminal"
        Me.TabTerminal.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTerminal.Size = New System.Drawing.Size(689, 634)
        Me.TabTerminal.TabIndex = 0
        Me.TabTerminal.Text = "控制器资料"
        Me.TabTerminal.UseVisualStyleBackColor = True
        '
        'txtTerminalID
        '
        Me.txtTerminalID.Enabled = False
        Me.txtTerminalID.Location = New System.Drawing.Point(103, 20)
        Me.txtTerminalID.Name = "txtTerminalID"
        Me.txtTerminalID.Size = New System.Drawing.Size(121, 21)
        Me.txtTerminalID.TabIndex = 0
        '
        'txtTerminalNote
        '
        Me.txtTerminalNote.Location = New System.Drawing.Point(103, 47)
        Me.txtTerminalNote.Name = "txtTerminalNote"
        Me.txtTerminalNote.Size = New System.Drawing.Size(391, 21)
        Me.txtTerminalNote.TabIndex = 2
        '
        'btnUpdateTerminal
        '
        Me.btnUpdateTerminal.Location = New System.Drawing.Point(11, 367)
        Me.btnUpdateTerminal.Name = "btnUpdateTerminal"
        Me.btnUpdateTerminal.Size = New System.Drawing.Size(121, 32)
        Me.btnUpdateTerminal.TabIndex = 15
        Me.btnUpdateTerminal.Text = "保存并更新"
        Me.btnUpdateTerminal.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "控制器编号"
        '
        'txt_DortavoDNS
        '
        Me.txt_DortavoDNS.Enabled = False
        Me.txt_DortavoDNS.Location = New System.Drawing.Point(103, 155)
        Me.txt_DortavoDNS.Name = "txt_DortavoDNS"
        Me.txt_DortavoDNS.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoDNS.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(502, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "*"
        '
        'btnSaveTerminal
        '
        Me.btnSaveTerminal.Location = New System.Drawing.Point(239, 376)
        Me.btnSaveTerminal.Name = "btnSaveTerminal"
        Me.btnSaveTerminal.Size = New System.Drawing.Size(100, 23)
        Me.btnSaveTerminal.TabIndex = 14
        Me.btnSaveTerminal.Text = "保存"
        Me.btnSaveTerminal.UseVisualStyleBackColor = True
        Me.btnSaveTerminal.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(228, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(11, 12)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "*"
        '
        'lblTerminalMessage
        '
        Me.lblTerminalMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblTerminalMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTerminalMessage.Location = New System.Drawing.Point(6, 402)
        Me.lblTerminalMessage.Name = "lblTerminalMessage"
        Me.lblTerminalMessage.Size = New System.Drawing.Size(320, 31)
        Me.lblTerminalMessage.TabIndex = 15
        Me.lblTerminalMessage.Text = "控制器未连线!"
        Me.lblTerminalMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(292, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "控制器名称"
        '
        'txt_DortavoGateway
        '
        Me.txt_DortavoGateway.Enabled = False
        Me.txt_DortavoGateway.Location = New System.Drawing.Point(103, 128)
        Me.txt_DortavoGateway.Name = "txt_DortavoGateway"
        Me.txt_DortavoGateway.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoGateway.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(68, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "备注"
        '
        'lbl_IPAddress
        '
        Me.lbl_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.lbl_IPAddress.Location = New System.Drawing.Point(-23, 77)
        Me.lbl_IPAddress.Name = "lbl_IPAddress"
        Me.lbl_IPAddress.Size = New System.Drawing.Size(120, 13)
        Me.lbl_IPAddress.TabIndex = 26
        Me.lbl_IPAddress.Text = "IP地址"
        Me.lbl_IPAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTerminalName
        '
        Me.txtTerminalName.Location = New System.Drawing.Point(363, 20)
        Me.txtTerminalName.Name = "txtTerminalName"
        Me.txtTerminalName.Size = New System.Drawing.Size(131, 21)
        Me.txtTerminalName.TabIndex = 1
        '
        'txt_WebManagementPort
        '
        Me.txt_WebManagementPort.Enabled = False
        Me.txt_WebManagementPort.Location = New System.Drawing.Point(103, 182)
        Me.txt_WebManagementPort.Name = "txt_WebManagementPort"
        Me.txt_WebManagementPort.Size = New System.Drawing.Size(121, 21)
        Me.txt_WebManagementPort.TabIndex = 9
        '
        'lbl_AntiPassBack
        '
        Me.lbl_AntiPassBack.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack.Location = New System.Drawing.Point(-23, 212)
        Me.lbl_AntiPassBack.Name = "lbl_AntiPassBack"
        Me.lbl_AntiPassBack.Size = New System.Drawing.Size(120, 13)
        Me.lbl_AntiPassBack.TabIndex = 29
        Me.lbl_AntiPassBack.Text = "反潜回"
        Me.lbl_AntiPassBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_NextDortavoIP
        '
        Me.txt_NextDortavoIP.Location = New System.Drawing.Point(103, 315)
        Me.txt_NextDortavoIP.Name = "txt_NextDortavoIP"
        Me.txt_NextDortavoIP.Size = New System.Drawing.Size(121, 21)
        Me.txt_NextDortavoIP.TabIndex = 14
        '
        'lbl_SoftIP
        '
        Me.lbl_SoftIP.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SoftIP.Location = New System.Drawing.Point(237, 79)
        Me.lbl_SoftIP.Name = "lbl_SoftIP"
        Me.lbl_SoftIP.Size = New System.Drawing.Size(120, 13)
        Me.lbl_SoftIP.TabIndex = 25
        Me.lbl_SoftIP.Text = "服务器IP"
        Me.lbl_SoftIP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_DortavoSubnetMask
        '
        Me.txt_DortavoSubnetMask.Enabled = False
        Me.txt_DortavoSubnetMask.Location = New System.Drawing.Point(103, 101)
        Me.txt_DortavoSubnetMask.Name = "txt_DortavoSubnetMask"
        Me.txt_DortavoSubnetMask.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoSubnetMask.TabIndex = 5
        '
        'lbl_SubnetMask
        '
        Me.lbl_SubnetMask.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SubnetMask.Location = New System.Drawing.Point(-23, 104)
        Me.lbl_SubnetMask.Name = "lbl_SubnetMask"
        Me.lbl_SubnetMask.Size = New System.Drawing.Size(120, 13)
        Me.lbl_SubnetMask.TabIndex = 18
        Me.lbl_SubnetMask.Text = "子网掩码"
        Me.lbl_SubnetMask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SoftIPAddress
        '
        Me.txt_SoftIPAddress.Enabled = False
        Me.txt_SoftIPAddress.Location = New System.Drawing.Point(363, 74)
        Me.txt_SoftIPAddress.Name = "txt_SoftIPAddress"
        Me.txt_SoftIPAddress.Size = New System.Drawing.Size(131, 21)
        Me.txt_SoftIPAddress.TabIndex = 4
        '
        'lbl_AntiDuress
        '
        Me.lbl_AntiDuress.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiDuress.Location = New System.Drawing.Point(-23, 265)
        Me.lbl_AntiDuress.Name = "lbl_AntiDuress"
        Me.lbl_AntiDuress.Size = New System.Drawing.Size(120, 13)
        Me.lbl_AntiDuress.TabIndex = 16
        Me.lbl_AntiDuress.Text = "反胁迫"
        Me.lbl_AntiDuress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_AntiDuress_Password
        '
        Me.txt_AntiDuress_Password.Location = New System.Drawing.Point(103, 288)
        Me.txt_AntiDuress_Password.MaxLength = 3
        Me.txt_AntiDuress_Password.Name = "txt_AntiDuress_Password"
        Me.txt_AntiDuress_Password.Size = New System.Drawing.Size(59, 21)
        Me.txt_AntiDuress_Password.TabIndex = 13
        '
        'lbl_DNS
        '
        Me.lbl_DNS.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DNS.Location = New System.Drawing.Point(-23, 158)
        Me.lbl_DNS.Name = "lbl_DNS"
        Me.lbl_DNS.Size = New System.Drawing.Size(120, 13)
        Me.lbl_DNS.TabIndex = 17
        Me.lbl_DNS.Text = "DNS服务器"
        Me.lbl_DNS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_AntiPassBack
        '
        Me.cbo_AntiPassBack.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AntiPassBack.FormattingEnabled = True
        Me.cbo_AntiPassBack.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cbo_AntiPassBack.Location = New System.Drawing.Point(103, 209)
        Me.cbo_AntiPassBack.Name = "cbo_AntiPassBack"
        Me.cbo_AntiPassBack.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AntiPassBack.TabIndex = 10
        '
        'txt_DortavoIPAddress
        '
        Me.txt_DortavoIPAddress.Enabled = False
        Me.txt_DortavoIPAddress.Location = New System.Drawing.Point(103, 74)
        Me.txt_DortavoIPAddress.Name = "txt_DortavoIPAddress"
        Me.txt_DortavoIPAddress.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoIPAddress.TabIndex = 3
        '
        'lbl_Gateway
        '
        Me.lbl_Gateway.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Gateway.Location = New System.Drawing.Point(-23, 131)
        Me.lbl_Gateway.Name = "lbl_Gateway"
        Me.lbl_Gateway.Size = New System.Drawing.Size(120, 13)
        Me.lbl_Gateway.TabIndex = 20
        Me.lbl_Gateway.Text = "默认网关"
        Me.lbl_Gateway.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_WebManagementPort
        '
        Me.lbl_WebManagementPort.BackColor = System.Drawing.Color.Transparent
        Me.lbl_WebManagementPort.Location = New System.Drawing.Point(-23, 186)
        Me.lbl_WebManagementPort.Name = "lbl_WebManagementPort"
        Me.lbl_WebManagementPort.Size = New System.Drawing.Size(120, 13)
        Me.lbl_WebManagementPort.TabIndex = 23
        Me.lbl_WebManagementPort.Text = "Web管理端口"
        Me.lbl_WebManagementPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AntiDuress_Password
        '
        Me.lbl_AntiDuress_Password.AutoSize = True
        Me.lbl_AntiDuress_Password.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiDuress_Password.Location = New System.Drawing.Point(168, 292)
        Me.lbl_AntiDuress_Password.Name = "lbl_AntiDuress_Password"
        Me.lbl_AntiDuress_Password.Size = New System.Drawing.Size(65, 12)
        Me.lbl_AntiDuress_Password.TabIndex = 24
        Me.lbl_AntiDuress_Password.Text = "反胁迫密码"
        '
        'lbl_NextDortavoIP
        '
        Me.lbl_NextDortavoIP.BackColor = System.Drawing.Color.Transparent
        Me.lbl_NextDortavoIP.Location = New System.Drawing.Point(-23, 319)
        Me.lbl_NextDortavoIP.Name = "lbl_NextDortavoIP"
        Me.lbl_NextDortavoIP.Size = New System.Drawing.Size(120, 13)
        Me.lbl_NextDortavoIP.TabIndex = 21
        Me.lbl_NextDortavoIP.Text = "下一台控制器IP"
        Me.lbl_NextDortavoIP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_ListenPort
        '
        Me.txt_ListenPort.Enabled = False
        Me.txt_ListenPort.Location = New System.Drawing.Point(363, 101)
        Me.txt_ListenPort.Name = "txt_ListenPort"
        Me.txt_ListenPort.Size = New System.Drawing.Size(131, 21)
        Me.txt_ListenPort.TabIndex = 6
        '
        'txt_AntiPassBack_Time
        '
        Me.txt_AntiPassBack_Time.Location = New System.Drawing.Point(165, 235)
        Me.txt_AntiPassBack_Time.Name = "txt_AntiPassBack_Time"
        Me.txt_AntiPassBack_Time.Size = New System.Drawing.Size(59, 21)
        Me.txt_AntiPassBack_Time.TabIndex = 11
        '
        'cbo_AntiDuress
        '
        Me.cbo_AntiDuress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AntiDuress.FormattingEnabled = True
        Me.cbo_AntiDuress.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cbo_AntiDuress.Location = New System.Drawing.Point(103, 262)
        Me.cbo_AntiDuress.Name = "cbo_AntiDuress"
        Me.cbo_AntiDuress.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AntiDuress.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(109, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "恢复时间"
        '
        'lbl_AntiPassBack_Time
        '
        Me.lbl_AntiPassBack_Time.AutoSize = True
        Me.lbl_AntiPassBack_Time.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack_Time.Location = New System.Drawing.Point(230, 240)
        Me.lbl_AntiPassBack_Time.Name = "lbl_AntiPassBack_Time"
        Me.lbl_AntiPassBack_Time.Size = New System.Drawing.Size(185, 12)
        Me.lbl_AntiPassBack_Time.TabIndex = 22
        Me.lbl_AntiPassBack_Time.Text = "(分,最大65535,0表示无恢复时间)"
        '
        'lbl_SoftPort
        '
        Me.lbl_SoftPort.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SoftPort.Location = New System.Drawing.Point(237, 106)
        Me.lbl_SoftPort.Name = "lbl_SoftPort"
        Me.lbl_SoftPort.Size = New System.Drawing.Size(120, 13)
        Me.lbl_SoftPort.TabIndex = 19
        Me.lbl_SoftPort.Text = "服务器端口"
        Me.lbl_SoftPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabDoor
        '
        Me.TabDoor.Controls.Add(Me.radIN)
        Me.TabDoor.Controls.Add(Me.radOut)
        Me.TabDoor.Controls.Add(Me.cmbDoorIndex)
        Me.TabDoor.Controls.Add(Me.lblDoorMessage)
        Me.TabDoor.Controls.Add(Me.cmbDoorType)
        Me.TabDoor.Controls.Add(Me.btnUpdateDoor)
        Me.TabDoor.Controls.Add(Me.txtDoorID)
        Me.TabDoor.Controls.Add(Me.txtIPOut)
        Me.TabDoor.Controls.Add(Me.nup_DoorOpenDelayTime)
        Me.TabDoor.Controls.Add(Me.txtIPIN)
        Me.TabDoor.Controls.Add(Me.nup_LockReleaseTime)
        Me.TabDoor.Controls.Add(Me.Label4)
        Me.TabDoor.Controls.Add(Me.lbl_DoorCloseDelayTime)
        Me.TabDoor.Controls.Add(Me.Label6)
        Me.TabDoor.Controls.Add(Me.btnSaveDoor)
        Me.TabDoor.Controls.Add(Me.Label11)
        Me.TabDoor.Controls.Add(Me.lbl_DoorSensorMode)
        Me.TabDoor.Controls.Add(Me.cbo_DoorSensorMode)
        Me.TabDoor.Controls.Add(Me.Label10)
        Me.TabDoor.Controls.Add(Me.lbl_EntryLogRecordable)
        Me.TabDoor.Controls.Add(Me.Label8)
        Me.TabDoor.Controls.Add(Me.cbo_AccessLogRecord)
        Me.TabDoor.Controls.Add(Me.Label12)
        Me.TabDoor.Controls.Add(Me.lbl_DoorOpenDelayTime)
        Me.TabDoor.Controls.Add(Me.Label9)
        Me.TabDoor.Controls.Add(Me.lbl_DoorOpenDelayTime_Unit)
        Me.TabDoor.Controls.Add(Me.txtDoorName)
        Me.TabDoor.Controls.Add(Me.lbl_DoorCloseDelayTime_Unit)
        Me.TabDoor.Controls.Add(Me.cbo_DualInterlockingChecking)
        Me.TabDoor.Controls.Add(Me.lbl_DualInterLock)
        Me.TabDoor.Controls.Add(Me.lbl_RemoteControlNeeded)
        Me.TabDoor.Controls.Add(Me.cbo_RemoteGrantNeeded)
        Me.TabDoor.Controls.Add(Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded)
        Me.TabDoor.Controls.Add(Me.nup_AntiPassBackOutLevel)
        Me.TabDoor.Controls.Add(Me.cbo_CardAndPersonalPasswordTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.cbo_CardOrCommonPasswordTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.nup_AntiPassBackINLevel)
        Me.TabDoor.Controls.Add(Me.lbl_Password_TZ)
        Me.TabDoor.Controls.Add(Me.cbo_CommonPasswordTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.lbl_ExitButton_TZ)
        Me.TabDoor.Controls.Add(Me.cbo_LockReleaseTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.lbl_CardAndPersonalPassword_TZ)
        Me.TabDoor.Controls.Add(Me.lbl_LockRelease_TZ)
        Me.TabDoor.Controls.Add(Me.cbo_CardOnlyTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.cbo_ExitButtonTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.lbl_CardOrPassword_TZ)
        Me.TabDoor.Controls.Add(Me.lbl_Card_TZ)
        Me.TabDoor.Controls.Add(Me.lbl_AntiPassBack_Level)
        Me.TabDoor.Controls.Add(Me.lbl_AntiPassBack_Level_In)
        Me.TabDoor.Controls.Add(Me.lbl_AntiPassBack_Level_Out)
        Me.TabDoor.Controls.Add(Me.lbl_LockRelease_TZ_FirstCard)
        Me.TabDoor.Controls.Add(Me.cbo_FirstSpecifiedCardINTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.lbl_CardAndAdminPassword_TZ)
        Me.TabDoor.Controls.Add(Me.lbl_MultiCardAndAdminPassword_TZ)
        Me.TabDoor.Controls.Add(Me.lbl_FirstCardIn_TZ)
        Me.TabDoor.Controls.Add(Me.cbo_MultipleBadgeTimeZoneIndex_Type)
        Me.TabDoor.Controls.Add(Me.cbo_AdminPasswordTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type)
        Me.TabDoor.Controls.Add(Me.lbl_MultiCardAndPersonalPassword_TZ)
        Me.TabDoor.Controls.Add(Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type)
        Me.TabDoor.Controls.Add(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.cbo_CardAndAdminPasswordTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.lbl_MultiCard_TZ)
        Me.TabDoor.Controls.Add(Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex)
        Me.TabDoor.Controls.Add(Me.cbo_MultipleBadgeTimeZoneIndex)
        Me.TabDoor.Location = New System.Drawing.Point(4, 22)
        Me.TabDoor.Name = "TabDoor"
        Me.TabDoor.Size = New System.Drawing.Size(689, 634)
        Me.TabDoor.TabIndex = 1
        Me.TabDoor.Text = "通道资料"
        Me.TabDoor.UseVisualStyleBackColor = True
        '
        'radIN
        '
        Me.radIN.AutoSize = True
        Me.radIN.Location = New System.Drawing.Point(588, 27)
        Me.radIN.Name = "radIN"
        Me.radIN.Size = New System.Drawing.Size(71, 16)
        Me.radIN.TabIndex = 67
        Me.radIN.TabStop = True
        Me.radIN.Text = "默认抓拍"
        Me.ToolTip1.SetToolTip(Me.radIN, "当手动执行开门时，抓拍使用的摄像机")
        Me.radIN.UseVisualStyleBackColor = True
        '
        'radOut
        '
        Me.radOut.AutoSize = True
        Me.radOut.Location = New System.Drawing.Point(588, 52)
        Me.radOut.Name = "radOut"
        Me.radOut.Size = New System.Drawing.Size(71, 16)
        Me.radOut.TabIndex = 67
        Me.radOut.TabStop = True
        Me.radOut.Text = "默认抓拍"
        Me.ToolTip1.SetToolTip(Me.radOut, "当手动执行开门时，抓拍使用的摄像机")
        Me.radOut.UseVisualStyleBackColor = True
        '
        'cmbDoorIndex
        '
        Me.cmbDoorIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDoorIndex.FormattingEnabled = True
        Me.cmbDoorIndex.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmbDoorIndex.Location = New System.Drawing.Point(132, 78)
        Me.cmbDoorIndex.Name = "cmbDoorIndex"
        Me.cmbDoorIndex.Size = New System.Drawing.Size(121, 20)
        Me.cmbDoorIndex.TabIndex = 4
        '
        'lblDoorMessage
        '
        Me.lblDoorMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblDoorMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDoorMessage.Location = New System.Drawing.Point(6, 520)
        Me.lblDoorMessage.Name = "lblDoorMessage"
        Me.lblDoorMessage.Size = New System.Drawing.Size(158, 40)
        Me.lblDoorMessage.TabIndex = 66
        Me.lblDoorMessage.Text = "控制器未连线!"
        Me.lblDoorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDoorType
        '
        Me.cmbDoorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDoorType.FormattingEnabled = True
        Me.cmbDoorType.Items.AddRange(New Object() {"人行通道", "车行通道"})
        Me.cmbDoorType.Location = New System.Drawing.Point(132, 52)
        Me.cmbDoorType.Name = "cmbDoorType"
        Me.cmbDoorType.Size = New System.Drawing.Size(121, 20)
        Me.cmbDoorType.TabIndex = 2
        '
        'btnUpdateDoor
        '
        Me.btnUpdateDoor.Location = New System.Drawing.Point(11, 481)
        Me.btnUpdateDoor.Name = "btnUpdateDoor"
        Me.btnUpdateDoor.Size = New System.Drawing.Size(121, 36)
        Me.btnUpdateDoor.TabIndex = 30
        Me.btnUpdateDoor.Text = "保存并更新"
        Me.btnUpdateDoor.UseVisualStyleBackColor = True
        '
        'txtDoorID
        '
        Me.txtDoorID.Enabled = False
        Me.txtDoorID.Location = New System.Drawing.Point(461, 81)
        Me.txtDoorID.Name = "txtDoorID"
        Me.txtDoorID.Size = New System.Drawing.Size(121, 21)
        Me.txtDoorID.TabIndex = 5
        Me.txtDoorID.Visible = False
        '
        'txtIPOut
        '
        Me.txtIPOut.Location = New System.Drawing.Point(461, 51)
        Me.txtIPOut.Name = "txtIPOut"
        Me.txtIPOut.Size = New System.Drawing.Size(121, 21)
        Me.txtIPOut.TabIndex = 3
        '
        'nup_DoorOpenDelayTime
        '
        Me.nup_DoorOpenDelayTime.Location = New System.Drawing.Point(461, 252)
        Me.nup_DoorOpenDelayTime.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nup_DoorOpenDelayTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_DoorOpenDelayTime.Name = "nup_DoorOpenDelayTime"
        Me.nup_DoorOpenDelayTime.Size = New System.Drawing.Size(121, 21)
        Me.nup_DoorOpenDelayTime.TabIndex = 17
        Me.nup_DoorOpenDelayTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtIPIN
        '
        Me.txtIPIN.Location = New System.Drawing.Point(461, 24)
        Me.txtIPIN.Name = "txtIPIN"
        Me.txtIPIN.Size = New System.Drawing.Size(121, 21)
        Me.txtIPIN.TabIndex = 1
        '
        'nup_LockReleaseTime
        '
        Me.nup_LockReleaseTime.Location = New System.Drawing.Point(461, 225)
        Me.nup_LockReleaseTime.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nup_LockReleaseTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_LockReleaseTime.Name = "nup_LockReleaseTime"
        Me.nup_LockReleaseTime.Size = New System.Drawing.Size(121, 21)
        Me.nup_LockReleaseTime.TabIndex = 15
        Me.nup_LockReleaseTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(424, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "编号"
        Me.Label4.Visible = False
        '
        'lbl_DoorCloseDelayTime
        '
        Me.lbl_DoorCloseDelayTime.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorCloseDelayTime.Location = New System.Drawing.Point(332, 229)
        Me.lbl_DoorCloseDelayTime.Name = "lbl_DoorCloseDelayTime"
        Me.lbl_DoorCloseDelayTime.Size = New System.Drawing.Size(120, 12)
        Me.lbl_DoorCloseDelayTime.TabIndex = 60
        Me.lbl_DoorCloseDelayTime.Text = "关门延迟时间"
        Me.lbl_DoorCloseDelayTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(257, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 12)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "*"
        '
        'btnSaveDoor
        '
        Me.btnSaveDoor.Location = New System.Drawing.Point(272, 488)
        Me.btnSaveDoor.Name = "btnSaveDoor"
        Me.btnSaveDoor.Size = New System.Drawing.Size(100, 23)
        Me.btnSaveDoor.TabIndex = 14
        Me.btnSaveDoor.Text = "保存"
        Me.btnSaveDoor.UseVisualStyleBackColor = True
        Me.btnSaveDoor.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(375, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 12)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "出口摄像机IP"
        '
        'lbl_DoorSensorMode
        '
        Me.lbl_DoorSensorMode.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorSensorMode.Location = New System.Drawing.Point(333, 308)
        Me.lbl_DoorSensorMode.Name = "lbl_DoorSensorMode"
        Me.lbl_DoorSensorMode.Size = New System.Drawing.Size(120, 12)
        Me.lbl_DoorSensorMode.TabIndex = 61
        Me.lbl_DoorSensorMode.Text = "门磁检测方式"
        Me.lbl_DoorSensorMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_DoorSensorMode
        '
        Me.cbo_DoorSensorMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DoorSensorMode.FormattingEnabled = True
        Me.cbo_DoorSensorMode.Location = New System.Drawing.Point(461, 305)
        Me.cbo_DoorSensorMode.Name = "cbo_DoorSensorMode"
        Me.cbo_DoorSensorMode.Size = New System.Drawing.Size(121, 20)
        Me.cbo_DoorSensorMode.TabIndex = 21
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(375, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "入口摄像机IP"
        '
        'lbl_EntryLogRecordable
        '
        Me.lbl_EntryLogRecordable.BackColor = System.Drawing.Color.Transparent
        Me.lbl_EntryLogRecordable.Location = New System.Drawing.Point(332, 282)
        Me.lbl_EntryLogRecordable.Name = "lbl_EntryLogRecordable"
        Me.lbl_EntryLogRecordable.Size = New System.Drawing.Size(120, 12)
        Me.lbl_EntryLogRecordable.TabIndex = 57
        Me.lbl_EntryLogRecordable.Text = "进出纪录"
        Me.lbl_EntryLogRecordable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(71, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "通道名称"
        '
        'cbo_AccessLogRecord
        '
        Me.cbo_AccessLogRecord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AccessLogRecord.FormattingEnabled = True
        Me.cbo_AccessLogRecord.Location = New System.Drawing.Point(461, 279)
        Me.cbo_AccessLogRecord.Name = "cbo_AccessLogRecord"
        Me.cbo_AccessLogRecord.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AccessLogRecord.TabIndex = 19
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(71, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "通道类型"
        '
        'lbl_DoorOpenDelayTime
        '
        Me.lbl_DoorOpenDelayTime.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorOpenDelayTime.Location = New System.Drawing.Point(332, 257)
        Me.lbl_DoorOpenDelayTime.Name = "lbl_DoorOpenDelayTime"
        Me.lbl_DoorOpenDelayTime.Size = New System.Drawing.Size(120, 12)
        Me.lbl_DoorOpenDelayTime.TabIndex = 59
        Me.lbl_DoorOpenDelayTime.Text = "开门延迟时间"
        Me.lbl_DoorOpenDelayTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(70, 81)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "通道编号"
        '
        'lbl_DoorOpenDelayTime_Unit
        '
        Me.lbl_DoorOpenDelayTime_Unit.AutoSize = True
        Me.lbl_DoorOpenDelayTime_Unit.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorOpenDelayTime_Unit.Location = New System.Drawing.Point(588, 257)
        Me.lbl_DoorOpenDelayTime_Unit.Name = "lbl_DoorOpenDelayTime_Unit"
        Me.lbl_DoorOpenDelayTime_Unit.Size = New System.Drawing.Size(17, 12)
        Me.lbl_DoorOpenDelayTime_Unit.TabIndex = 58
        Me.lbl_DoorOpenDelayTime_Unit.Text = "秒"
        '
        'txtDoorName
        '
        Me.txtDoorName.Location = New System.Drawing.Point(132, 25)
        Me.txtDoorName.Name = "txtDoorName"
        Me.txtDoorName.Size = New System.Drawing.Size(121, 21)
        Me.txtDoorName.TabIndex = 0
        '
        'lbl_DoorCloseDelayTime_Unit
        '
        Me.lbl_DoorCloseDelayTime_Unit.AutoSize = True
        Me.lbl_DoorCloseDelayTime_Unit.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorCloseDelayTime_Unit.Location = New System.Drawing.Point(588, 229)
        Me.lbl_DoorCloseDelayTime_Unit.Name = "lbl_DoorCloseDelayTime_Unit"
        Me.lbl_DoorCloseDelayTime_Unit.Size = New System.Drawing.Size(17, 12)
        Me.lbl_DoorCloseDelayTime_Unit.TabIndex = 62
        Me.lbl_DoorCloseDelayTime_Unit.Text = "秒"
        '
        'cbo_DualInterlockingChecking
        '
        Me.cbo_DualInterlockingChecking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DualInterlockingChecking.FormattingEnabled = True
        Me.cbo_DualInterlockingChecking.Location = New System.Drawing.Point(132, 415)
        Me.cbo_DualInterlockingChecking.Name = "cbo_DualInterlockingChecking"
        Me.cbo_DualInterlockingChecking.Size = New System.Drawing.Size(121, 20)
        Me.cbo_DualInterlockingChecking.TabIndex = 28
        '
        'lbl_DualInterLock
        '
        Me.lbl_DualInterLock.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DualInterLock.Location = New System.Drawing.Point(-89, 415)
        Me.lbl_DualInterLock.Name = "lbl_DualInterLock"
        Me.lbl_DualInterLock.Size = New System.Drawing.Size(220, 12)
        Me.lbl_DualInterLock.TabIndex = 53
        Me.lbl_DualInterLock.Text = "多门互锁"
        Me.lbl_DualInterLock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_RemoteControlNeeded
        '
        Me.lbl_RemoteControlNeeded.BackColor = System.Drawing.Color.Transparent
        Me.lbl_RemoteControlNeeded.Location = New System.Drawing.Point(-89, 442)
        Me.lbl_RemoteControlNeeded.Name = "lbl_RemoteControlNeeded"
        Me.lbl_RemoteControlNeeded.Size = New System.Drawing.Size(220, 12)
        Me.lbl_RemoteControlNeeded.TabIndex = 54
        Me.lbl_RemoteControlNeeded.Text = "只准许远端开门"
        Me.lbl_RemoteControlNeeded.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_RemoteGrantNeeded
        '
        Me.cbo_RemoteGrantNeeded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_RemoteGrantNeeded.FormattingEnabled = True
        Me.cbo_RemoteGrantNeeded.Location = New System.Drawing.Point(132, 441)
        Me.cbo_RemoteGrantNeeded.Name = "cbo_RemoteGrantNeeded"
        Me.cbo_RemoteGrantNeeded.Size = New System.Drawing.Size(121, 20)
        Me.cbo_RemoteGrantNeeded.TabIndex = 29
        '
        'cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded
        '
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.FormattingEnabled = True
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Location = New System.Drawing.Point(290, 336)
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Name = "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded"
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Size = New System.Drawing.Size(70, 20)
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.TabIndex = 23
        '
        'nup_AntiPassBackOutLevel
        '
        Me.nup_AntiPassBackOutLevel.Location = New System.Drawing.Point(290, 388)
        Me.nup_AntiPassBackOutLevel.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nup_AntiPassBackOutLevel.Name = "nup_AntiPassBackOutLevel"
        Me.nup_AntiPassBackOutLevel.Size = New System.Drawing.Size(70, 21)
        Me.nup_AntiPassBackOutLevel.TabIndex = 27
        '
        'cbo_CardAndPersonalPasswordTimeZoneIndex
        '
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.Location = New System.Drawing.Point(132, 232)
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.Name = "cbo_CardAndPersonalPasswordTimeZoneIndex"
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.TabIndex = 14
        '
        'cbo_CardOrCommonPasswordTimeZoneIndex
        '
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.Location = New System.Drawing.Point(132, 310)
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.Name = "cbo_CardOrCommonPasswordTimeZoneIndex"
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.TabIndex = 20
        '
        'nup_AntiPassBackINLevel
        '
        Me.nup_AntiPassBackINLevel.Location = New System.Drawing.Point(187, 388)
        Me.nup_AntiPassBackINLevel.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nup_AntiPassBackINLevel.Name = "nup_AntiPassBackINLevel"
        Me.nup_AntiPassBackINLevel.Size = New System.Drawing.Size(66, 21)
        Me.nup_AntiPassBackINLevel.TabIndex = 26
        '
        'lbl_Password_TZ
        '
        Me.lbl_Password_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Password_TZ.Location = New System.Drawing.Point(-89, 258)
        Me.lbl_Password_TZ.Name = "lbl_Password_TZ"
        Me.lbl_Password_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_Password_TZ.TabIndex = 43
        Me.lbl_Password_TZ.Text = "密码时区"
        Me.lbl_Password_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_CommonPasswordTimeZoneIndex
        '
        Me.cbo_CommonPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CommonPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CommonPasswordTimeZoneIndex.Location = New System.Drawing.Point(132, 258)
        Me.cbo_CommonPasswordTimeZoneIndex.Name = "cbo_CommonPasswordTimeZoneIndex"
        Me.cbo_CommonPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CommonPasswordTimeZoneIndex.TabIndex = 16
        '
        'lbl_ExitButton_TZ
        '
        Me.lbl_ExitButton_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ExitButton_TZ.Location = New System.Drawing.Point(-89, 364)
        Me.lbl_ExitButton_TZ.Name = "lbl_ExitButton_TZ"
        Me.lbl_ExitButton_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_ExitButton_TZ.TabIndex = 45
        Me.lbl_ExitButton_TZ.Text = "开门按钮时区"
        Me.lbl_ExitButton_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_LockReleaseTimeZoneIndex
        '
        Me.cbo_LockReleaseTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_LockReleaseTimeZoneIndex.FormattingEnabled = True
        Me.cbo_LockReleaseTimeZoneIndex.Location = New System.Drawing.Point(132, 336)
        Me.cbo_LockReleaseTimeZoneIndex.Name = "cbo_LockReleaseTimeZoneIndex"
        Me.cbo_LockReleaseTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_LockReleaseTimeZoneIndex.TabIndex = 22
        '
        'lbl_CardAndPersonalPassword_TZ
        '
        Me.lbl_CardAndPersonalPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CardAndPersonalPassword_TZ.Location = New System.Drawing.Point(-89, 237)
        Me.lbl_CardAndPersonalPassword_TZ.Name = "lbl_CardAndPersonalPassword_TZ"
        Me.lbl_CardAndPersonalPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_CardAndPersonalPassword_TZ.TabIndex = 44
        Me.lbl_CardAndPersonalPassword_TZ.Text = "卡片及个人密码时区"
        Me.lbl_CardAndPersonalPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LockRelease_TZ
        '
        Me.lbl_LockRelease_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_LockRelease_TZ.Location = New System.Drawing.Point(-89, 338)
        Me.lbl_LockRelease_TZ.Name = "lbl_LockRelease_TZ"
        Me.lbl_LockRelease_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_LockRelease_TZ.TabIndex = 46
        Me.lbl_LockRelease_TZ.Text = "无上锁时区"
        Me.lbl_LockRelease_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_CardOnlyTimeZoneIndex
        '
        Me.cbo_CardOnlyTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardOnlyTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardOnlyTimeZoneIndex.Location = New System.Drawing.Point(132, 284)
        Me.cbo_CardOnlyTimeZoneIndex.Name = "cbo_CardOnlyTimeZoneIndex"
        Me.cbo_CardOnlyTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardOnlyTimeZoneIndex.TabIndex = 18
        '
        'cbo_ExitButtonTimeZoneIndex
        '
        Me.cbo_ExitButtonTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_ExitButtonTimeZoneIndex.FormattingEnabled = True
        Me.cbo_ExitButtonTimeZoneIndex.Location = New System.Drawing.Point(132, 362)
        Me.cbo_ExitButtonTimeZoneIndex.Name = "cbo_ExitButtonTimeZoneIndex"
        Me.cbo_ExitButtonTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_ExitButtonTimeZoneIndex.TabIndex = 24
        '
        'lbl_CardOrPassword_TZ
        '
        Me.lbl_CardOrPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CardOrPassword_TZ.Location = New System.Drawing.Point(-89, 312)
        Me.lbl_CardOrPassword_TZ.Name = "lbl_CardOrPassword_TZ"
        Me.lbl_CardOrPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_CardOrPassword_TZ.TabIndex = 39
        Me.lbl_CardOrPassword_TZ.Text = "卡片或密码时区"
        Me.lbl_CardOrPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Card_TZ
        '
        Me.lbl_Card_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Card_TZ.Location = New System.Drawing.Point(-89, 284)
        Me.lbl_Card_TZ.Name = "lbl_Card_TZ"
        Me.lbl_Card_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_Card_TZ.TabIndex = 42
        Me.lbl_Card_TZ.Text = "卡片时区"
        Me.lbl_Card_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AntiPassBack_Level
        '
        Me.lbl_AntiPassBack_Level.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack_Level.Location = New System.Drawing.Point(-89, 390)
        Me.lbl_AntiPassBack_Level.Name = "lbl_AntiPassBack_Level"
        Me.lbl_AntiPassBack_Level.Size = New System.Drawing.Size(220, 12)
        Me.lbl_AntiPassBack_Level.TabIndex = 41
        Me.lbl_AntiPassBack_Level.Text = "反潜回等级"
        Me.lbl_AntiPassBack_Level.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AntiPassBack_Level_In
        '
        Me.lbl_AntiPassBack_Level_In.AutoSize = True
        Me.lbl_AntiPassBack_Level_In.Location = New System.Drawing.Point(162, 393)
        Me.lbl_AntiPassBack_Level_In.Name = "lbl_AntiPassBack_Level_In"
        Me.lbl_AntiPassBack_Level_In.Size = New System.Drawing.Size(17, 12)
        Me.lbl_AntiPassBack_Level_In.TabIndex = 25
        Me.lbl_AntiPassBack_Level_In.Text = "进"
        '
        'lbl_AntiPassBack_Level_Out
        '
        Me.lbl_AntiPassBack_Level_Out.AutoSize = True
        Me.lbl_AntiPassBack_Level_Out.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack_Level_Out.Location = New System.Drawing.Point(272, 393)
        Me.lbl_AntiPassBack_Level_Out.Name = "lbl_AntiPassBack_Level_Out"
        Me.lbl_AntiPassBack_Level_Out.Size = New System.Drawing.Size(17, 12)
        Me.lbl_AntiPassBack_Level_Out.TabIndex = 38
        Me.lbl_AntiPassBack_Level_Out.Text = "出"
        '
        'lbl_LockRelease_TZ_FirstCard
        '
        Me.lbl_LockRelease_TZ_FirstCard.AutoSize = True
        Me.lbl_LockRelease_TZ_FirstCard.BackColor = System.Drawing.Color.Transparent
        Me.lbl_LockRelease_TZ_FirstCard.Location = New System.Drawing.Point(260, 340)
        Me.lbl_LockRelease_TZ_FirstCard.Name = "lbl_LockRelease_TZ_FirstCard"
        Me.lbl_LockRelease_TZ_FirstCard.Size = New System.Drawing.Size(29, 12)
        Me.lbl_LockRelease_TZ_FirstCard.TabIndex = 47
        Me.lbl_LockRelease_TZ_FirstCard.Text = "首卡"
        '
        'cbo_FirstSpecifiedCardINTimeZoneIndex
        '
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.FormattingEnabled = True
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.Location = New System.Drawing.Point(132, 104)
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.Name = "cbo_FirstSpecifiedCardINTimeZoneIndex"
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.TabIndex = 6
        '
        'lbl_CardAndAdminPassword_TZ
        '
        Me.lbl_CardAndAdminPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CardAndAdminPassword_TZ.Location = New System.Drawing.Point(-89, 209)
        Me.lbl_CardAndAdminPassword_TZ.Name = "lbl_CardAndAdminPassword_TZ"
        Me.lbl_CardAndAdminPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_CardAndAdminPassword_TZ.TabIndex = 23
        Me.lbl_CardAndAdminPassword_TZ.Text = "卡片及管理者密码时区"
        Me.lbl_CardAndAdminPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_MultiCardAndAdminPassword_TZ
        '
        Me.lbl_MultiCardAndAdminPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MultiCardAndAdminPassword_TZ.Location = New System.Drawing.Point(-89, 133)
        Me.lbl_MultiCardAndAdminPassword_TZ.Name = "lbl_MultiCardAndAdminPassword_TZ"
        Me.lbl_MultiCardAndAdminPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_MultiCardAndAdminPassword_TZ.TabIndex = 24
        Me.lbl_MultiCardAndAdminPassword_TZ.Text = "多卡及管理者密码时区"
        Me.lbl_MultiCardAndAdminPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_FirstCardIn_TZ
        '
        Me.lbl_FirstCardIn_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FirstCardIn_TZ.Location = New System.Drawing.Point(-89, 108)
        Me.lbl_FirstCardIn_TZ.Name = "lbl_FirstCardIn_TZ"
        Me.lbl_FirstCardIn_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_FirstCardIn_TZ.TabIndex = 28
        Me.lbl_FirstCardIn_TZ.Text = "首卡开门时区"
        Me.lbl_FirstCardIn_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_MultipleBadgeTimeZoneIndex_Type
        '
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.FormattingEnabled = True
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.Location = New System.Drawing.Point(269, 181)
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.Name = "cbo_MultipleBadgeTimeZoneIndex_Type"
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.Size = New System.Drawing.Size(66, 20)
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.TabIndex = 12
        '
        'cbo_AdminPasswordTimeZoneIndex
        '
        Me.cbo_AdminPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AdminPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_AdminPasswordTimeZoneIndex.Location = New System.Drawing.Point(132, 233)
        Me.cbo_AdminPasswordTimeZoneIndex.Name = "cbo_AdminPasswordTimeZoneIndex"
        Me.cbo_AdminPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AdminPasswordTimeZoneIndex.TabIndex = 18
        '
        'cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type
        '
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Location = New System.Drawing.Point(269, 155)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Name = "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type"
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Size = New System.Drawing.Size(66, 20)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.TabIndex = 10
        '
        'lbl_MultiCardAndPersonalPassword_TZ
        '
        Me.lbl_MultiCardAndPersonalPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MultiCardAndPersonalPassword_TZ.Location = New System.Drawing.Point(-89, 159)
        Me.lbl_MultiCardAndPersonalPassword_TZ.Name = "lbl_MultiCardAndPersonalPassword_TZ"
        Me.lbl_MultiCardAndPersonalPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_MultiCardAndPersonalPassword_TZ.TabIndex = 26
        Me.lbl_MultiCardAndPersonalPassword_TZ.Text = "多卡及个人密码时区"
        Me.lbl_MultiCardAndPersonalPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type
        '
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Location = New System.Drawing.Point(269, 129)
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Name = "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type"
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Size = New System.Drawing.Size(66, 20)
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.TabIndex = 8
        '
        'cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex
        '
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.Location = New System.Drawing.Point(132, 155)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.Name = "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex"
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.TabIndex = 9
        '
        'cbo_CardAndAdminPasswordTimeZoneIndex
        '
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.Location = New System.Drawing.Point(132, 207)
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.Name = "cbo_CardAndAdminPasswordTimeZoneIndex"
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.TabIndex = 13
        '
        'lbl_MultiCard_TZ
        '
        Me.lbl_MultiCard_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MultiCard_TZ.Location = New System.Drawing.Point(-89, 184)
        Me.lbl_MultiCard_TZ.Name = "lbl_MultiCard_TZ"
        Me.lbl_MultiCard_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_MultiCard_TZ.TabIndex = 25
        Me.lbl_MultiCard_TZ.Text = "多卡时区"
        Me.lbl_MultiCard_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex
        '
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.Location = New System.Drawing.Point(132, 129)
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.Name = "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex"
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.TabIndex = 7
        '
        'cbo_MultipleBadgeTimeZoneIndex
        '
        Me.cbo_MultipleBadgeTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeTimeZoneIndex.FormattingEnabled = True
        Me.cbo_MultipleBadgeTimeZoneIndex.Location = New System.Drawing.Point(132, 181)
        Me.cbo_MultipleBadgeTimeZoneIndex.Name = "cbo_MultipleBadgeTimeZoneIndex"
        Me.cbo_MultipleBadgeTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_MultipleBadgeTimeZoneIndex.TabIndex = 11
        '
        'MenuCar
        '
        Me.MenuCar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefreshCar, Me.btnModifyCar, Me.ToolStripSeparator2, Me.btnDeleteCar})
        Me.MenuCar.Name = "MenuCar"
        Me.MenuCar.Size = New System.Drawing.Size(123, 76)
        '
        'btnRefreshCar
        '
        Me.btnRefreshCar.Name = "btnRefreshCar"
        Me.btnRefreshCar.Size = New System.Drawing.Size(122, 22)
        Me.btnRefreshCar.Text = "刷新"
        '
        'btnModifyCar
        '
        Me.btnModifyCar.Name = "btnModifyCar"
        Me.btnModifyCar.Size = New System.Drawing.Size(122, 22)
        Me.btnModifyCar.Text = "修改车辆"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(119, 6)
        '
        'btnDeleteCar
        '
        Me.btnDeleteCar.Name = "btnDeleteCar"
        Me.btnDeleteCar.Size = New System.Drawing.Size(122, 22)
        Me.btnDeleteCar.Text = "删除车辆"
        '
        'frm_TerminalAndDoor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 711)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlLeft)
        Me.Name = "frm_TerminalAndDoor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "101"
        Me.Text = "控制器及通道"
        Me.MenuOwner.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabTerminal.ResumeLayout(False)
        Me.TabTerminal.PerformLayout()
        Me.TabDoor.ResumeLayout(False)
        Me.TabDoor.PerformLayout()
        CType(Me.nup_DoorOpenDelayTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_LockReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_AntiPassBackOutLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_AntiPassBackINLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuCar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
