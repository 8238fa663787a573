<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_HouseAndOwner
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.MenuOwner = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnRefreshUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModifyUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDeleteUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDeleteUserFromTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.btnAddCar = New System.Windows.Forms.Button()
        Me.btnAddUser = New System.Windows.Forms.Button()
        Me.btnAddHouse = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabHouse = New System.Windows.Forms.TabPage()
        Me.btn_inputZZ = New System.Windows.Forms.Button()
        Me.btnFeilv = New System.Windows.Forms.Button()
        Me.txtHouseJFDate = New Pool.TextboxDatetimeControl()
        Me.cmbHouseFeeRatio = New System.Windows.Forms.ComboBox()
        Me.cmbHouseIsRent = New System.Windows.Forms.ComboBox()
        Me.txtHouseExpireDate = New System.Windows.Forms.TextBox()
        Me.txtHouseLife = New System.Windows.Forms.TextBox()
        Me.txtHousePhone = New System.Windows.Forms.TextBox()
        Me.txtHouseFamilyPhone = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtHouseUsername = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtHouseStyle = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtHouseSIze = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHouseNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSaveHouse = New System.Windows.Forms.Button()
        Me.TabOwner = New System.Windows.Forms.TabPage()
        Me.dgvOwner = New System.Windows.Forms.DataGridView()
        Me.UserID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Did = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CardNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CardState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckExpire = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CardExpireFrom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CardExpireDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SexString = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PersonalPassword = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LiftGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CredentialNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BirthDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BirthPlace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PersonalPhone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FamilyPhone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsOwner = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsRenter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabCar = New System.Windows.Forms.TabPage()
        Me.dgvCar = New System.Windows.Forms.DataGridView()
        Me.MenuCar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnRefreshCar = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModifyCar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDeleteCar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDeleteCarFromTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.CarUserID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarCardNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarCardState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarStyleString = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarPlaceNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarBrand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarBrandMinor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarUserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarPersonalPhone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarCheckExpire = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CarCardExpireFrom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarCardExpireDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CarDid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.carFeeRatiobz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuOwner.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabHouse.SuspendLayout()
        Me.TabOwner.SuspendLayout()
        CType(Me.dgvOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCar.SuspendLayout()
        CType(Me.dgvCar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuCar.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(202, 530)
        Me.pnlLeft.TabIndex = 0
        '
        'MenuOwner
        '
        Me.MenuOwner.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefreshUser, Me.btnModifyUser, Me.ToolStripSeparator1, Me.btnDeleteUser, Me.ToolStripSeparator3, Me.btnDeleteUserFromTerminal})
        Me.MenuOwner.Name = "ContextMenuStrip1"
        Me.MenuOwner.Size = New System.Drawing.Size(207, 104)
        '
        'btnRefreshUser
        '
        Me.btnRefreshUser.Name = "btnRefreshUser"
        Me.btnRefreshUser.Size = New System.Drawing.Size(206, 22)
        Me.btnRefreshUser.Text = "刷新"
        '
        'btnModifyUser
        '
        Me.btnModifyUser.Name = "btnModifyUser"
        Me.btnModifyUser.Size = New System.Drawing.Size(206, 22)
        Me.btnModifyUser.Text = "修改住户"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(203, 6)
        '
        'btnDeleteUser
        '
        Me.btnDeleteUser.Name = "btnDeleteUser"
        Me.btnDeleteUser.Size = New System.Drawing.Size(206, 22)
        Me.btnDeleteUser.Text = "删除住户"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(203, 6)
        '
        'btnDeleteUserFromTerminal
        '
        Me.btnDeleteUserFromTerminal.Name = "btnDeleteUserFromTerminal"
        Me.btnDeleteUserFromTerminal.Size = New System.Drawing.Size(206, 22)
        Me.btnDeleteUserFromTerminal.Text = "删除终端机上的选定住户"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnAddCar)
        Me.pnlTop.Controls.Add(Me.btnAddUser)
        Me.pnlTop.Controls.Add(Me.btnAddHouse)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(202, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(564, 33)
        Me.pnlTop.TabIndex = 1
        '
        'btnAddCar
        '
        Me.btnAddCar.Enabled = False
        Me.btnAddCar.Location = New System.Drawing.Point(199, 3)
        Me.btnAddCar.Name = "btnAddCar"
        Me.btnAddCar.Size = New System.Drawing.Size(85, 23)
        Me.btnAddCar.TabIndex = 0
        Me.btnAddCar.Text = "新建车辆"
        Me.btnAddCar.UseVisualStyleBackColor = True
        '
        'btnAddUser
        '
        Me.btnAddUser.Enabled = False
        Me.btnAddUser.Location = New System.Drawing.Point(105, 3)
        Me.btnAddUser.Name = "btnAddUser"
        Me.btnAddUser.Size = New System.Drawing.Size(85, 23)
        Me.btnAddUser.TabIndex = 0
        Me.btnAddUser.Text = "新建住户"
        Me.btnAddUser.UseVisualStyleBackColor = True
        '
        'btnAddHouse
        '
        Me.btnAddHouse.Enabled = False
        Me.btnAddHouse.Location = New System.Drawing.Point(10, 3)
        Me.btnAddHouse.Name = "btnAddHouse"
        Me.btnAddHouse.Size = New System.Drawing.Size(85, 23)
        Me.btnAddHouse.TabIndex = 0
        Me.btnAddHouse.Text = "新建住宅"
        Me.btnAddHouse.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabHouse)
        Me.TabControl1.Controls.Add(Me.TabOwner)
        Me.TabControl1.Controls.Add(Me.TabCar)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(202, 33)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(564, 497)
        Me.TabControl1.TabIndex = 2
        '
        'TabHouse
        '
        Me.TabHouse.Controls.Add(Me.btn_inputZZ)
        Me.TabHouse.Controls.Add(Me.btnFeilv)
        Me.TabHouse.Controls.Add(Me.txtHouseJFDate)
        Me.TabHouse.Controls.Add(Me.cmbHouseFeeRatio)
        Me.TabHouse.Controls.Add(Me.cmbHouseIsRent)
        Me.TabHouse.Controls.Add(Me.txtHouseExpireDate)
        Me.TabHouse.Controls.Add(Me.txtHouseLife)
        Me.TabHouse.Controls.Add(Me.txtHousePhone)
        Me.TabHouse.Controls.Add(Me.txtHouseFamilyPhone)
        Me.TabHouse.Controls.Add(Me.Label16)
        Me.TabHouse.Controls.Add(Me.Label11)
        Me.TabHouse.Controls.Add(Me.txtHouseUsername)
        Me.TabHouse.Controls.Add(Me.Label9)
        Me.TabHouse.Controls.Add(Me.Label10)
        Me.TabHouse.Controls.Add(Me.Label14)
        Me.TabHouse.Controls.Add(Me.Label13)
        Me.TabHouse.Controls.Add(Me.Label8)
        Me.TabHouse.Controls.Add(Me.Label4)
        Me.TabHouse.Controls.Add(Me.Label7)
        Me.TabHouse.Controls.Add(Me.txtNote)
        Me.TabHouse.Controls.Add(Me.txtEmail)
        Me.TabHouse.Controls.Add(Me.Label2)
        Me.TabHouse.Controls.Add(Me.Label12)
        Me.TabHouse.Controls.Add(Me.Label15)
        Me.TabHouse.Controls.Add(Me.txtHouseStyle)
        Me.TabHouse.Controls.Add(Me.Label6)
        Me.TabHouse.Controls.Add(Me.Label3)
        Me.TabHouse.Controls.Add(Me.txtHouseSIze)
        Me.TabHouse.Controls.Add(Me.Label5)
        Me.TabHouse.Controls.Add(Me.txtHouseNo)
        Me.TabHouse.Controls.Add(Me.Label1)
        Me.TabHouse.Controls.Add(Me.btnSaveHouse)
        Me.TabHouse.Location = New System.Drawing.Point(4, 22)
        Me.TabHouse.Name = "TabHouse"
        Me.TabHouse.Padding = New System.Windows.Forms.Padding(3)
        Me.TabHouse.Size = New System.Drawing.Size(556, 471)
        Me.TabHouse.TabIndex = 0
        Me.TabHouse.Text = "住宅"
        Me.TabHouse.UseVisualStyleBackColor = True
        '
        'btn_inputZZ
        '
        Me.btn_inputZZ.Location = New System.Drawing.Point(165, 250)
        Me.btn_inputZZ.Name = "btn_inputZZ"
        Me.btn_inputZZ.Size = New System.Drawing.Size(144, 23)
        Me.btn_inputZZ.TabIndex = 21
        Me.btn_inputZZ.Text = "批量导入住宅信息"
        Me.btn_inputZZ.UseVisualStyleBackColor = True
        '
        'btnFeilv
        '
        Me.btnFeilv.Location = New System.Drawing.Point(475, 96)
        Me.btnFeilv.Name = "btnFeilv"
        Me.btnFeilv.Size = New System.Drawing.Size(36, 23)
        Me.btnFeilv.TabIndex = 20
        Me.btnFeilv.Text = "..."
        Me.btnFeilv.UseVisualStyleBackColor = True
        '
        'txtHouseJFDate
        '
        Me.txtHouseJFDate.Location = New System.Drawing.Point(344, 71)
        Me.txtHouseJFDate.Name = "txtHouseJFDate"
        Me.txtHouseJFDate.Size = New System.Drawing.Size(113, 21)
        Me.txtHouseJFDate.TabIndex = 5
        '
        'cmbHouseFeeRatio
        '
        Me.cmbHouseFeeRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHouseFeeRatio.FormattingEnabled = True
        Me.cmbHouseFeeRatio.Location = New System.Drawing.Point(343, 98)
        Me.cmbHouseFeeRatio.Name = "cmbHouseFeeRatio"
        Me.cmbHouseFeeRatio.Size = New System.Drawing.Size(114, 20)
        Me.cmbHouseFeeRatio.TabIndex = 7
        '
        'cmbHouseIsRent
        '
        Me.cmbHouseIsRent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHouseIsRent.FormattingEnabled = True
        Me.cmbHouseIsRent.Location = New System.Drawing.Point(121, 125)
        Me.cmbHouseIsRent.Name = "cmbHouseIsRent"
        Me.cmbHouseIsRent.Size = New System.Drawing.Size(100, 20)
        Me.cmbHouseIsRent.TabIndex = 8
        '
        'txtHouseExpireDate
        '
        Me.txtHouseExpireDate.Enabled = False
        Me.txtHouseExpireDate.Location = New System.Drawing.Point(131, 209)
        Me.txtHouseExpireDate.Name = "txtHouseExpireDate"
        Me.txtHouseExpireDate.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseExpireDate.TabIndex = 18
        '
        'txtHouseLife
        '
        Me.txtHouseLife.Location = New System.Drawing.Point(121, 98)
        Me.txtHouseLife.Name = "txtHouseLife"
        Me.txtHouseLife.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseLife.TabIndex = 6
        '
        'txtHousePhone
        '
        Me.txtHousePhone.Location = New System.Drawing.Point(344, 44)
        Me.txtHousePhone.Name = "txtHousePhone"
        Me.txtHousePhone.Size = New System.Drawing.Size(113, 21)
        Me.txtHousePhone.TabIndex = 3
        '
        'txtHouseFamilyPhone
        '
        Me.txtHouseFamilyPhone.Location = New System.Drawing.Point(344, 125)
        Me.txtHouseFamilyPhone.Name = "txtHouseFamilyPhone"
        Me.txtHouseFamilyPhone.Size = New System.Drawing.Size(113, 21)
        Me.txtHouseFamilyPhone.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(285, 128)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "家庭号码"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(48, 214)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 12)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "物业费到期日"
        '
        'txtHouseUsername
        '
        Me.txtHouseUsername.Location = New System.Drawing.Point(121, 44)
        Me.txtHouseUsername.Name = "txtHouseUsername"
        Me.txtHouseUsername.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseUsername.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(50, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "自住出租"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(463, 101)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(11, 12)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "*"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(461, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(11, 12)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "*"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(227, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(11, 12)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "*"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(285, 101)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "资费标准"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(50, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "产权年限"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(285, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "联系电话"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(121, 179)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(335, 21)
        Me.txtNote.TabIndex = 17
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(121, 152)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(154, 21)
        Me.txtEmail.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "业主姓名"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(50, 155)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 12)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "邮箱"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(50, 182)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "备注"
        '
        'txtHouseStyle
        '
        Me.txtHouseStyle.Location = New System.Drawing.Point(121, 71)
        Me.txtHouseStyle.Name = "txtHouseStyle"
        Me.txtHouseStyle.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseStyle.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(285, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "交房时间"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "户型"
        '
        'txtHouseSIze
        '
        Me.txtHouseSIze.Location = New System.Drawing.Point(344, 17)
        Me.txtHouseSIze.Name = "txtHouseSIze"
        Me.txtHouseSIze.Size = New System.Drawing.Size(113, 21)
        Me.txtHouseSIze.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(285, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "面积㎡"
        '
        'txtHouseNo
        '
        Me.txtHouseNo.Enabled = False
        Me.txtHouseNo.Location = New System.Drawing.Point(121, 17)
        Me.txtHouseNo.Name = "txtHouseNo"
        Me.txtHouseNo.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseNo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "房号"
        '
        'btnSaveHouse
        '
        Me.btnSaveHouse.Location = New System.Drawing.Point(15, 250)
        Me.btnSaveHouse.Name = "btnSaveHouse"
        Me.btnSaveHouse.Size = New System.Drawing.Size(144, 23)
        Me.btnSaveHouse.TabIndex = 19
        Me.btnSaveHouse.Text = "保存住宅信息"
        Me.btnSaveHouse.UseVisualStyleBackColor = True
        '
        'TabOwner
        '
        Me.TabOwner.Controls.Add(Me.dgvOwner)
        Me.TabOwner.Location = New System.Drawing.Point(4, 22)
        Me.TabOwner.Name = "TabOwner"
        Me.TabOwner.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOwner.Size = New System.Drawing.Size(556, 471)
        Me.TabOwner.TabIndex = 1
        Me.TabOwner.Text = "人"
        Me.TabOwner.UseVisualStyleBackColor = True
        '
        'dgvOwner
        '
        Me.dgvOwner.AllowUserToAddRows = False
        Me.dgvOwner.AllowUserToDeleteRows = False
        Me.dgvOwner.AllowUserToResizeRows = False
        Me.dgvOwner.BackgroundColor = System.Drawing.Color.White
        Me.dgvOwner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvOwner.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOwner.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UserID, Me.Did, Me.UserName, Me.CardNo, Me.CardState, Me.CheckExpire, Me.CardExpireFrom, Me.CardExpireDate, Me.SexString, Me.PersonalPassword, Me.LiftGroup, Me.Email, Me.CredentialNo, Me.BirthDate, Me.Nation, Me.BirthPlace, Me.PersonalPhone, Me.FamilyPhone, Me.IsOwner, Me.IsRenter})
        Me.dgvOwner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOwner.Location = New System.Drawing.Point(3, 3)
        Me.dgvOwner.Name = "dgvOwner"
        Me.dgvOwner.ReadOnly = True
        Me.dgvOwner.RowHeadersVisible = False
        Me.dgvOwner.RowTemplate.Height = 20
        Me.dgvOwner.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOwner.Size = New System.Drawing.Size(550, 465)
        Me.dgvOwner.TabIndex = 0
        '
        'UserID
        '
        Me.UserID.DataPropertyName = "UserID"
        Me.UserID.HeaderText = "编号"
        Me.UserID.Name = "UserID"
        Me.UserID.ReadOnly = True
        '
        'Did
        '
        Me.Did.DataPropertyName = "Did"
        Me.Did.HeaderText = "Did"
        Me.Did.Name = "Did"
        Me.Did.ReadOnly = True
        Me.Did.Visible = False
        '
        'UserName
        '
        Me.UserName.DataPropertyName = "UserName"
        Me.UserName.HeaderText = "姓名"
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        '
        'CardNo
        '
        Me.CardNo.DataPropertyName = "CardNo"
        Me.CardNo.HeaderText = "卡号"
        Me.CardNo.Name = "CardNo"
        Me.CardNo.ReadOnly = True
        '
        'CardState
        '
        Me.CardState.DataPropertyName = "CardStateString"
        Me.CardState.HeaderText = "卡状态"
        Me.CardState.Name = "CardState"
        Me.CardState.ReadOnly = True
        Me.CardState.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'CheckExpire
        '
        Me.CheckExpire.DataPropertyName = "CheckExpire"
        Me.CheckExpire.HeaderText = "检查卡有效期"
        Me.CheckExpire.Name = "CheckExpire"
        Me.CheckExpire.ReadOnly = True
        Me.CheckExpire.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CheckExpire.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'CardExpireFrom
        '
        Me.CardExpireFrom.DataPropertyName = "CardExpireFrom"
        Me.CardExpireFrom.HeaderText = "有效期起始"
        Me.CardExpireFrom.Name = "CardExpireFrom"
        Me.CardExpireFrom.ReadOnly = True
        Me.CardExpireFrom.Width = 120
        '
        'CardExpireDate
        '
        Me.CardExpireDate.DataPropertyName = "CardExpireDate"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.CardExpireDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.CardExpireDate.HeaderText = "有效期截止"
        Me.CardExpireDate.Name = "CardExpireDate"
        Me.CardExpireDate.ReadOnly = True
        Me.CardExpireDate.Width = 120
        '
        'SexString
        '
        Me.SexString.DataPropertyName = "SexString"
        Me.SexString.HeaderText = "性别"
        Me.SexString.Name = "SexString"
        Me.SexString.ReadOnly = True
        '
        'PersonalPassword
        '
        Me.PersonalPassword.DataPropertyName = "PersonalPassword"
        Me.PersonalPassword.HeaderText = "个人密码"
        Me.PersonalPassword.Name = "PersonalPassword"
        Me.PersonalPassword.ReadOnly = True
        Me.PersonalPassword.Visible = False
        '
        'LiftGroup
        '
        Me.LiftGroup.DataPropertyName = "LiftGroup"
        Me.LiftGroup.HeaderText = "电梯群组"
        Me.LiftGroup.Name = "LiftGroup"
        Me.LiftGroup.ReadOnly = True
        Me.LiftGroup.Visible = False
        '
        'Email
        '
        Me.Email.DataPropertyName = "Email"
        Me.Email.HeaderText = "电子邮件"
        Me.Email.Name = "Email"
        Me.Email.ReadOnly = True
        '
        'CredentialNo
        '
        Me.CredentialNo.DataPropertyName = "CredentialNo"
        Me.CredentialNo.HeaderText = "身份证号码"
        Me.CredentialNo.Name = "CredentialNo"
        Me.CredentialNo.ReadOnly = True
        '
        'BirthDate
        '
        Me.BirthDate.DataPropertyName = "BirthDate"
        Me.BirthDate.HeaderText = "出生日期"
        Me.BirthDate.Name = "BirthDate"
        Me.BirthDate.ReadOnly = True
        '
        'Nation
        '
        Me.Nation.DataPropertyName = "Nation"
        Me.Nation.HeaderText = "民族"
        Me.Nation.Name = "Nation"
        Me.Nation.ReadOnly = True
        '
        'BirthPlace
        '
        Me.BirthPlace.DataPropertyName = "BirthPlace"
        Me.BirthPlace.HeaderText = "籍贯"
        Me.BirthPlace.Name = "BirthPlace"
        Me.BirthPlace.ReadOnly = True
        '
        'PersonalPhone
        '
        Me.PersonalPhone.DataPropertyName = "PersonalPhone"
        Me.PersonalPhone.HeaderText = "个人电话"
        Me.PersonalPhone.Name = "PersonalPhone"
        Me.PersonalPhone.ReadOnly = True
        '
        'FamilyPhone
        '
        Me.FamilyPhone.DataPropertyName = "FamilyPhone"
        Me.FamilyPhone.HeaderText = "家庭电话"
        Me.FamilyPhone.Name = "FamilyPhone"
        Me.FamilyPhone.ReadOnly = True
        '
        'IsOwner
        '
        Me.IsOwner.DataPropertyName = "IsOwner"
        Me.IsOwner.HeaderText = "是否业主"
        Me.IsOwner.Name = "IsOwner"
        Me.IsOwner.ReadOnly = True
        Me.IsOwner.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsOwner.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'IsRenter
        '
        Me.IsRenter.DataPropertyName = "IsRenter"
        Me.IsRenter.HeaderText = "是否租户"
        Me.IsRenter.Name = "IsRenter"
        Me.IsRenter.ReadOnly = True
        Me.IsRenter.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsRenter.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'TabCar
        '
        Me.TabCar.Controls.Add(Me.dgvCar)
        Me.TabCar.Location = New System.Drawing.Point(4, 22)
        Me.TabCar.Name = "TabCar"
        Me.TabCar.Size = New System.Drawing.Size(556, 471)
        Me.TabCar.TabIndex = 2
        Me.TabCar.Text = "车"
        Me.TabCar.UseVisualStyleBackColor = True
        '
        'dgvCar
        '
        Me.dgvCar.AllowUserToAddRows = False
        Me.dgvCar.AllowUserToDeleteRows = False
        Me.dgvCar.AllowUserToResizeRows = False
        Me.dgvCar.BackgroundColor = System.Drawing.Color.White
        Me.dgvCar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvCar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CarUserID, Me.CarNo, Me.CarCardNo, Me.CarCardState, Me.CarStyleString, Me.CarColor, Me.CarPlaceNo, Me.CarBrand, Me.CarBrandMinor, Me.CarUserName, Me.CarEmail, Me.CarPersonalPhone, Me.CarCheckExpire, Me.CarCardExpireFrom, Me.CarCardExpireDate, Me.CarDid, Me.carFeeRatiobz})
        Me.dgvCar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCar.Location = New System.Drawing.Point(0, 0)
        Me.dgvCar.Name = "dgvCar"
        Me.dgvCar.ReadOnly = True
        Me.dgvCar.RowHeadersVisible = False
        Me.dgvCar.RowTemplate.Height = 20
        Me.dgvCar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCar.Size = New System.Drawing.Size(556, 471)
        Me.dgvCar.TabIndex = 2
        '
        'MenuCar
        '
        Me.MenuCar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefreshCar, Me.btnModifyCar, Me.ToolStripSeparator2, Me.btnDeleteCar, Me.ToolStripSeparator4, Me.btnDeleteCarFromTerminal})
        Me.MenuCar.Name = "MenuCar"
        Me.MenuCar.Size = New System.Drawing.Size(207, 104)
        '
        'btnRefreshCar
        '
        Me.btnRefreshCar.Name = "btnRefreshCar"
        Me.btnRefreshCar.Size = New System.Drawing.Size(206, 22)
        Me.btnRefreshCar.Text = "刷新"
        '
        'btnModifyCar
        '
        Me.btnModifyCar.Name = "btnModifyCar"
        Me.btnModifyCar.Size = New System.Drawing.Size(206, 22)
        Me.btnModifyCar.Text = "修改车辆"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(203, 6)
        '
        'btnDeleteCar
        '
        Me.btnDeleteCar.Name = "btnDeleteCar"
        Me.btnDeleteCar.Size = New System.Drawing.Size(206, 22)
        Me.btnDeleteCar.Text = "删除车辆"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(203, 6)
        '
        'btnDeleteCarFromTerminal
        '
        Me.btnDeleteCarFromTerminal.Name = "btnDeleteCarFromTerminal"
        Me.btnDeleteCarFromTerminal.Size = New System.Drawing.Size(206, 22)
        Me.btnDeleteCarFromTerminal.Text = "删除终端机上的选定车辆"
        '
        'CarUserID
        '
        Me.CarUserID.DataPropertyName = "UserID"
        Me.CarUserID.HeaderText = "车辆编号"
        Me.CarUserID.Name = "CarUserID"
        Me.CarUserID.ReadOnly = True
        '
        'CarNo
        '
        Me.CarNo.DataPropertyName = "CarNo"
        Me.CarNo.HeaderText = "车牌号"
        Me.CarNo.Name = "CarNo"
        Me.CarNo.ReadOnly = True
        '
        'CarCardNo
        '
        Me.CarCardNo.DataPropertyName = "CardNo"
        Me.CarCardNo.HeaderText = "卡号"
        Me.CarCardNo.Name = "CarCardNo"
        Me.CarCardNo.ReadOnly = True
        '
        'CarCardState
        '
        Me.CarCardState.DataPropertyName = "CardStateString"
        Me.CarCardState.HeaderText = "卡状态"
        Me.CarCardState.Name = "CarCardState"
        Me.CarCardState.ReadOnly = True
        Me.CarCardState.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'CarStyleString
        '
        Me.CarStyleString.DataPropertyName = "CarStyleString"
        Me.CarStyleString.HeaderText = "车型"
        Me.CarStyleString.Name = "CarStyleString"
        Me.CarStyleString.ReadOnly = True
        '
        'CarColor
        '
        Me.CarColor.DataPropertyName = "CarColor"
        Me.CarColor.HeaderText = "车身颜色"
        Me.CarColor.Name = "CarColor"
        Me.CarColor.ReadOnly = True
        '
        'CarPlaceNo
        '
        Me.CarPlaceNo.DataPropertyName = "CarPlaceNo"
        Me.CarPlaceNo.HeaderText = "车位号"
        Me.CarPlaceNo.Name = "CarPlaceNo"
        Me.CarPlaceNo.ReadOnly = True
        '
        'CarBrand
        '
        Me.CarBrand.DataPropertyName = "CarBrand"
        Me.CarBrand.HeaderText = "品牌"
        Me.CarBrand.Name = "CarBrand"
        Me.CarBrand.ReadOnly = True
        '
        'CarBrandMinor
        '
        Me.CarBrandMinor.DataPropertyName = "CarBrandMinor"
        Me.CarBrandMinor.HeaderText = "型号"
        Me.CarBrandMinor.Name = "CarBrandMinor"
        Me.CarBrandMinor.ReadOnly = True
        '
        'CarUserName
        '
        Me.CarUserName.DataPropertyName = "UserName"
        Me.CarUserName.HeaderText = "车主姓名"
        Me.CarUserName.Name = "CarUserName"
        Me.CarUserName.ReadOnly = True
        '
        'CarEmail
        '
        Me.CarEmail.DataPropertyName = "Email"
        Me.CarEmail.HeaderText = "车主邮箱"
        Me.CarEmail.Name = "CarEmail"
        Me.CarEmail.ReadOnly = True
        '
        'CarPersonalPhone
        '
        Me.CarPersonalPhone.DataPropertyName = "PersonalPhone"
        Me.CarPersonalPhone.HeaderText = "车主电话"
        Me.CarPersonalPhone.Name = "CarPersonalPhone"
        Me.CarPersonalPhone.ReadOnly = True
        '
        'CarCheckExpire
        '
        Me.CarCheckExpire.DataPropertyName = "CheckExpire"
        Me.CarCheckExpire.HeaderText = "检查卡有效期"
        Me.CarCheckExpire.Name = "CarCheckExpire"
        Me.CarCheckExpire.ReadOnly = True
        Me.CarCheckExpire.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CarCheckExpire.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'CarCardExpireFrom
        '
        Me.CarCardExpireFrom.DataPropertyName = "CardExpireFrom"
        Me.CarCardExpireFrom.HeaderText = "有效期起始"
        Me.CarCardExpireFrom.Name = "CarCardExpireFrom"
        Me.CarCardExpireFrom.ReadOnly = True
        Me.CarCardExpireFrom.Width = 120
        '
        'CarCardExpireDate
        '
        Me.CarCardExpireDate.DataPropertyName = "CardExpireDate"
        Me.CarCardExpireDate.HeaderText = "有效期截止"
        Me.CarCardExpireDate.Name = "CarCardExpireDate"
        Me.CarCardExpireDate.ReadOnly = True
        Me.CarCardExpireDate.Width = 120
        '
        'CarDid
        '
        Me.CarDid.DataPropertyName = "Did"
        Me.CarDid.HeaderText = "CarDid"
        Me.CarDid.Name = "CarDid"
        Me.CarDid.ReadOnly = True
        Me.CarDid.Visible = False
        '
        'carFeeRatiobz
        '
        Me.carFeeRatiobz.DataPropertyName = "carFeeRatiobz"
        Me.carFeeRatiobz.HeaderText = "费率标准"
        Me.carFeeRatiobz.Name = "carFeeRatiobz"
        Me.carFeeRatiobz.ReadOnly = True
        '
        'frm_HouseAndOwner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(766, 530)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlLeft)
        Me.Name = "frm_HouseAndOwner"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "201"
        Me.Text = "住宅及住户信息"
        Me.MenuOwner.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabHouse.ResumeLayout(False)
        Me.TabHouse.PerformLayout()
        Me.TabOwner.ResumeLayout(False)
        CType(Me.dgvOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCar.ResumeLayout(False)
        CType(Me.dgvCar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuCar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents MenuOwner As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnModifyUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDeleteUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnRefreshUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabHouse As System.Windows.Forms.TabPage
    Friend WithEvents TabOwner As System.Windows.Forms.TabPage
    Friend WithEvents TabCar As System.Windows.Forms.TabPage
    Friend WithEvents btnAddUser As System.Windows.Forms.Button
    Friend WithEvents btnAddHouse As System.Windows.Forms.Button
    Friend WithEvents btnAddCar As System.Windows.Forms.Button
    Friend WithEvents txtHouseExpireDate As System.Windows.Forms.TextBox
    Friend WithEvents txtHouseLife As System.Windows.Forms.TextBox
    Friend WithEvents txtHousePhone As System.Windows.Forms.TextBox
    Friend WithEvents txtHouseFamilyPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtHouseUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHouseStyle As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHouseSIze As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHouseNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSaveHouse As System.Windows.Forms.Button
    Friend WithEvents cmbHouseFeeRatio As System.Windows.Forms.ComboBox
    Friend WithEvents cmbHouseIsRent As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents dgvOwner As System.Windows.Forms.DataGridView
    Friend WithEvents MenuCar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnModifyCar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDeleteCar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnRefreshCar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvCar As System.Windows.Forms.DataGridView
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnDeleteUserFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnDeleteCarFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtHouseJFDate As Pool.TextboxDatetimeControl
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Did As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardState As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckExpire As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CardExpireFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardExpireDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SexString As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PersonalPassword As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LiftGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Email As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CredentialNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BirthDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BirthPlace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PersonalPhone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FamilyPhone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsOwner As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsRenter As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnFeilv As System.Windows.Forms.Button
    Friend WithEvents btn_inputZZ As System.Windows.Forms.Button
    Friend WithEvents CarUserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarCardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarCardState As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarStyleString As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarPlaceNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarBrand As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarBrandMinor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarUserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarPersonalPhone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarCheckExpire As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CarCardExpireFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarCardExpireDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CarDid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents carFeeRatiobz As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
