Partial Class frm_Fee_Company
    Inherits System.Windows.Forms.Form

    'NOTE: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtHouseFeeRatio = New System.Windows.Forms.TextBox()
        Me.txtWorkTime = New System.Windows.Forms.TextBox()
        Me.txtHouseIsRent = New System.Windows.Forms.TextBox()
        Me.cmbHouseFeeRatio = New System.Windows.Forms.ComboBox()
        Me.txtHouseExpireDate = New System.Windows.Forms.TextBox()
        Me.txtHouseLife = New System.Windows.Forms.TextBox()
        Me.btnReadCard = New System.Windows.Forms.Button()
        Me.txtHouseShortname = New System.Windows.Forms.TextBox()
        Me.txtHousePhone = New System.Windows.Forms.TextBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtHouseFullname = New System.Windows.Forms.TextBox()
        Me.txtHouseUsername = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.txtBossPhone = New System.Windows.Forms.TextBox()
        Me.txtBossName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHouseProduct = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtHouseJFDate = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtHouseStyle = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtHouseSIze = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtHouseNo = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtMonthCount = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtShouldFee = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtFeeValue1 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtExpireDate = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbDiscountUnit = New System.Windows.Forms.ComboBox()
        Me.txtDiscountValue = New System.Windows.Forms.TextBox()
        Me.txtFeeValue2 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.dtpExpireDate = New System.Windows.Forms.DateTimePicker()
        Me.btnFee = New System.Windows.Forms.Button()
        Me.btnUnFee = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.radFee1 = New System.Windows.Forms.RadioButton()
        Me.radFee2 = New System.Windows.Forms.RadioButton()
        Me.pnlFee1 = New System.Windows.Forms.Panel()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlFee2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgv_waterlist = New System.Windows.Forms.DataGridView()
        Me.Pan_water = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnPrintWater = New System.Windows.Forms.Button()
        Me.edtFeeWaterValue = New System.Windows.Forms.TextBox()
        Me.btn_feeWaterUn = New System.Windows.Forms.Button()
        Me.edtscchaobiaoDate = New System.Windows.Forms.TextBox()
        Me.btn_feeWater = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.edtscFeeValue = New System.Windows.Forms.TextBox()
        Me.edtchaobiaoDate = New System.Windows.Forms.DateTimePicker()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.edtFeeValue = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.edtAmountTotal = New System.Windows.Forms.TextBox()
        Me.edtAmount = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgv_powerlist = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.edtAmountGuPower = New System.Windows.Forms.TextBox()
        Me.edtFeePowerValueGu = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.edtFeeValueGuPower = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.edtscFeeValueGuPower = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btnPrintPower = New System.Windows.Forms.Button()
        Me.edtFeePowerValue = New System.Windows.Forms.TextBox()
        Me.btn_feePowerUn = New System.Windows.Forms.Button()
        Me.edtscchaobiaoDatePower = New System.Windows.Forms.TextBox()
        Me.btn_feePower = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.edtscFeeValuePower = New System.Windows.Forms.TextBox()
        Me.edtchaobiaoDatePower = New System.Windows.Forms.DateTimePicker()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.edtFeeValuePower = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.edtAmountTotalPower = New System.Windows.Forms.TextBox()
        Me.edtAmountPower = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.dgv_commonlist = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btn_feeGongtan = New System.Windows.Forms.Button()
        Me.btn_feeGongtanPrint = New System.Windows.Forms.Button()
        Me.rbtn_water = New System.Windows.Forms.RadioButton()
        Me.btn_feeGongtanUn = New System.Windows.Forms.Button()
        Me.rbtn_power = New System.Windows.Forms.RadioButton()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.edtfcoutdate = New System.Windows.Forms.DateTimePicker()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.edtfcIndate = New System.Windows.Forms.DateTimePicker()
        Me.edtfcFee = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.lb_feeStyle = New System.Windows.Forms.Label()
        Me.cbx_feeStyle = New System.Windows.Forms.ComboBox()
        Me.rbtn_others = New System.Windows.Forms.RadioButton()
        Me.pnlTop.SuspendLayout()
        Me.pnlFee1.SuspendLayout()
        Me.pnlFee2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgv_waterlist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pan_water.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgv_powerlist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.dgv_commonlist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(202, 662)
        Me.pnlLeft.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.txtHouseFeeRatio)
        Me.pnlTop.Controls.Add(Me.txtWorkTime)
        Me.pnlTop.Controls.Add(Me.txtHouseIsRent)
        Me.pnlTop.Controls.Add(Me.cmbHouseFeeRatio)
        Me.pnlTop.Controls.Add(Me.txtHouseExpireDate)
        Me.pnlTop.Controls.Add(Me.txtHouseLife)
        Me.pnlTop.Controls.Add(Me.btnReadCard)
        Me.pnlTop.Controls.Add(Me.txtHouseShortname)
        Me.pnlTop.Controls.Add(Me.txtHousePhone)
        Me.pnlTop.Controls.Add(Me.btnFind)
        Me.pnlTop.Controls.Add(Me.Label11)
        Me.pnlTop.Controls.Add(Me.txtHouseFullname)
        Me.pnlTop.Controls.Add(Me.txtHouseUsername)
        Me.pnlTop.Controls.Add(Me.Label9)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label8)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.txtNote)
        Me.pnlTop.Controls.Add(Me.txtBossPhone)
        Me.pnlTop.Controls.Add(Me.txtBossName)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.txtHouseProduct)
        Me.pnlTop.Controls.Add(Me.Label15)
        Me.pnlTop.Controls.Add(Me.txtHouseJFDate)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label10)
        Me.pnlTop.Controls.Add(Me.txtHouseStyle)
        Me.pnlTop.Controls.Add(Me.Label17)
        Me.pnlTop.Controls.Add(Me.Label12)
        Me.pnlTop.Controls.Add(Me.Label26)
        Me.pnlTop.Controls.Add(Me.txtHouseSIze)
        Me.pnlTop.Controls.Add(Me.Label29)
        Me.pnlTop.Controls.Add(Me.txtHouseNo)
        Me.pnlTop.Controls.Add(Me.Label30)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(202, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(763, 209)
        Me.pnlTop.TabIndex = 1
        '
        'txtHouseFeeRatio
        '
        Me.txtHouseFeeRatio.BackColor = System.Drawing.Color.White
        Me.txtHouseFeeRatio.Location = New System.Drawing.Point(346, 109)
        Me.txtHouseFeeRatio.Name = "txtHouseFeeRatio"
        Me.txtHouseFeeRatio.ReadOnly = True
        Me.txtHouseFeeRatio.Size = New System.Drawing.Size(115, 21)
        Me.txtHouseFeeRatio.TabIndex = 56
        Me.txtHouseFeeRatio.TabStop = False
        '
        'txtWorkTime
        '
        Me.txtWorkTime.BackColor = System.Drawing.Color.White
        Me.txtWorkTime.Location = New System.Drawing.Point(587, 34)
        Me.txtWorkTime.Name = "txtWorkTime"
        Me.txtWorkTime.ReadOnly = True
        Me.txtWorkTime.Size = New System.Drawing.Size(100, 21)
        Me.txtWorkTime.TabIndex = 55
        Me.txtWorkTime.TabStop = False
        '
        'txtHouseIsRent
        '
        Me.txtHouseIsRent.BackColor = System.Drawing.Color.White
        Me.txtHouseIsRent.Location = New System.Drawing.Point(587, 59)
        Me.txtHouseIsRent.Name = "txtHouseIsRent"
        Me.txtHouseIsRent.ReadOnly = True
        Me.txtHouseIsRent.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseIsRent.TabIndex = 54
        Me.txtHouseIsRent.TabStop = False
        '
        'cmbHouseFeeRatio
        '
        Me.cmbHouseFeeRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHouseFeeRatio.FormattingEnabled = True
        Me.cmbHouseFeeRatio.Location = New System.Drawing.Point(477, 109)
        Me.cmbHouseFeeRatio.Name = "cmbHouseFeeRatio"
        Me.cmbHouseFeeRatio.Size = New System.Drawing.Size(21, 20)
        Me.cmbHouseFeeRatio.TabIndex = 49
        Me.cmbHouseFeeRatio.Visible = False
        '
        'txtHouseExpireDate
        '
        Me.txtHouseExpireDate.BackColor = System.Drawing.Color.White
        Me.txtHouseExpireDate.Location = New System.Drawing.Point(121, 181)
        Me.txtHouseExpireDate.Name = "txtHouseExpireDate"
        Me.txtHouseExpireDate.ReadOnly = True
        Me.txtHouseExpireDate.Size = New System.Drawing.Size(217, 21)
        Me.txtHouseExpireDate.TabIndex = 51
        Me.txtHouseExpireDate.TabStop = False
        '
        'txtHouseLife
        '
        Me.txtHouseLife.BackColor = System.Drawing.Color.White
        Me.txtHouseLife.Location = New System.Drawing.Point(121, 109)
        Me.txtHouseLife.Name = "txtHouseLife"
        Me.txtHouseLife.ReadOnly = True
        Me.txtHouseLife.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseLife.TabIndex = 48
        Me.txtHouseLife.TabStop = False
        '
        'btnReadCard
        '
        Me.btnReadCard.Location = New System.Drawing.Point(93, 5)
        Me.btnReadCard.Name = "btnReadCard"
        Me.btnReadCard.Size = New System.Drawing.Size(75, 23)
        Me.btnReadCard.TabIndex = 10
        Me.btnReadCard.Text = "读卡查找"
        Me.btnReadCard.UseVisualStyleBackColor = True
        '
        'txtHouseShortname
        '
        Me.txtHouseShortname.BackColor = System.Drawing.Color.White
        Me.txtHouseShortname.Location = New System.Drawing.Point(121, 133)
        Me.txtHouseShortname.Name = "txtHouseShortname"
        Me.txtHouseShortname.ReadOnly = True
        Me.txtHouseShortname.Size = New System.Drawing.Size(217, 21)
        Me.txtHouseShortname.TabIndex = 41
        Me.txtHouseShortname.TabStop = False
        '
        'txtHousePhone
        '
        Me.txtHousePhone.BackColor = System.Drawing.Color.White
        Me.txtHousePhone.Location = New System.Drawing.Point(346, 59)
        Me.txtHousePhone.Name = "txtHousePhone"
        Me.txtHousePhone.ReadOnly = True
        Me.txtHousePhone.Size = New System.Drawing.Size(115, 21)
        Me.txtHousePhone.TabIndex = 39
        Me.txtHousePhone.TabStop = False
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(8, 5)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(75, 23)
        Me.btnFind.TabIndex = 9
        Me.btnFind.Text = "查找商户"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(26, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 12)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "物业费到期日"
        '
        'txtHouseFullname
        '
        Me.txtHouseFullname.BackColor = System.Drawing.Color.White
        Me.txtHouseFullname.Location = New System.Drawing.Point(477, 133)
        Me.txtHouseFullname.Name = "txtHouseFullname"
        Me.txtHouseFullname.ReadOnly = True
        Me.txtHouseFullname.Size = New System.Drawing.Size(264, 21)
        Me.txtHouseFullname.TabIndex = 40
        Me.txtHouseFullname.TabStop = False
        '
        'txtHouseUsername
        '
        Me.txtHouseUsername.BackColor = System.Drawing.Color.White
        Me.txtHouseUsername.Location = New System.Drawing.Point(121, 59)
        Me.txtHouseUsername.Name = "txtHouseUsername"
        Me.txtHouseUsername.ReadOnly = True
        Me.txtHouseUsername.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseUsername.TabIndex = 38
        Me.txtHouseUsername.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(516, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "自营出租"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(516, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "营业时段"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(49, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "商铺简称"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(287, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "资费标准"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(418, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "商铺全称"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(50, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "产权年限"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(287, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "联系电话"
        '
        'txtNote
        '
        Me.txtNote.BackColor = System.Drawing.Color.White
        Me.txtNote.Location = New System.Drawing.Point(477, 157)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.Size = New System.Drawing.Size(264, 21)
        Me.txtNote.TabIndex = 45
        Me.txtNote.TabStop = False
        '
        'txtBossPhone
        '
        Me.txtBossPhone.BackColor = System.Drawing.Color.White
        Me.txtBossPhone.Location = New System.Drawing.Point(587, 109)
        Me.txtBossPhone.Name = "txtBossPhone"
        Me.txtBossPhone.ReadOnly = True
        Me.txtBossPhone.Size = New System.Drawing.Size(100, 21)
        Me.txtBossPhone.TabIndex = 44
        Me.txtBossPhone.TabStop = False
        '
        'txtBossName
        '
        Me.txtBossName.BackColor = System.Drawing.Color.White
        Me.txtBossName.Location = New System.Drawing.Point(587, 84)
        Me.txtBossName.Name = "txtBossName"
        Me.txtBossName.ReadOnly = True
        Me.txtBossName.Size = New System.Drawing.Size(100, 21)
        Me.txtBossName.TabIndex = 47
        Me.txtBossName.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(49, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "业主姓名"
        '
        'txtHouseProduct
        '
        Me.txtHouseProduct.BackColor = System.Drawing.Color.White
        Me.txtHouseProduct.Location = New System.Drawing.Point(121, 157)
        Me.txtHouseProduct.Name = "txtHouseProduct"
        Me.txtHouseProduct.ReadOnly = True
        Me.txtHouseProduct.Size = New System.Drawing.Size(217, 21)
        Me.txtHouseProduct.TabIndex = 43
        Me.txtHouseProduct.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(442, 160)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "备注"
        '
        'txtHouseJFDate
        '
        Me.txtHouseJFDate.BackColor = System.Drawing.Color.White
        Me.txtHouseJFDate.Location = New System.Drawing.Point(346, 84)
        Me.txtHouseJFDate.Name = "txtHouseJFDate"
        Me.txtHouseJFDate.ReadOnly = True
        Me.txtHouseJFDate.Size = New System.Drawing.Size(115, 21)
        Me.txtHouseJFDate.TabIndex = 46
        Me.txtHouseJFDate.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(514, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "负责人电话"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(514, 87)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "负责人姓名"
        '
        'txtHouseStyle
        '
        Me.txtHouseStyle.BackColor = System.Drawing.Color.White
        Me.txtHouseStyle.Location = New System.Drawing.Point(121, 84)
        Me.txtHouseStyle.Name = "txtHouseStyle"
        Me.txtHouseStyle.ReadOnly = True
        Me.txtHouseStyle.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseStyle.TabIndex = 42
        Me.txtHouseStyle.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(49, 160)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "经营项目"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(285, 87)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "交房时间"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(50, 87)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 12)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "商铺类型"
        '
        'txtHouseSIze
        '
        Me.txtHouseSIze.BackColor = System.Drawing.Color.White
        Me.txtHouseSIze.Location = New System.Drawing.Point(346, 35)
        Me.txtHouseSIze.Name = "txtHouseSIze"
        Me.txtHouseSIze.ReadOnly = True
        Me.txtHouseSIze.Size = New System.Drawing.Size(115, 21)
        Me.txtHouseSIze.TabIndex = 25
        Me.txtHouseSIze.TabStop = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(288, 38)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 12)
        Me.Label29.TabIndex = 26
        Me.Label29.Text = "面积㎡"
        '
        'txtHouseNo
        '
        Me.txtHouseNo.BackColor = System.Drawing.Color.White
        Me.txtHouseNo.Location = New System.Drawing.Point(121, 35)
        Me.txtHouseNo.Name = "txtHouseNo"
        Me.txtHouseNo.ReadOnly = True
        Me.txtHouseNo.Size = New System.Drawing.Size(100, 21)
        Me.txtHouseNo.TabIndex = 16
        Me.txtHouseNo.TabStop = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(62, 38)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(41, 12)
        Me.Label30.TabIndex = 23
        Me.Label30.Text = "商铺号"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 29)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 12)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "本次共缴费"
        '
        'txtMonthCount
        '
        Me.txtMonthCount.Location = New System.Drawing.Point(94, 26)
        Me.txtMonthCount.Name = "txtMonthCount"
        Me.txtMonthCount.Size = New System.Drawing.Size(100, 21)
        Me.txtMonthCount.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(200, 29)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "个月"
        '
        'txtShouldFee
        '
        Me.txtShouldFee.Enabled = False
        Me.txtShouldFee.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtShouldFee.Location = New System.Drawing.Point(94, 51)
        Me.txtShouldFee.Name = "txtShouldFee"
        Me.txtShouldFee.Size = New System.Drawing.Size(100, 21)
        Me.txtShouldFee.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 12)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "应缴金额"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(200, 54)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(17, 12)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "元"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(29, 12)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "折扣"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(11, 104)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 12)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "实际缴费金额"
        '
        'txtFeeValue1
        '
        Me.txtFeeValue1.Enabled = False
        Me.txtFeeValue1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtFeeValue1.Location = New System.Drawing.Point(94, 101)
        Me.txtFeeValue1.Name = "txtFeeValue1"
        Me.txtFeeValue1.Size = New System.Drawing.Size(100, 21)
        Me.txtFeeValue1.TabIndex = 5
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(200, 104)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(17, 12)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "元"
        '
        'txtExpireDate
        '
        Me.txtExpireDate.Enabled = False
        Me.txtExpireDate.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtExpireDate.Location = New System.Drawing.Point(94, 126)
        Me.txtExpireDate.Name = "txtExpireDate"
        Me.txtExpireDate.Size = New System.Drawing.Size(100, 21)
        Me.txtExpireDate.TabIndex = 6
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(11, 129)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 12)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "截至日期"
        '
        'cmbDiscountUnit
        '
        Me.cmbDiscountUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiscountUnit.FormattingEnabled = True
        Me.cmbDiscountUnit.Items.AddRange(New Object() {"个月", "金额"})
        Me.cmbDiscountUnit.Location = New System.Drawing.Point(94, 76)
        Me.cmbDiscountUnit.Name = "cmbDiscountUnit"
        Me.cmbDiscountUnit.Size = New System.Drawing.Size(100, 20)
        Me.cmbDiscountUnit.TabIndex = 3
        '
        'txtDiscountValue
        '
        Me.txtDiscountValue.Location = New System.Drawing.Point(211, 76)
        Me.txtDiscountValue.Name = "txtDiscountValue"
        Me.txtDiscountValue.Size = New System.Drawing.Size(100, 21)
        Me.txtDiscountValue.TabIndex = 4
        '
        'txtFeeValue2
        '
        Me.txtFeeValue2.Location = New System.Drawing.Point(94, 5)
        Me.txtFeeValue2.Name = "txtFeeValue2"
        Me.txtFeeValue2.Size = New System.Drawing.Size(100, 21)
        Me.txtFeeValue2.TabIndex = 7
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(25, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(29, 12)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "金额"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(23, 44)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 12)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "截至日期"
        '
        'dtpExpireDate
        '
        Me.dtpExpireDate.Location = New System.Drawing.Point(92, 41)
        Me.dtpExpireDate.Name = "dtpExpireDate"
        Me.dtpExpireDate.Size = New System.Drawing.Size(137, 21)
        Me.dtpExpireDate.TabIndex = 8
        '
        'btnFee
        '
        Me.btnFee.Location = New System.Drawing.Point(431, 152)
        Me.btnFee.Name = "btnFee"
        Me.btnFee.Size = New System.Drawing.Size(92, 34)
        Me.btnFee.TabIndex = 11
        Me.btnFee.Text = "缴费"
        Me.btnFee.UseVisualStyleBackColor = True
        '
        'btnUnFee
        '
        Me.btnUnFee.Location = New System.Drawing.Point(529, 152)
        Me.btnUnFee.Name = "btnUnFee"
        Me.btnUnFee.Size = New System.Drawing.Size(92, 34)
        Me.btnUnFee.TabIndex = 12
        Me.btnUnFee.Text = "撤销缴费"
        Me.btnUnFee.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(627, 152)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(92, 34)
        Me.btnPrint.TabIndex = 13
        Me.btnPrint.Text = "打印凭条"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'radFee1
        '
        Me.radFee1.AutoSize = True
        Me.radFee1.Checked = True
        Me.radFee1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.radFee1.Location = New System.Drawing.Point(79, 12)
        Me.radFee1.Name = "radFee1"
        Me.radFee1.Size = New System.Drawing.Size(155, 16)
        Me.radFee1.TabIndex = 14
        Me.radFee1.TabStop = True
        Me.radFee1.Text = "缴费方式 1(固定规则)"
        Me.radFee1.UseVisualStyleBackColor = True
        '
        'radFee2
        '
        Me.radFee2.AutoSize = True
        Me.radFee2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.radFee2.Location = New System.Drawing.Point(464, 18)
        Me.radFee2.Name = "radFee2"
        Me.radFee2.Size = New System.Drawing.Size(155, 16)
        Me.radFee2.TabIndex = 14
        Me.radFee2.Text = "缴费方式 2(自由缴费)"
        Me.radFee2.UseVisualStyleBackColor = True
        '
        'pnlFee1
        '
        Me.pnlFee1.Controls.Add(Me.dtpStartDate)
        Me.pnlFee1.Controls.Add(Me.Label13)
        Me.pnlFee1.Controls.Add(Me.Label18)
        Me.pnlFee1.Controls.Add(Me.txtMonthCount)
        Me.pnlFee1.Controls.Add(Me.txtShouldFee)
        Me.pnlFee1.Controls.Add(Me.txtFeeValue1)
        Me.pnlFee1.Controls.Add(Me.txtDiscountValue)
        Me.pnlFee1.Controls.Add(Me.txtExpireDate)
        Me.pnlFee1.Controls.Add(Me.Label20)
        Me.pnlFee1.Controls.Add(Me.Label22)
        Me.pnlFee1.Controls.Add(Me.Label23)
        Me.pnlFee1.Controls.Add(Me.Label25)
        Me.pnlFee1.Controls.Add(Me.Label19)
        Me.pnlFee1.Controls.Add(Me.Label21)
        Me.pnlFee1.Controls.Add(Me.cmbDiscountUnit)
        Me.pnlFee1.Controls.Add(Me.Label24)
        Me.pnlFee1.Location = New System.Drawing.Point(79, 34)
        Me.pnlFee1.Name = "pnlFee1"
        Me.pnlFee1.Size = New System.Drawing.Size(325, 152)
        Me.pnlFee1.TabIndex = 15
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.Location = New System.Drawing.Point(94, 1)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(100, 21)
        Me.dtpStartDate.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "起缴日期"
        '
        'pnlFee2
        '
        Me.pnlFee2.Controls.Add(Me.txtFeeValue2)
        Me.pnlFee2.Controls.Add(Me.Label27)
        Me.pnlFee2.Controls.Add(Me.Label28)
        Me.pnlFee2.Controls.Add(Me.dtpExpireDate)
        Me.pnlFee2.Enabled = False
        Me.pnlFee2.Location = New System.Drawing.Point(464, 40)
        Me.pnlFee2.Name = "pnlFee2"
        Me.pnlFee2.Size = New System.Drawing.Size(248, 91)
        Me.pnlFee2.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radFee1)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.pnlFee2)
        Me.Panel1.Controls.Add(Me.btnUnFee)
        Me.Panel1.Controls.Add(Me.radFee2)
        Me.Panel1.Controls.Add(Me.btnFee)
        Me.Panel1.Controls.Add(Me.pnlFee1)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(749, 192)
        Me.Panel1.TabIndex = 17
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 174)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 12)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "近期缴费记录"
        '
        'pnlBottom
        '
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(3, 195)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(749, 229)
        Me.pnlBottom.TabIndex = 18
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(202, 209)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(763, 453)
        Me.TabControl1.TabIndex = 19
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlBottom)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(755, 427)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "物业费"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgv_waterlist)
        Me.TabPage2.Controls.Add(Me.Pan_water)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(755, 427)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "水费"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgv_waterlist
        '
        Me.dgv_waterlist.AllowUserToAddRows = False
        Me.dgv_waterlist.AllowUserToDeleteRows = False
        Me.dgv_waterlist.AllowUserToOrderColumns = True
        Me.dgv_waterlist.AllowUserToResizeRows = False
        Me.dgv_waterlist.BackgroundColor = System.Drawing.Color.White
        Me.dgv_waterlist.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_waterlist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_waterlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_waterlist.Location = New System.Drawing.Point(3, 157)
        Me.dgv_waterlist.Name = "dgv_waterlist"
        Me.dgv_waterlist.ReadOnly = True
        Me.dgv_waterlist.RowHeadersVisible = False
        Me.dgv_waterlist.RowHeadersWidth = 20
        Me.dgv_waterlist.RowTemplate.Height = 18
        Me.dgv_waterlist.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_waterlist.Size = New System.Drawing.Size(749, 267)
        Me.dgv_waterlist.TabIndex = 23
        '
        'Pan_water
        '
        Me.Pan_water.Controls.Add(Me.Label16)
        Me.Pan_water.Controls.Add(Me.Label31)
        Me.Pan_water.Controls.Add(Me.btnPrintWater)
        Me.Pan_water.Controls.Add(Me.edtFeeWaterValue)
        Me.Pan_water.Controls.Add(Me.btn_feeWaterUn)
        Me.Pan_water.Controls.Add(Me.edtscchaobiaoDate)
        Me.Pan_water.Controls.Add(Me.btn_feeWater)
        Me.Pan_water.Controls.Add(Me.Label33)
        Me.Pan_water.Controls.Add(Me.edtscFeeValue)
        Me.Pan_water.Controls.Add(Me.edtchaobiaoDate)
        Me.Pan_water.Controls.Add(Me.Label32)
        Me.Pan_water.Controls.Add(Me.Label34)
        Me.Pan_water.Controls.Add(Me.edtFeeValue)
        Me.Pan_water.Controls.Add(Me.Label35)
        Me.Pan_water.Controls.Add(Me.edtAmountTotal)
        Me.Pan_water.Controls.Add(Me.edtAmount)
        Me.Pan_water.Controls.Add(Me.Label36)
        Me.Pan_water.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_water.Location = New System.Drawing.Point(3, 3)
        Me.Pan_water.Name = "Pan_water"
        Me.Pan_water.Size = New System.Drawing.Size(749, 154)
        Me.Pan_water.TabIndex = 22
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(22, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "上次抄表日期"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(227, 28)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(77, 12)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "上次抄表度数"
        '
        'btnPrintWater
        '
        Me.btnPrintWater.Location = New System.Drawing.Point(186, 109)
        Me.btnPrintWater.Name = "btnPrintWater"
        Me.btnPrintWater.Size = New System.Drawing.Size(75, 33)
        Me.btnPrintWater.TabIndex = 16
        Me.btnPrintWater.Text = "打印凭条"
        Me.btnPrintWater.UseVisualStyleBackColor = True
        '
        'edtFeeWaterValue
        '
        Me.edtFeeWaterValue.Location = New System.Drawing.Point(517, 55)
        Me.edtFeeWaterValue.Name = "edtFeeWaterValue"
        Me.edtFeeWaterValue.ReadOnly = True
        Me.edtFeeWaterValue.Size = New System.Drawing.Size(100, 21)
        Me.edtFeeWaterValue.TabIndex = 19
        '
        'btn_feeWaterUn
        '
        Me.btn_feeWaterUn.Location = New System.Drawing.Point(105, 109)
        Me.btn_feeWaterUn.Name = "btn_feeWaterUn"
        Me.btn_feeWaterUn.Size = New System.Drawing.Size(75, 33)
        Me.btn_feeWaterUn.TabIndex = 15
        Me.btn_feeWaterUn.Text = "撤销缴费"
        Me.btn_feeWaterUn.UseVisualStyleBackColor = True
        '
        'edtscchaobiaoDate
        '
        Me.edtscchaobiaoDate.Location = New System.Drawing.Point(103, 25)
        Me.edtscchaobiaoDate.Name = "edtscchaobiaoDate"
        Me.edtscchaobiaoDate.ReadOnly = True
        Me.edtscchaobiaoDate.Size = New System.Drawing.Size(100, 21)
        Me.edtscchaobiaoDate.TabIndex = 2
        '
        'btn_feeWater
        '
        Me.btn_feeWater.Location = New System.Drawing.Point(24, 109)
        Me.btn_feeWater.Name = "btn_feeWater"
        Me.btn_feeWater.Size = New System.Drawing.Size(75, 33)
        Me.btn_feeWater.TabIndex = 14
        Me.btn_feeWater.Text = "缴费"
        Me.btn_feeWater.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(444, 58)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(65, 12)
        Me.Label33.TabIndex = 18
        Me.Label33.Text = "本次用水量"
        '
        'edtscFeeValue
        '
        Me.edtscFeeValue.Location = New System.Drawing.Point(311, 25)
        Me.edtscFeeValue.Name = "edtscFeeValue"
        Me.edtscFeeValue.ReadOnly = True
        Me.edtscFeeValue.Size = New System.Drawing.Size(100, 21)
        Me.edtscFeeValue.TabIndex = 3
        '
        'edtchaobiaoDate
        '
        Me.edtchaobiaoDate.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.edtchaobiaoDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.edtchaobiaoDate.Location = New System.Drawing.Point(103, 55)
        Me.edtchaobiaoDate.Name = "edtchaobiaoDate"
        Me.edtchaobiaoDate.Size = New System.Drawing.Size(100, 21)
        Me.edtchaobiaoDate.TabIndex = 17
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(22, 58)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 12)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "本次抄表日期"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(227, 58)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 12)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "本次抄表度数"
        '
        'edtFeeValue
        '
        Me.edtFeeValue.Location = New System.Drawing.Point(311, 55)
        Me.edtFeeValue.Name = "edtFeeValue"
        Me.edtFeeValue.Size = New System.Drawing.Size(100, 21)
        Me.edtFeeValue.TabIndex = 7
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(20, 85)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 12)
        Me.Label35.TabIndex = 8
        Me.Label35.Text = "用水单价(元)"
        '
        'edtAmountTotal
        '
        Me.edtAmountTotal.Location = New System.Drawing.Point(311, 82)
        Me.edtAmountTotal.Name = "edtAmountTotal"
        Me.edtAmountTotal.Size = New System.Drawing.Size(100, 21)
        Me.edtAmountTotal.TabIndex = 11
        '
        'edtAmount
        '
        Me.edtAmount.Location = New System.Drawing.Point(103, 82)
        Me.edtAmount.Name = "edtAmount"
        Me.edtAmount.Size = New System.Drawing.Size(100, 21)
        Me.edtAmount.TabIndex = 9
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(228, 85)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 12)
        Me.Label36.TabIndex = 10
        Me.Label36.Text = "应交总额(元)"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgv_powerlist)
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(755, 427)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "电费"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dgv_powerlist
        '
        Me.dgv_powerlist.AllowUserToAddRows = False
        Me.dgv_powerlist.AllowUserToDeleteRows = False
        Me.dgv_powerlist.AllowUserToOrderColumns = True
        Me.dgv_powerlist.AllowUserToResizeRows = False
        Me.dgv_powerlist.BackgroundColor = System.Drawing.Color.White
        Me.dgv_powerlist.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_powerlist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_powerlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_powerlist.Location = New System.Drawing.Point(3, 164)
        Me.dgv_powerlist.Name = "dgv_powerlist"
        Me.dgv_powerlist.ReadOnly = True
        Me.dgv_powerlist.RowHeadersVisible = False
        Me.dgv_powerlist.RowHeadersWidth = 20
        Me.dgv_powerlist.RowTemplate.Height = 18
        Me.dgv_powerlist.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_powerlist.Size = New System.Drawing.Size(749, 260)
        Me.dgv_powerlist.TabIndex = 24
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label44)
        Me.Panel2.Controls.Add(Me.edtAmountGuPower)
        Me.Panel2.Controls.Add(Me.edtFeePowerValueGu)
        Me.Panel2.Controls.Add(Me.Label43)
        Me.Panel2.Controls.Add(Me.Label42)
        Me.Panel2.Controls.Add(Me.edtFeeValueGuPower)
        Me.Panel2.Controls.Add(Me.Label41)
        Me.Panel2.Controls.Add(Me.edtscFeeValueGuPower)
        Me.Panel2.Controls.Add(Me.Label37)
        Me.Panel2.Controls.Add(Me.Label38)
        Me.Panel2.Controls.Add(Me.btnPrintPower)
        Me.Panel2.Controls.Add(Me.edtFeePowerValue)
        Me.Panel2.Controls.Add(Me.btn_feePowerUn)
        Me.Panel2.Controls.Add(Me.edtscchaobiaoDatePower)
        Me.Panel2.Controls.Add(Me.btn_feePower)
        Me.Panel2.Controls.Add(Me.Label39)
        Me.Panel2.Controls.Add(Me.edtscFeeValuePower)
        Me.Panel2.Controls.Add(Me.edtchaobiaoDatePower)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.edtFeeValuePower)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.edtAmountTotalPower)
        Me.Panel2.Controls.Add(Me.edtAmountPower)
        Me.Panel2.Controls.Add(Me.Label47)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(749, 161)
        Me.Panel2.TabIndex = 23
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(466, 98)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 12)
        Me.Label44.TabIndex = 26
        Me.Label44.Text = "单价(谷)"
        '
        'edtAmountGuPower
        '
        Me.edtAmountGuPower.Location = New System.Drawing.Point(549, 95)
        Me.edtAmountGuPower.Name = "edtAmountGuPower"
        Me.edtAmountGuPower.Size = New System.Drawing.Size(100, 21)
        Me.edtAmountGuPower.TabIndex = 27
        '
        'edtFeePowerValueGu
        '
        Me.edtFeePowerValueGu.Location = New System.Drawing.Point(549, 68)
        Me.edtFeePowerValueGu.Name = "edtFeePowerValueGu"
        Me.edtFeePowerValueGu.ReadOnly = True
        Me.edtFeePowerValueGu.Size = New System.Drawing.Size(100, 21)
        Me.edtFeePowerValueGu.TabIndex = 25
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(454, 71)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(89, 12)
        Me.Label43.TabIndex = 24
        Me.Label43.Text = "本次用电量(谷)"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(442, 44)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(101, 12)
        Me.Label42.TabIndex = 22
        Me.Label42.Text = "本次抄表度数(谷)"
        '
        'edtFeeValueGuPower
        '
        Me.edtFeeValueGuPower.Location = New System.Drawing.Point(549, 41)
        Me.edtFeeValueGuPower.Name = "edtFeeValueGuPower"
        Me.edtFeeValueGuPower.Size = New System.Drawing.Size(100, 21)
        Me.edtFeeValueGuPower.TabIndex = 23
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(443, 17)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(101, 12)
        Me.Label41.TabIndex = 20
        Me.Label41.Text = "上次抄表度数(谷)"
        '
        'edtscFeeValueGuPower
        '
        Me.edtscFeeValueGuPower.Location = New System.Drawing.Point(549, 14)
        Me.edtscFeeValueGuPower.Name = "edtscFeeValueGuPower"
        Me.edtscFeeValueGuPower.ReadOnly = True
        Me.edtscFeeValueGuPower.Size = New System.Drawing.Size(100, 21)
        Me.edtscFeeValueGuPower.TabIndex = 21
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(22, 17)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 12)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "上次抄表日期"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(227, 17)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(101, 12)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "上次抄表度数(峰)"
        '
        'btnPrintPower
        '
        Me.btnPrintPower.Location = New System.Drawing.Point(184, 122)
        Me.btnPrintPower.Name = "btnPrintPower"
        Me.btnPrintPower.Size = New System.Drawing.Size(75, 33)
        Me.btnPrintPower.TabIndex = 16
        Me.btnPrintPower.Text = "打印凭条"
        Me.btnPrintPower.UseVisualStyleBackColor = True
        '
        'edtFeePowerValue
        '
        Me.edtFeePowerValue.Location = New System.Drawing.Point(329, 68)
        Me.edtFeePowerValue.Name = "edtFeePowerValue"
        Me.edtFeePowerValue.ReadOnly = True
        Me.edtFeePowerValue.Size = New System.Drawing.Size(100, 21)
        Me.edtFeePowerValue.TabIndex = 19
        '
        'btn_feePowerUn
        '
        Me.btn_feePowerUn.Location = New System.Drawing.Point(103, 122)
        Me.btn_feePowerUn.Name = "btn_feePowerUn"
        Me.btn_feePowerUn.Size = New System.Drawing.Size(75, 33)
        Me.btn_feePowerUn.TabIndex = 15
        Me.btn_feePowerUn.Text = "撤销缴费"
        Me.btn_feePowerUn.UseVisualStyleBackColor = True
        '
        'edtscchaobiaoDatePower
        '
        Me.edtscchaobiaoDatePower.Location = New System.Drawing.Point(103, 14)
        Me.edtscchaobiaoDatePower.Name = "edtscchaobiaoDatePower"
        Me.edtscchaobiaoDatePower.ReadOnly = True
        Me.edtscchaobiaoDatePower.Size = New System.Drawing.Size(100, 21)
        Me.edtscchaobiaoDatePower.TabIndex = 2
        '
        'btn_feePower
        '
        Me.btn_feePower.Location = New System.Drawing.Point(22, 122)
        Me.btn_feePower.Name = "btn_feePower"
        Me.btn_feePower.Size = New System.Drawing.Size(75, 33)
        Me.btn_feePower.TabIndex = 14
        Me.btn_feePower.Text = "缴费"
        Me.btn_feePower.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(239, 71)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(89, 12)
        Me.Label39.TabIndex = 18
        Me.Label39.Text = "本次用电量(峰)"
        '
        'edtscFeeValuePower
        '
        Me.edtscFeeValuePower.Location = New System.Drawing.Point(329, 14)
        Me.edtscFeeValuePower.Name = "edtscFeeValuePower"
        Me.edtscFeeValuePower.ReadOnly = True
        Me.edtscFeeValuePower.Size = New System.Drawing.Size(100, 21)
        Me.edtscFeeValuePower.TabIndex = 3
        '
        'edtchaobiaoDatePower
        '
        Me.edtchaobiaoDatePower.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.edtchaobiaoDatePower.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.edtchaobiaoDatePower.Location = New System.Drawing.Point(103, 41)
        Me.edtchaobiaoDatePower.Name = "edtchaobiaoDatePower"
        Me.edtchaobiaoDatePower.Size = New System.Drawing.Size(100, 21)
        Me.edtchaobiaoDatePower.TabIndex = 17
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(22, 44)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(77, 12)
        Me.Label40.TabIndex = 4
        Me.Label40.Text = "本次抄表日期"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(227, 44)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(101, 12)
        Me.Label45.TabIndex = 5
        Me.Label45.Text = "本次抄表度数(峰)"
        '
        'edtFeeValuePower
        '
        Me.edtFeeValuePower.Location = New System.Drawing.Point(329, 41)
        Me.edtFeeValuePower.Name = "edtFeeValuePower"
        Me.edtFeeValuePower.Size = New System.Drawing.Size(100, 21)
        Me.edtFeeValuePower.TabIndex = 7
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(246, 98)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(53, 12)
        Me.Label46.TabIndex = 8
        Me.Label46.Text = "单价(峰)"
        '
        'edtAmountTotalPower
        '
        Me.edtAmountTotalPower.Location = New System.Drawing.Point(103, 95)
        Me.edtAmountTotalPower.Name = "edtAmountTotalPower"
        Me.edtAmountTotalPower.Size = New System.Drawing.Size(100, 21)
        Me.edtAmountTotalPower.TabIndex = 11
        '
        'edtAmountPower
        '
        Me.edtAmountPower.Location = New System.Drawing.Point(329, 95)
        Me.edtAmountPower.Name = "edtAmountPower"
        Me.edtAmountPower.Size = New System.Drawing.Size(100, 21)
        Me.edtAmountPower.TabIndex = 9
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(20, 98)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(77, 12)
        Me.Label47.TabIndex = 10
        Me.Label47.Text = "应交总额(元)"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.dgv_commonlist)
        Me.TabPage4.Controls.Add(Me.Panel3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(755, 427)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "预交公摊费用及其他"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'dgv_commonlist
        '
        Me.dgv_commonlist.AllowUserToAddRows = False
        Me.dgv_commonlist.AllowUserToDeleteRows = False
        Me.dgv_commonlist.AllowUserToOrderColumns = True
        Me.dgv_commonlist.AllowUserToResizeRows = False
        Me.dgv_commonlist.BackgroundColor = System.Drawing.Color.White
        Me.dgv_commonlist.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_commonlist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_commonlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_commonlist.Location = New System.Drawing.Point(3, 123)
        Me.dgv_commonlist.Name = "dgv_commonlist"
        Me.dgv_commonlist.ReadOnly = True
        Me.dgv_commonlist.RowHeadersVisible = False
        Me.dgv_commonlist.RowHeadersWidth = 20
        Me.dgv_commonlist.RowTemplate.Height = 18
        Me.dgv_commonlist.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_commonlist.Size = New System.Drawing.Size(749, 301)
        Me.dgv_commonlist.TabIndex = 25
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lb_feeStyle)
        Me.Panel3.Controls.Add(Me.cbx_feeStyle)
        Me.Panel3.Controls.Add(Me.rbtn_others)
        Me.Panel3.Controls.Add(Me.btn_feeGongtan)
        Me.Panel3.Controls.Add(Me.btn_feeGongtanPrint)
        Me.Panel3.Controls.Add(Me.rbtn_water)
        Me.Panel3.Controls.Add(Me.btn_feeGongtanUn)
        Me.Panel3.Controls.Add(Me.rbtn_power)
        Me.Panel3.Controls.Add(Me.Label48)
        Me.Panel3.Controls.Add(Me.edtfcoutdate)
        Me.Panel3.Controls.Add(Me.Label49)
        Me.Panel3.Controls.Add(Me.edtfcIndate)
        Me.Panel3.Controls.Add(Me.edtfcFee)
        Me.Panel3.Controls.Add(Me.Label50)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(749, 120)
        Me.Panel3.TabIndex = 21
        '
        'btn_feeGongtan
        '
        Me.btn_feeGongtan.Location = New System.Drawing.Point(24, 81)
        Me.btn_feeGongtan.Name = "btn_feeGongtan"
        Me.btn_feeGongtan.Size = New System.Drawing.Size(75, 33)
        Me.btn_feeGongtan.TabIndex = 17
        Me.btn_feeGongtan.Text = "缴费"
        Me.btn_feeGongtan.UseVisualStyleBackColor = True
        '
        'btn_feeGongtanPrint
        '
        Me.btn_feeGongtanPrint.Location = New System.Drawing.Point(186, 81)
        Me.btn_feeGongtanPrint.Name = "btn_feeGongtanPrint"
        Me.btn_feeGongtanPrint.Size = New System.Drawing.Size(75, 33)
        Me.btn_feeGongtanPrint.TabIndex = 19
        Me.btn_feeGongtanPrint.Text = "打印凭条"
        Me.btn_feeGongtanPrint.UseVisualStyleBackColor = True
        '
        'rbtn_water
        '
        Me.rbtn_water.AutoSize = True
        Me.rbtn_water.Location = New System.Drawing.Point(24, 14)
        Me.rbtn_water.Name = "rbtn_water"
        Me.rbtn_water.Size = New System.Drawing.Size(71, 16)
        Me.rbtn_water.TabIndex = 0
        Me.rbtn_water.Text = "公摊水费"
        Me.rbtn_water.UseVisualStyleBackColor = True
        '
        'btn_feeGongtanUn
        '
        Me.btn_feeGongtanUn.Location = New System.Drawing.Point(105, 81)
        Me.btn_feeGongtanUn.Name = "btn_feeGongtanUn"
        Me.btn_feeGongtanUn.Size = New System.Drawing.Size(75, 33)
        Me.btn_feeGongtanUn.TabIndex = 18
        Me.btn_feeGongtanUn.Text = "撤销缴费"
        Me.btn_feeGongtanUn.UseVisualStyleBackColor = True
        '
        'rbtn_power
        '
        Me.rbtn_power.AutoSize = True
        Me.rbtn_power.Checked = True
        Me.rbtn_power.Location = New System.Drawing.Point(153, 14)
        Me.rbtn_power.Name = "rbtn_power"
        Me.rbtn_power.Size = New System.Drawing.Size(71, 16)
        Me.rbtn_power.TabIndex = 1
        Me.rbtn_power.TabStop = True
        Me.rbtn_power.Text = "公摊电费"
        Me.rbtn_power.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(22, 49)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(53, 12)
        Me.Label48.TabIndex = 2
        Me.Label48.Text = "起缴日期"
        '
        'edtfcoutdate
        '
        Me.edtfcoutdate.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.edtfcoutdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.edtfcoutdate.Location = New System.Drawing.Point(265, 43)
        Me.edtfcoutdate.Name = "edtfcoutdate"
        Me.edtfcoutdate.Size = New System.Drawing.Size(100, 21)
        Me.edtfcoutdate.TabIndex = 7
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(206, 49)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(53, 12)
        Me.Label49.TabIndex = 3
        Me.Label49.Text = "截至日期"
        '
        'edtfcIndate
        '
        Me.edtfcIndate.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.edtfcIndate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.edtfcIndate.Location = New System.Drawing.Point(81, 43)
        Me.edtfcIndate.Name = "edtfcIndate"
        Me.edtfcIndate.Size = New System.Drawing.Size(100, 21)
        Me.edtfcIndate.TabIndex = 6
        '
        'edtfcFee
        '
        Me.edtfcFee.Location = New System.Drawing.Point(467, 43)
        Me.edtfcFee.Name = "edtfcFee"
        Me.edtfcFee.Size = New System.Drawing.Size(100, 21)
        Me.edtfcFee.TabIndex = 4
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(387, 49)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 12)
        Me.Label50.TabIndex = 5
        Me.Label50.Text = "缴费总额(元)"
        '
        'lb_feeStyle
        '
        Me.lb_feeStyle.AutoSize = True
        Me.lb_feeStyle.Location = New System.Drawing.Point(460, 16)
        Me.lb_feeStyle.Name = "lb_feeStyle"
        Me.lb_feeStyle.Size = New System.Drawing.Size(125, 12)
        Me.lb_feeStyle.TabIndex = 25
        Me.lb_feeStyle.Text = "(自定义输入费用名称)"
        Me.lb_feeStyle.Visible = False
        '
        'cbx_feeStyle
        '
        Me.cbx_feeStyle.FormattingEnabled = True
        Me.cbx_feeStyle.Items.AddRange(New Object() {"取暖费", "治安费", "仓库管理费"})
        Me.cbx_feeStyle.Location = New System.Drawing.Point(333, 13)
        Me.cbx_feeStyle.Name = "cbx_feeStyle"
        Me.cbx_feeStyle.Size = New System.Drawing.Size(121, 20)
        Me.cbx_feeStyle.TabIndex = 24
        Me.cbx_feeStyle.Visible = False
        '
        'rbtn_others
        '
        Me.rbtn_others.AutoSize = True
        Me.rbtn_others.Location = New System.Drawing.Point(254, 14)
        Me.rbtn_others.Name = "rbtn_others"
        Me.rbtn_others.Size = New System.Drawing.Size(71, 16)
        Me.rbtn_others.TabIndex = 23
        Me.rbtn_others.Text = "其他费用"
        Me.rbtn_others.UseVisualStyleBackColor = True
        '
        'frm_Fee_Company
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(965, 662)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Fee_Company"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "302"
        Me.Text = "商铺物业缴费"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlFee1.ResumeLayout(False)
        Me.pnlFee1.PerformLayout()
        Me.pnlFee2.ResumeLayout(False)
        Me.pnlFee2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgv_waterlist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pan_water.ResumeLayout(False)
        Me.Pan_water.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dgv_powerlist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.dgv_commonlist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
