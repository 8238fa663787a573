<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Visitor_Add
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUserName_V = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnReadIDCardV = New System.Windows.Forms.Button()
        Me.btn_SelectPictureV = New System.Windows.Forms.PictureBox()
        Me.btn_RemovePictureV = New System.Windows.Forms.PictureBox()
        Me.btn_FromCameraV = New System.Windows.Forms.PictureBox()
        Me.numAmount = New System.Windows.Forms.NumericUpDown()
        Me.picV = New System.Windows.Forms.PictureBox()
        Me.btnAccessVisitor = New System.Windows.Forms.Button()
        Me.btnReadCardNO_V = New System.Windows.Forms.Button()
        Me.cmbSex_V = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbCarType = New System.Windows.Forms.ComboBox()
        Me.cmbCredentialType_V = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCredentialNo_V = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBelonging_V = New System.Windows.Forms.TextBox()
        Me.txtCardNo_V = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNote_V = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtCarNo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtReason_V = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtWorkUnit_V = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAddress_V = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtOwnerdep_O = New System.Windows.Forms.TextBox()
        Me.btnFindOwner = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPhone_O = New System.Windows.Forms.TextBox()
        Me.txtUserName_O = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dgvBelonging = New System.Windows.Forms.DataGridView()
        Me.UniqueID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CredentialType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CredentialID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CredentialNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CardNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Photo = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Address = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Belonging = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddBelonging = New System.Windows.Forms.Button()
        Me.btnDeleteBelonging = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnReadIDCardB = New System.Windows.Forms.Button()
        Me.btnFromFileB = New System.Windows.Forms.PictureBox()
        Me.picB = New System.Windows.Forms.PictureBox()
        Me.btnRemoveB = New System.Windows.Forms.PictureBox()
        Me.btnAccessMinor = New System.Windows.Forms.Button()
        Me.btnCameraB = New System.Windows.Forms.PictureBox()
        Me.btnReadCardNo_B = New System.Windows.Forms.Button()
        Me.cmbSex_B = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtUserName_B = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbCredentialType_B = New System.Windows.Forms.ComboBox()
        Me.txtAddress_B = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtBelonging_B = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtCredentialNo_B = New System.Windows.Forms.TextBox()
        Me.txtCardNo_B = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnLeave = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.btn_SelectPictureV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_RemovePictureV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_FromCameraV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvBelonging, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.btnFromFileB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRemoveB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCameraB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "姓名"
        '
        'txtUserName_V
        '
        Me.txtUserName_V.Location = New System.Drawing.Point(75, 10)
        Me.txtUserName_V.Name = "txtUserName_V"
        Me.txtUserName_V.Size = New System.Drawing.Size(66, 21)
        Me.txtUserName_V.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnReadIDCardV)
        Me.Panel1.Controls.Add(Me.btn_SelectPictureV)
        Me.Panel1.Controls.Add(Me.btn_RemovePictureV)
        Me.Panel1.Controls.Add(Me.btn_FromCameraV)
        Me.Panel1.Controls.Add(Me.numAmount)
        Me.Panel1.Controls.Add(Me.picV)
        Me.Panel1.Controls.Add(Me.btnAccessVisitor)
        Me.Panel1.Controls.Add(Me.btnReadCardNO_V)
        Me.Panel1.Controls.Add(Me.cmbSex_V)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.cmbCarType)
        Me.Panel1.Controls.Add(Me.cmbCredentialType_V)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtCredentialNo_V)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtBelonging_V)
        Me.Panel1.Controls.Add(Me.txtCardNo_V)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtNote_V)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.txtCarNo)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txtReason_V)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtWorkUnit_V)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtAddress_V)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtUserName_V)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(19, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(368, 366)
        Me.Panel1.TabIndex = 2
        '
        'btnReadIDCardV
        '
        Me.btnReadIDCardV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnReadIDCardV.Location = New System.Drawing.Point(145, 11)
        Me.btnReadIDCardV.Name = "btnReadIDCardV"
        Me.btnReadIDCardV.Size = New System.Drawing.Size(60, 21)
        Me.btnReadIDCardV.TabIndex = 34
        Me.btnReadIDCardV.Text = "读身份证"
        Me.btnReadIDCardV.UseVisualStyleBackColor = True
        '
        'btn_SelectPictureV
        '
        Me.btn_SelectPictureV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_SelectPictureV.Image = My.Resources.Resources.Disk
        Me.btn_SelectPictureV.Location = New System.Drawing.Point(258, 143)
        Me.btn_SelectPictureV.Name = "btn_SelectPictureV"
        Me.btn_SelectPictureV.Size = New System.Drawing.Size(23, 23)
        Me.btn_SelectPictureV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_SelectPictureV.TabIndex = 32
        Me.btn_SelectPictureV.TabStop = False
        '
        'btn_RemovePictureV
        '
        Me.btn_RemovePictureV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_RemovePictureV.Image = My.Resources.Resources.del
        Me.btn_RemovePictureV.Location = New System.Drawing.Point(325, 143)
        Me.btn_RemovePictureV.Name = "btn_RemovePictureV"
        Me.btn_RemovePictureV.Size = New System.Drawing.Size(23, 23)
        Me.btn_RemovePictureV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_RemovePictureV.TabIndex = 33
        Me.btn_RemovePictureV.TabStop = False
        '
        'btn_FromCameraV
        '
        Me.btn_FromCameraV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_FromCameraV.Image = My.Resources.Resources.Camera
        Me.btn_FromCameraV.Location = New System.Drawing.Point(229, 143)
        Me.btn_FromCameraV.Name = "btn_FromCameraV"
        Me.btn_FromCameraV.Size = New System.Drawing.Size(23, 23)
        Me.btn_FromCameraV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_FromCameraV.TabIndex = 31
        Me.btn_FromCameraV.TabStop = False
        '
        'numAmount
        '
        Me.numAmount.Location = New System.Drawing.Point(77, 116)
        Me.numAmount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numAmount.Name = "numAmount"
        Me.numAmount.Size = New System.Drawing.Size(62, 21)
        Me.numAmount.TabIndex = 5
        Me.numAmount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'picV
        '
        Me.picV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picV.Location = New System.Drawing.Point(229, 10)
        Me.picV.Name = "picV"
        Me.picV.Size = New System.Drawing.Size(119, 131)
        Me.picV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picV.TabIndex = 4
        Me.picV.TabStop = False
        '
        'btnAccessVisitor
        '
        Me.btnAccessVisitor.Location = New System.Drawing.Point(285, 281)
        Me.btnAccessVisitor.Name = "btnAccessVisitor"
        Me.btnAccessVisitor.Size = New System.Drawing.Size(50, 23)
        Me.btnAccessVisitor.TabIndex = 3
        Me.btnAccessVisitor.Text = "设权限"
        Me.btnAccessVisitor.UseVisualStyleBackColor = True
        '
        'btnReadCardNO_V
        '
        Me.btnReadCardNO_V.Location = New System.Drawing.Point(217, 281)
        Me.btnReadCardNO_V.Name = "btnReadCardNO_V"
        Me.btnReadCardNO_V.Size = New System.Drawing.Size(50, 23)
        Me.btnReadCardNO_V.TabIndex = 3
        Me.btnReadCardNO_V.Text = "读卡号"
        Me.btnReadCardNO_V.UseVisualStyleBackColor = True
        '
        'cmbSex_V
        '
        Me.cmbSex_V.FormattingEnabled = True
        Me.cmbSex_V.Items.AddRange(New Object() {"男", "女"})
        Me.cmbSex_V.Location = New System.Drawing.Point(77, 90)
        Me.cmbSex_V.Name = "cmbSex_V"
        Me.cmbSex_V.Size = New System.Drawing.Size(62, 20)
        Me.cmbSex_V.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "人数"
        '
        'cmbCarType
        '
        Me.cmbCarType.FormattingEnabled = True
        Me.cmbCarType.Items.AddRange(New Object() {"无", "小型车", "中型车", "大型车"})
        Me.cmbCarType.Location = New System.Drawing.Point(75, 230)
        Me.cmbCarType.Name = "cmbCarType"
        Me.cmbCarType.Size = New System.Drawing.Size(127, 20)
        Me.cmbCarType.TabIndex = 2
        '
        'cmbCredentialType_V
        '
        Me.cmbCredentialType_V.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCredentialType_V.FormattingEnabled = True
        Me.cmbCredentialType_V.Items.AddRange(New Object() {"无", "居民身份证", "驾驶证", "居住证", "其它证件"})
        Me.cmbCredentialType_V.Location = New System.Drawing.Point(75, 37)
        Me.cmbCredentialType_V.Name = "cmbCredentialType_V"
        Me.cmbCredentialType_V.Size = New System.Drawing.Size(127, 20)
        Me.cmbCredentialType_V.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "性别"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 233)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "车辆类型"
        '
        'txtCredentialNo_V
        '
        Me.txtCredentialNo_V.Location = New System.Drawing.Point(75, 63)
        Me.txtCredentialNo_V.Name = "txtCredentialNo_V"
        Me.txtCredentialNo_V.Size = New System.Drawing.Size(127, 21)
        Me.txtCredentialNo_V.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "证件类型"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "证件号码"
        '
        'txtBelonging_V
        '
        Me.txtBelonging_V.Location = New System.Drawing.Point(75, 310)
        Me.txtBelonging_V.Name = "txtBelonging_V"
        Me.txtBelonging_V.Size = New System.Drawing.Size(271, 21)
        Me.txtBelonging_V.TabIndex = 1
        '
        'txtCardNo_V
        '
        Me.txtCardNo_V.Location = New System.Drawing.Point(75, 283)
        Me.txtCardNo_V.Name = "txtCardNo_V"
        Me.txtCardNo_V.Size = New System.Drawing.Size(127, 21)
        Me.txtCardNo_V.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(15, 315)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "携带物品"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(15, 288)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "访客卡号"
        '
        'txtNote_V
        '
        Me.txtNote_V.Location = New System.Drawing.Point(75, 337)
        Me.txtNote_V.Name = "txtNote_V"
        Me.txtNote_V.Size = New System.Drawing.Size(271, 21)
        Me.txtNote_V.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 342)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 12)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "备注"
        '
        'txtCarNo
        '
        Me.txtCarNo.Location = New System.Drawing.Point(75, 256)
        Me.txtCarNo.Name = "txtCarNo"
        Me.txtCarNo.Size = New System.Drawing.Size(127, 21)
        Me.txtCarNo.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 261)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "车牌号码"
        '
        'txtReason_V
        '
        Me.txtReason_V.Location = New System.Drawing.Point(75, 143)
        Me.txtReason_V.Name = "txtReason_V"
        Me.txtReason_V.Size = New System.Drawing.Size(127, 21)
        Me.txtReason_V.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 148)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "来访事由"
        '
        'txtWorkUnit_V
        '
        Me.txtWorkUnit_V.Location = New System.Drawing.Point(75, 176)
        Me.txtWorkUnit_V.Name = "txtWorkUnit_V"
        Me.txtWorkUnit_V.Size = New System.Drawing.Size(271, 21)
        Me.txtWorkUnit_V.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 181)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "工作单位"
        '
        'txtAddress_V
        '
        Me.txtAddress_V.Location = New System.Drawing.Point(75, 202)
        Me.txtAddress_V.Name = "txtAddress_V"
        Me.txtAddress_V.Size = New System.Drawing.Size(271, 21)
        Me.txtAddress_V.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "住址"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "主访客人"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(404, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "随行人员"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(17, 411)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "被访人信息"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.txtOwnerdep_O)
        Me.Panel2.Controls.Add(Me.btnFindOwner)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.txtPhone_O)
        Me.Panel2.Controls.Add(Me.txtUserName_O)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Location = New System.Drawing.Point(19, 426)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(368, 97)
        Me.Panel2.TabIndex = 3
        '
        'txtOwnerdep_O
        '
        Me.txtOwnerdep_O.Location = New System.Drawing.Point(75, 69)
        Me.txtOwnerdep_O.Name = "txtOwnerdep_O"
        Me.txtOwnerdep_O.ReadOnly = True
        Me.txtOwnerdep_O.Size = New System.Drawing.Size(273, 21)
        Me.txtOwnerdep_O.TabIndex = 1
        '
        'btnFindOwner
        '
        Me.btnFindOwner.Location = New System.Drawing.Point(217, 15)
        Me.btnFindOwner.Name = "btnFindOwner"
        Me.btnFindOwner.Size = New System.Drawing.Size(50, 23)
        Me.btnFindOwner.TabIndex = 3
        Me.btnFindOwner.Text = "查找"
        Me.btnFindOwner.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 47)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "手机号码"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(11, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "姓名"
        '
        'txtPhone_O
        '
        Me.txtPhone_O.Location = New System.Drawing.Point(75, 42)
        Me.txtPhone_O.Name = "txtPhone_O"
        Me.txtPhone_O.ReadOnly = True
        Me.txtPhone_O.Size = New System.Drawing.Size(127, 21)
        Me.txtPhone_O.TabIndex = 1
        '
        'txtUserName_O
        '
        Me.txtUserName_O.Location = New System.Drawing.Point(75, 15)
        Me.txtUserName_O.Name = "txtUserName_O"
        Me.txtUserName_O.ReadOnly = True
        Me.txtUserName_O.Size = New System.Drawing.Size(127, 21)
        Me.txtUserName_O.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(11, 74)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "物业地址"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(535, 492)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(139, 28)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "保存"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dgvBelonging
        '
        Me.dgvBelonging.AllowUserToAddRows = False
        Me.dgvBelonging.AllowUserToDeleteRows = False
        Me.dgvBelonging.AllowUserToResizeRows = False
        Me.dgvBelonging.BackgroundColor = System.Drawing.Color.White
        Me.dgvBelonging.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvBelonging.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBelonging.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UniqueID, Me.CredentialType, Me.CredentialID, Me.CredentialNo, Me.UserName, Me.Sex, Me.CardNo, Me.Photo, Me.Address, Me.Belonging})
        Me.dgvBelonging.Location = New System.Drawing.Point(21, 271)
        Me.dgvBelonging.MultiSelect = False
        Me.dgvBelonging.Name = "dgvBelonging"
        Me.dgvBelonging.ReadOnly = True
        Me.dgvBelonging.RowHeadersVisible = False
        Me.dgvBelonging.RowTemplate.Height = 23
        Me.dgvBelonging.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBelonging.Size = New System.Drawing.Size(375, 140)
        Me.dgvBelonging.TabIndex = 5
        '
        'UniqueID
        '
        Me.UniqueID.DataPropertyName = "UniqueID"
        Me.UniqueID.HeaderText = "UniqueID"
        Me.UniqueID.Name = "UniqueID"
        Me.UniqueID.ReadOnly = True
        Me.UniqueID.Visible = False
        '
        'CredentialType
        '
        Me.CredentialType.DataPropertyName = "CredentialType"
        Me.CredentialType.HeaderText = "证件类型"
        Me.CredentialType.Name = "CredentialType"
        Me.CredentialType.ReadOnly = True
        '
        'CredentialID
        '
        Me.CredentialID.DataPropertyName = "CredentialID"
        Me.CredentialID.HeaderText = "CredentialID"
        Me.CredentialID.Name = "CredentialID"
        Me.CredentialID.ReadOnly = True
        Me.CredentialID.Visible = False
        '
        'CredentialNo
        '
        Me.CredentialNo.DataPropertyName = "CredentialNo"
        Me.CredentialNo.HeaderText = "证件号码"
        Me.CredentialNo.Name = "CredentialNo"
        Me.CredentialNo.ReadOnly = True
        '
        'UserName
        '
        Me.UserName.DataPropertyName = "UserName"
        Me.UserName.HeaderText = "姓名"
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        '
        'Sex
        '
        Me.Sex.DataPropertyName = "Sex"
        Me.Sex.HeaderText = "性别"
        Me.Sex.Name = "Sex"
        Me.Sex.ReadOnly = True
        Me.Sex.Width = 40
        '
        'CardNo
        '
        Me.CardNo.DataPropertyName = "CardNo"
        Me.CardNo.HeaderText = "访客卡号"
        Me.CardNo.MinimumWidth = 100
        Me.CardNo.Name = "CardNo"
        Me.CardNo.ReadOnly = True
        '
        'Photo
        '
        Me.Photo.DataPropertyName = "Photo"
        Me.Photo.HeaderText = "照片"
        Me.Photo.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.Photo.Name = "Photo"
        Me.Photo.ReadOnly = True
        Me.Photo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Photo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Address
        '
        Me.Address.DataPropertyName = "Address"
        Me.Address.HeaderText = "住址"
        Me.Address.MinimumWidth = 120
        Me.Address.Name = "Address"
        Me.Address.ReadOnly = True
        Me.Address.Width = 120
        '
        'Belonging
        '
        Me.Belonging.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Belonging.DataPropertyName = "Belonging"
        Me.Belonging.HeaderText = "携带物品"
        Me.Belonging.MinimumWidth = 120
        Me.Belonging.Name = "Belonging"
        Me.Belonging.ReadOnly = True
        '
        'btnAddBelonging
        '
        Me.btnAddBelonging.Location = New System.Drawing.Point(21, 244)
        Me.btnAddBelonging.Name = "btnAddBelonging"
        Me.btnAddBelonging.Size = New System.Drawing.Size(94, 23)
        Me.btnAddBelonging.TabIndex = 6
        Me.btnAddBelonging.Text = "增加随行人员"
        Me.btnAddBelonging.UseVisualStyleBackColor = True
        '
        'btnDeleteBelonging
        '
        Me.btnDeleteBelonging.Location = New System.Drawing.Point(122, 244)
        Me.btnDeleteBelonging.Name = "btnDeleteBelonging"
        Me.btnDeleteBelonging.Size = New System.Drawing.Size(94, 23)
        Me.btnDeleteBelonging.TabIndex = 6
        Me.btnDeleteBelonging.Text = "删除随行人员"
        Me.btnDeleteBelonging.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Controls.Add(Me.btnReadIDCardB)
        Me.Panel3.Controls.Add(Me.btnFromFileB)
        Me.Panel3.Controls.Add(Me.picB)
        Me.Panel3.Controls.Add(Me.btnRemoveB)
        Me.Panel3.Controls.Add(Me.btnAccessMinor)
        Me.Panel3.Controls.Add(Me.btnCameraB)
        Me.Panel3.Controls.Add(Me.dgvBelonging)
        Me.Panel3.Controls.Add(Me.btnReadCardNo_B)
        Me.Panel3.Controls.Add(Me.btnDeleteBelonging)
        Me.Panel3.Controls.Add(Me.btnAddBelonging)
        Me.Panel3.Controls.Add(Me.cmbSex_B)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.txtUserName_B)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.cmbCredentialType_B)
        Me.Panel3.Controls.Add(Me.txtAddress_B)
        Me.Panel3.Controls.Add(Me.Label24)
        Me.Panel3.Controls.Add(Me.txtBelonging_B)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.Label26)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Controls.Add(Me.txtCredentialNo_B)
        Me.Panel3.Controls.Add(Me.txtCardNo_B)
        Me.Panel3.Controls.Add(Me.Label25)
        Me.Panel3.Location = New System.Drawing.Point(403, 32)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(415, 422)
        Me.Panel3.TabIndex = 7
        '
        'btnReadIDCardB
        '
        Me.btnReadIDCardB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnReadIDCardB.Location = New System.Drawing.Point(156, 9)
        Me.btnReadIDCardB.Name = "btnReadIDCardB"
        Me.btnReadIDCardB.Size = New System.Drawing.Size(60, 21)
        Me.btnReadIDCardB.TabIndex = 34
        Me.btnReadIDCardB.Text = "读身份证"
        Me.btnReadIDCardB.UseVisualStyleBackColor = True
        '
        'btnFromFileB
        '
        Me.btnFromFileB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFromFileB.Image = My.Resources.Resources.Disk
        Me.btnFromFileB.Location = New System.Drawing.Point(286, 143)
        Me.btnFromFileB.Name = "btnFromFileB"
        Me.btnFromFileB.Size = New System.Drawing.Size(23, 23)
        Me.btnFromFileB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnFromFileB.TabIndex = 32
        Me.btnFromFileB.TabStop = False
        '
        'picB
        '
        Me.picB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picB.Location = New System.Drawing.Point(257, 10)
        Me.picB.Name = "picB"
        Me.picB.Size = New System.Drawing.Size(119, 131)
        Me.picB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picB.TabIndex = 4
        Me.picB.TabStop = False
        '
        'btnRemoveB
        '
        Me.btnRemoveB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemoveB.Image = My.Resources.Resources.del
        Me.btnRemoveB.Location = New System.Drawing.Point(353, 143)
        Me.btnRemoveB.Name = "btnRemoveB"
        Me.btnRemoveB.Size = New System.Drawing.Size(23, 23)
        Me.btnRemoveB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnRemoveB.TabIndex = 33
        Me.btnRemoveB.TabStop = False
        '
        'btnAccessMinor
        '
        Me.btnAccessMinor.Location = New System.Drawing.Point(166, 148)
        Me.btnAccessMinor.Name = "btnAccessMinor"
        Me.btnAccessMinor.Size = New System.Drawing.Size(50, 23)
        Me.btnAccessMinor.TabIndex = 3
        Me.btnAccessMinor.Text = "设权限"
        Me.btnAccessMinor.UseVisualStyleBackColor = True
        '
        'btnCameraB
        '
        Me.btnCameraB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCameraB.Image = My.Resources.Resources.Camera
        Me.btnCameraB.Location = New System.Drawing.Point(257, 143)
        Me.btnCameraB.Name = "btnCameraB"
        Me.btnCameraB.Size = New System.Drawing.Size(23, 23)
        Me.btnCameraB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnCameraB.TabIndex = 31
        Me.btnCameraB.TabStop = False
        '
        'btnReadCardNo_B
        '
        Me.btnReadCardNo_B.Location = New System.Drawing.Point(98, 148)
        Me.btnReadCardNo_B.Name = "btnReadCardNo_B"
        Me.btnReadCardNo_B.Size = New System.Drawing.Size(50, 23)
        Me.btnReadCardNo_B.TabIndex = 3
        Me.btnReadCardNo_B.Text = "读卡号"
        Me.btnReadCardNo_B.UseVisualStyleBackColor = True
        '
        'cmbSex_B
        '
        Me.cmbSex_B.FormattingEnabled = True
        Me.cmbSex_B.Items.AddRange(New Object() {"男", "女"})
        Me.cmbSex_B.Location = New System.Drawing.Point(89, 94)
        Me.cmbSex_B.Name = "cmbSex_B"
        Me.cmbSex_B.Size = New System.Drawing.Size(62, 20)
        Me.cmbSex_B.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(26, 15)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 12)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "姓名"
        '
        'txtUserName_B
        '
        Me.txtUserName_B.Location = New System.Drawing.Point(89, 10)
        Me.txtUserName_B.Name = "txtUserName_B"
        Me.txtUserName_B.Size = New System.Drawing.Size(65, 21)
        Me.txtUserName_B.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(28, 183)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(29, 12)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "住址"
        '
        'cmbCredentialType_B
        '
        Me.cmbCredentialType_B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCredentialType_B.FormattingEnabled = True
        Me.cmbCredentialType_B.Items.AddRange(New Object() {"无", "居民身份证", "驾驶证", "居住证", "其它证件"})
        Me.cmbCredentialType_B.Location = New System.Drawing.Point(89, 39)
        Me.cmbCredentialType_B.Name = "cmbCredentialType_B"
        Me.cmbCredentialType_B.Size = New System.Drawing.Size(127, 20)
        Me.cmbCredentialType_B.TabIndex = 2
        '
        'txtAddress_B
        '
        Me.txtAddress_B.Location = New System.Drawing.Point(89, 178)
        Me.txtAddress_B.Name = "txtAddress_B"
        Me.txtAddress_B.Size = New System.Drawing.Size(287, 21)
        Me.txtAddress_B.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(26, 97)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(29, 12)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "性别"
        '
        'txtBelonging_B
        '
        Me.txtBelonging_B.Location = New System.Drawing.Point(89, 202)
        Me.txtBelonging_B.Name = "txtBelonging_B"
        Me.txtBelonging_B.Size = New System.Drawing.Size(287, 21)
        Me.txtBelonging_B.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(26, 71)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 12)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "证件号码"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(26, 205)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 12)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "携带物品"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(26, 42)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 12)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "证件类型"
        '
        'txtCredentialNo_B
        '
        Me.txtCredentialNo_B.Location = New System.Drawing.Point(89, 66)
        Me.txtCredentialNo_B.Name = "txtCredentialNo_B"
        Me.txtCredentialNo_B.Size = New System.Drawing.Size(127, 21)
        Me.txtCredentialNo_B.TabIndex = 1
        '
        'txtCardNo_B
        '
        Me.txtCardNo_B.Location = New System.Drawing.Point(89, 120)
        Me.txtCardNo_B.Name = "txtCardNo_B"
        Me.txtCardNo_B.Size = New System.Drawing.Size(127, 21)
        Me.txtCardNo_B.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(25, 123)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 12)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "访客卡号"
        '
        'btnLeave
        '
        Me.btnLeave.Location = New System.Drawing.Point(708, 493)
        Me.btnLeave.Name = "btnLeave"
        Me.btnLeave.Size = New System.Drawing.Size(110, 27)
        Me.btnLeave.TabIndex = 8
        Me.btnLeave.Text = "访客离开"
        Me.btnLeave.UseVisualStyleBackColor = True
        '
        'frm_Visitor_Add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(835, 547)
        Me.Controls.Add(Me.btnLeave)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_Visitor_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "501"
        Me.Text = "访客"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.btn_SelectPictureV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_RemovePictureV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_FromCameraV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgvBelonging, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.btnFromFileB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRemoveB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCameraB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserName_V As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbSex_V As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbCredentialType_V As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCredentialNo_V As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtReason_V As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtWorkUnit_V As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAddress_V As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnReadCardNO_V As System.Windows.Forms.Button
    Friend WithEvents cmbCarType As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCardNo_V As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCarNo As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents picV As System.Windows.Forms.PictureBox
    Friend WithEvents btnAccessVisitor As System.Windows.Forms.Button
    Friend WithEvents txtBelonging_V As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtNote_V As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtOwnerdep_O As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtUserName_O As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnFindOwner As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtPhone_O As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dgvBelonging As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddBelonging As System.Windows.Forms.Button
    Friend WithEvents btnDeleteBelonging As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents picB As System.Windows.Forms.PictureBox
    Friend WithEvents btnAccessMinor As System.Windows.Forms.Button
    Friend WithEvents btnReadCardNo_B As System.Windows.Forms.Button
    Friend WithEvents cmbSex_B As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtUserName_B As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbCredentialType_B As System.Windows.Forms.ComboBox
    Friend WithEvents txtAddress_B As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtBelonging_B As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtCredentialNo_B As System.Windows.Forms.TextBox
    Friend WithEvents txtCardNo_B As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents numAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents btn_SelectPictureV As System.Windows.Forms.PictureBox
    Friend WithEvents btn_RemovePictureV As System.Windows.Forms.PictureBox
    Friend WithEvents btn_FromCameraV As System.Windows.Forms.PictureBox
    Friend WithEvents btnFromFileB As System.Windows.Forms.PictureBox
    Friend WithEvents btnRemoveB As System.Windows.Forms.PictureBox
    Friend WithEvents btnCameraB As System.Windows.Forms.PictureBox
    Friend WithEvents UniqueID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CredentialType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CredentialID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CredentialNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Photo As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Address As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Belonging As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnReadIDCardV As System.Windows.Forms.Button
    Friend WithEvents btnReadIDCardB As System.Windows.Forms.Button
    Friend WithEvents btnLeave As System.Windows.Forms.Button
End Class
