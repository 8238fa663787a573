<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Devices
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btn_WB = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.edtDevicePos = New System.Windows.Forms.TextBox
        Me.cbxDeviceFactory = New System.Windows.Forms.ComboBox
        Me.cbxDeviceStyle = New System.Windows.Forms.ComboBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.edtDeviceSms = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.edtDeviceText = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.edtDeviceCleanDay = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.edtDeviceCleanTel = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.edtDeviceCleanLinker = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.edtDeviceClean = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.edtDeviceFactoryLinker = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.edtDeviceManTel = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.edtDeviceMan = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.edtDeviceCount = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.edtDeviceMoney = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.edtDeviceName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.edtDeviceNO = New System.Windows.Forms.TextBox
        Me.dgvOwner = New System.Windows.Forms.DataGridView
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DepartmentEx = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceNO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceMoney = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceStyle = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.adddate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColOperator = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DevicePos = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceFactory = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceFactoryLinker = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceMan = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceManTel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceClean = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceCleanLinker = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceCleanTel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceSms = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceCleanDay = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceText = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pan_btn = New System.Windows.Forms.Panel
        Me.dgvOwnerWB = New System.Windows.Forms.DataGridView
        Me.IDWB = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceAddr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceBaoyang = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceBug = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceProject = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceResult = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceFactoryWB = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeviceTextWB = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.adddateWB = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.operatorWB = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_WBDelete = New System.Windows.Forms.Button
        Me.chb_wei = New System.Windows.Forms.CheckBox
        Me.pnlTop.SuspendLayout()
        CType(Me.dgvOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_btn.SuspendLayout()
        CType(Me.dgvOwnerWB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(202, 448)
        Me.pnlLeft.TabIndex = 1
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.Label18)
        Me.pnlTop.Controls.Add(Me.edtDevicePos)
        Me.pnlTop.Controls.Add(Me.cbxDeviceFactory)
        Me.pnlTop.Controls.Add(Me.cbxDeviceStyle)
        Me.pnlTop.Controls.Add(Me.Label17)
        Me.pnlTop.Controls.Add(Me.Label16)
        Me.pnlTop.Controls.Add(Me.Label15)
        Me.pnlTop.Controls.Add(Me.edtDeviceSms)
        Me.pnlTop.Controls.Add(Me.Label14)
        Me.pnlTop.Controls.Add(Me.edtDeviceText)
        Me.pnlTop.Controls.Add(Me.Label13)
        Me.pnlTop.Controls.Add(Me.edtDeviceCleanDay)
        Me.pnlTop.Controls.Add(Me.Label12)
        Me.pnlTop.Controls.Add(Me.edtDeviceCleanTel)
        Me.pnlTop.Controls.Add(Me.Label11)
        Me.pnlTop.Controls.Add(Me.edtDeviceCleanLinker)
        Me.pnlTop.Controls.Add(Me.Label10)
        Me.pnlTop.Controls.Add(Me.edtDeviceClean)
        Me.pnlTop.Controls.Add(Me.Label9)
        Me.pnlTop.Controls.Add(Me.edtDeviceFactoryLinker)
        Me.pnlTop.Controls.Add(Me.Label8)
        Me.pnlTop.Controls.Add(Me.edtDeviceManTel)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.edtDeviceMan)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.edtDeviceCount)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.edtDeviceMoney)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.edtDeviceName)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.edtDeviceNO)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(202, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(619, 170)
        Me.pnlTop.TabIndex = 2
        '
        'btn_WB
        '
        Me.btn_WB.Location = New System.Drawing.Point(195, 3)
        Me.btn_WB.Name = "btn_WB"
        Me.btn_WB.Size = New System.Drawing.Size(100, 23)
        Me.btn_WB.TabIndex = 39
        Me.btn_WB.Text = "登记维保记录"
        Me.btn_WB.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(395, 144)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 12)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "安装位置"
        '
        'edtDevicePos
        '
        Me.edtDevicePos.Location = New System.Drawing.Point(465, 141)
        Me.edtDevicePos.Name = "edtDevicePos"
        Me.edtDevicePos.Size = New System.Drawing.Size(147, 21)
        Me.edtDevicePos.TabIndex = 37
        '
        'cbxDeviceFactory
        '
        Me.cbxDeviceFactory.FormattingEnabled = True
        Me.cbxDeviceFactory.Location = New System.Drawing.Point(465, 33)
        Me.cbxDeviceFactory.Name = "cbxDeviceFactory"
        Me.cbxDeviceFactory.Size = New System.Drawing.Size(147, 20)
        Me.cbxDeviceFactory.TabIndex = 36
        '
        'cbxDeviceStyle
        '
        Me.cbxDeviceStyle.FormattingEnabled = True
        Me.cbxDeviceStyle.Location = New System.Drawing.Point(85, 34)
        Me.cbxDeviceStyle.Name = "cbxDeviceStyle"
        Me.cbxDeviceStyle.Size = New System.Drawing.Size(111, 20)
        Me.cbxDeviceStyle.TabIndex = 35
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(130, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(59, 23)
        Me.btnDelete.TabIndex = 34
        Me.btnDelete.Text = "删除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(65, 3)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(59, 23)
        Me.btnEdit.TabIndex = 33
        Me.btnEdit.Text = "修改"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(0, 3)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(59, 23)
        Me.btnAdd.TabIndex = 32
        Me.btnAdd.Text = "增加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(202, 117)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(17, 12)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "天"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(246, 117)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 12)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "提前"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(325, 117)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 12)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "天维保短信通知负责人"
        '
        'edtDeviceSms
        '
        Me.edtDeviceSms.Location = New System.Drawing.Point(280, 114)
        Me.edtDeviceSms.Name = "edtDeviceSms"
        Me.edtDeviceSms.Size = New System.Drawing.Size(40, 21)
        Me.edtDeviceSms.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(15, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "备注"
        '
        'edtDeviceText
        '
        Me.edtDeviceText.Location = New System.Drawing.Point(85, 141)
        Me.edtDeviceText.Name = "edtDeviceText"
        Me.edtDeviceText.Size = New System.Drawing.Size(295, 21)
        Me.edtDeviceText.TabIndex = 26
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 117)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "维保周期"
        '
        'edtDeviceCleanDay
        '
        Me.edtDeviceCleanDay.Location = New System.Drawing.Point(85, 114)
        Me.edtDeviceCleanDay.Name = "edtDeviceCleanDay"
        Me.edtDeviceCleanDay.Size = New System.Drawing.Size(111, 21)
        Me.edtDeviceCleanDay.TabIndex = 24
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(395, 90)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "维保电话"
        '
        'edtDeviceCleanTel
        '
        Me.edtDeviceCleanTel.Location = New System.Drawing.Point(465, 87)
        Me.edtDeviceCleanTel.Name = "edtDeviceCleanTel"
        Me.edtDeviceCleanTel.Size = New System.Drawing.Size(147, 21)
        Me.edtDeviceCleanTel.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(213, 90)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "维保联系人"
        '
        'edtDeviceCleanLinker
        '
        Me.edtDeviceCleanLinker.Location = New System.Drawing.Point(280, 87)
        Me.edtDeviceCleanLinker.Name = "edtDeviceCleanLinker"
        Me.edtDeviceCleanLinker.Size = New System.Drawing.Size(100, 21)
        Me.edtDeviceCleanLinker.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 90)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "维保单位"
        '
        'edtDeviceClean
        '
        Me.edtDeviceClean.Location = New System.Drawing.Point(85, 87)
        Me.edtDeviceClean.Name = "edtDeviceClean"
        Me.edtDeviceClean.Size = New System.Drawing.Size(111, 21)
        Me.edtDeviceClean.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(395, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "厂家联系人"
        '
        'edtDeviceFactoryLinker
        '
        Me.edtDeviceFactoryLinker.Location = New System.Drawing.Point(465, 60)
        Me.edtDeviceFactoryLinker.Name = "edtDeviceFactoryLinker"
        Me.edtDeviceFactoryLinker.Size = New System.Drawing.Size(147, 21)
        Me.edtDeviceFactoryLinker.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(213, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "负责人电话"
        '
        'edtDeviceManTel
        '
        Me.edtDeviceManTel.Location = New System.Drawing.Point(280, 60)
        Me.edtDeviceManTel.Name = "edtDeviceManTel"
        Me.edtDeviceManTel.Size = New System.Drawing.Size(100, 21)
        Me.edtDeviceManTel.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "物品负责人"
        '
        'edtDeviceMan
        '
        Me.edtDeviceMan.Location = New System.Drawing.Point(85, 60)
        Me.edtDeviceMan.Name = "edtDeviceMan"
        Me.edtDeviceMan.Size = New System.Drawing.Size(111, 21)
        Me.edtDeviceMan.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(395, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "物品厂家"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(213, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "物品数量"
        '
        'edtDeviceCount
        '
        Me.edtDeviceCount.Location = New System.Drawing.Point(280, 33)
        Me.edtDeviceCount.Name = "edtDeviceCount"
        Me.edtDeviceCount.Size = New System.Drawing.Size(100, 21)
        Me.edtDeviceCount.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "物品类型"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(395, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "物品价格"
        '
        'edtDeviceMoney
        '
        Me.edtDeviceMoney.Location = New System.Drawing.Point(465, 6)
        Me.edtDeviceMoney.Name = "edtDeviceMoney"
        Me.edtDeviceMoney.Size = New System.Drawing.Size(147, 21)
        Me.edtDeviceMoney.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(213, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "物品名称"
        '
        'edtDeviceName
        '
        Me.edtDeviceName.Location = New System.Drawing.Point(280, 6)
        Me.edtDeviceName.Name = "edtDeviceName"
        Me.edtDeviceName.Size = New System.Drawing.Size(100, 21)
        Me.edtDeviceName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "物品编号"
        '
        'edtDeviceNO
        '
        Me.edtDeviceNO.Location = New System.Drawing.Point(85, 6)
        Me.edtDeviceNO.Name = "edtDeviceNO"
        Me.edtDeviceNO.Size = New System.Drawing.Size(111, 21)
        Me.edtDeviceNO.TabIndex = 0
        '
        'dgvOwner
        '
        Me.dgvOwner.AllowUserToAddRows = False
        Me.dgvOwner.AllowUserToDeleteRows = False
        Me.dgvOwner.AllowUserToResizeRows = False
        Me.dgvOwner.BackgroundColor = System.Drawing.Color.White
        Me.dgvOwner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvOwner.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOwner.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.DepartmentEx, Me.DeviceNO, Me.DeviceName, Me.DeviceMoney, Me.DeviceStyle, Me.adddate, Me.ColOperator, Me.DevicePos, Me.DeviceCount, Me.DeviceFactory, Me.DeviceFactoryLinker, Me.DeviceMan, Me.DeviceManTel, Me.DeviceClean, Me.DeviceCleanLinker, Me.DeviceCleanTel, Me.DeviceSms, Me.DeviceCleanDay, Me.DeviceText})
        Me.dgvOwner.Location = New System.Drawing.Point(208, 208)
        Me.dgvOwner.Name = "dgvOwner"
        Me.dgvOwner.ReadOnly = True
        Me.dgvOwner.RowHeadersVisible = False
        Me.dgvOwner.RowTemplate.Height = 20
        Me.dgvOwner.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOwner.Size = New System.Drawing.Size(619, 127)
        Me.dgvOwner.TabIndex = 3
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'DepartmentEx
        '
        Me.DepartmentEx.DataPropertyName = "DepartmentEx"
        Me.DepartmentEx.HeaderText = "DepartmentEx"
        Me.DepartmentEx.Name = "DepartmentEx"
        Me.DepartmentEx.ReadOnly = True
        Me.DepartmentEx.Visible = False
        '
        'DeviceNO
        '
        Me.DeviceNO.DataPropertyName = "DeviceNO"
        Me.DeviceNO.HeaderText = "物品编号"
        Me.DeviceNO.Name = "DeviceNO"
        Me.DeviceNO.ReadOnly = True
        '
        'DeviceName
        '
        Me.DeviceName.DataPropertyName = "DeviceName"
        Me.DeviceName.HeaderText = "物品名称"
        Me.DeviceName.Name = "DeviceName"
        Me.DeviceName.ReadOnly = True
        '
        'DeviceMoney
        '
        Me.DeviceMoney.DataPropertyName = "DeviceMoney"
        Me.DeviceMoney.HeaderText = "物品价格"
        Me.DeviceMoney.Name = "DeviceMoney"
        Me.DeviceMoney.ReadOnly = True
        '
        'DeviceStyle
        '
        Me.DeviceStyle.DataPropertyName = "DeviceStyle"
        Me.DeviceStyle.HeaderText = "物品类型"
        Me.DeviceStyle.Name = "DeviceStyle"
        Me.DeviceStyle.ReadOnly = True
        '
        'adddate
        '
        Me.adddate.DataPropertyName = "adddate"
        Me.adddate.HeaderText = "录入日期"
        Me.adddate.Name = "adddate"
        Me.adddate.ReadOnly = True
        '
        'ColOperator
        '
        Me.ColOperator.DataPropertyName = "Operator"
        Me.ColOperator.HeaderText = "操作员"
        Me.ColOperator.Name = "ColOperator"
        Me.ColOperator.ReadOnly = True
        '
        'DevicePos
        '
        Me.DevicePos.DataPropertyName = "DevicePos"
        Me.DevicePos.HeaderText = "物品位置"
        Me.DevicePos.Name = "DevicePos"
        Me.DevicePos.ReadOnly = True
        '
        'DeviceCount
        '
        Me.DeviceCount.DataPropertyName = "DeviceCount"
        Me.DeviceCount.HeaderText = "物品数量"
        Me.DeviceCount.Name = "DeviceCount"
        Me.DeviceCount.ReadOnly = True
        '
        'DeviceFactory
        '
        Me.DeviceFactory.DataPropertyName = "DeviceFactory"
        Me.DeviceFactory.HeaderText = "物品厂家"
        Me.DeviceFactory.Name = "DeviceFactory"
        Me.DeviceFactory.ReadOnly = True
        '
        'DeviceFactoryLinker
        '
        Me.DeviceFactoryLinker.DataPropertyName = "DeviceFactoryLinker"
        Me.DeviceFactoryLinker.HeaderText = "厂家联系人"
        Me.DeviceFactoryLinker.Name = "DeviceFactoryLinker"
        Me.DeviceFactoryLinker.ReadOnly = True
        '
        'DeviceMan
        '
        Me.DeviceMan.DataPropertyName = "DeviceMan"
        Me.DeviceMan.HeaderText = "物品负责人"
        Me.DeviceMan.Name = "DeviceMan"
        Me.DeviceMan.ReadOnly = True
        '
        'DeviceManTel
        '
        Me.DeviceManTel.DataPropertyName = "DeviceManTel"
        Me.DeviceManTel.HeaderText = "负责人电话"
        Me.DeviceManTel.Name = "DeviceManTel"
        Me.DeviceManTel.ReadOnly = True
        '
        'DeviceClean
        '
        Me.DeviceClean.DataPropertyName = "DeviceClean"
        Me.DeviceClean.HeaderText = "维保单位"
        Me.DeviceClean.Name = "DeviceClean"
        Me.DeviceClean.ReadOnly = True
        '
        'DeviceCleanLinker
        '
        Me.DeviceCleanLinker.DataPropertyName = "DeviceCleanLinker"
        Me.DeviceCleanLinker.HeaderText = "维保联系人"
        Me.DeviceCleanLinker.Name = "DeviceCleanLinker"
        Me.DeviceCleanLinker.ReadOnly = True
        '
        'DeviceCleanTel
        '
        Me.DeviceCleanTel.DataPropertyName = "DeviceCleanTel"
        Me.DeviceCleanTel.HeaderText = "维保电话"
        Me.DeviceCleanTel.Name = "DeviceCleanTel"
        Me.DeviceCleanTel.ReadOnly = True
        '
        'DeviceSms
        '
        Me.DeviceSms.DataPropertyName = "DeviceSms"
        Me.DeviceSms.HeaderText = "短信提醒(天)"
        Me.DeviceSms.Name = "DeviceSms"
        Me.DeviceSms.ReadOnly = True
        '
        'DeviceCleanDay
        '
        Me.DeviceCleanDay.DataPropertyName = "DeviceCleanDay"
        Me.DeviceCleanDay.HeaderText = "维保周期(天)"
        Me.DeviceCleanDay.Name = "DeviceCleanDay"
        Me.DeviceCleanDay.ReadOnly = True
        '
        'DeviceText
        '
        Me.DeviceText.DataPropertyName = "DeviceText"
        Me.DeviceText.HeaderText = "备注"
        Me.DeviceText.Name = "DeviceText"
        Me.DeviceText.ReadOnly = True
        '
        'pan_btn
        '
        Me.pan_btn.Controls.Add(Me.chb_wei)
        Me.pan_btn.Controls.Add(Me.btn_WBDelete)
        Me.pan_btn.Controls.Add(Me.btn_WB)
        Me.pan_btn.Controls.Add(Me.btnAdd)
        Me.pan_btn.Controls.Add(Me.btnEdit)
        Me.pan_btn.Controls.Add(Me.btnDelete)
        Me.pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.pan_btn.Location = New System.Drawing.Point(202, 170)
        Me.pan_btn.Name = "pan_btn"
        Me.pan_btn.Size = New System.Drawing.Size(619, 32)
        Me.pan_btn.TabIndex = 4
        '
        'dgvOwnerWB
        '
        Me.dgvOwnerWB.AllowUserToAddRows = False
        Me.dgvOwnerWB.AllowUserToDeleteRows = False
        Me.dgvOwnerWB.AllowUserToResizeRows = False
        Me.dgvOwnerWB.BackgroundColor = System.Drawing.Color.White
        Me.dgvOwnerWB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvOwnerWB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOwnerWB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDWB, Me.DeviceDate, Me.DeviceAddr, Me.DeviceBaoyang, Me.DeviceBug, Me.DeviceProject, Me.DeviceResult, Me.DeviceFactoryWB, Me.DeviceTextWB, Me.adddateWB, Me.operatorWB})
        Me.dgvOwnerWB.Location = New System.Drawing.Point(202, 355)
        Me.dgvOwnerWB.Name = "dgvOwnerWB"
        Me.dgvOwnerWB.ReadOnly = True
        Me.dgvOwnerWB.RowHeadersVisible = False
        Me.dgvOwnerWB.RowTemplate.Height = 20
        Me.dgvOwnerWB.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOwnerWB.Size = New System.Drawing.Size(619, 81)
        Me.dgvOwnerWB.TabIndex = 5
        '
        'IDWB
        '
        Me.IDWB.DataPropertyName = "ID"
        Me.IDWB.HeaderText = "ID"
        Me.IDWB.Name = "IDWB"
        Me.IDWB.ReadOnly = True
        Me.IDWB.Visible = False
        '
        'DeviceDate
        '
        Me.DeviceDate.DataPropertyName = "DeviceDate"
        Me.DeviceDate.HeaderText = "维保时间"
        Me.DeviceDate.Name = "DeviceDate"
        Me.DeviceDate.ReadOnly = True
        '
        'DeviceAddr
        '
        Me.DeviceAddr.DataPropertyName = "DeviceAddr"
        Me.DeviceAddr.HeaderText = "维保地点"
        Me.DeviceAddr.Name = "DeviceAddr"
        Me.DeviceAddr.ReadOnly = True
        '
        'DeviceBaoyang
        '
        Me.DeviceBaoyang.DataPropertyName = "DeviceBaoyang"
        Me.DeviceBaoyang.HeaderText = "维保人员"
        Me.DeviceBaoyang.Name = "DeviceBaoyang"
        Me.DeviceBaoyang.ReadOnly = True
        '
        'DeviceBug
        '
        Me.DeviceBug.DataPropertyName = "DeviceBug"
        Me.DeviceBug.HeaderText = "故障信息"
        Me.DeviceBug.Name = "DeviceBug"
        Me.DeviceBug.ReadOnly = True
        '
        'DeviceProject
        '
        Me.DeviceProject.DataPropertyName = "DeviceProject"
        Me.DeviceProject.HeaderText = "处理方案"
        Me.DeviceProject.Name = "DeviceProject"
        Me.DeviceProject.ReadOnly = True
        '
        'DeviceResult
        '
        Me.DeviceResult.DataPropertyName = "DeviceResult"
        Me.DeviceResult.HeaderText = "处理结果"
        Me.DeviceResult.Name = "DeviceResult"
        Me.DeviceResult.ReadOnly = True
        '
        'DeviceFactoryWB
        '
        Me.DeviceFactoryWB.DataPropertyName = "DeviceFactory"
        Me.DeviceFactoryWB.HeaderText = "处理厂家"
        Me.DeviceFactoryWB.Name = "DeviceFactoryWB"
        Me.DeviceFactoryWB.ReadOnly = True
        '
        'DeviceTextWB
        '
        Me.DeviceTextWB.DataPropertyName = "DeviceText"
        Me.DeviceTextWB.HeaderText = "备注"
        Me.DeviceTextWB.Name = "DeviceTextWB"
        Me.DeviceTextWB.ReadOnly = True
        '
        'adddateWB
        '
        Me.adddateWB.DataPropertyName = "adddate"
        Me.adddateWB.HeaderText = "录入日期"
        Me.adddateWB.Name = "adddateWB"
        Me.adddateWB.ReadOnly = True
        '
        'operatorWB
        '
        Me.operatorWB.DataPropertyName = "operator"
        Me.operatorWB.HeaderText = "操作员"
        Me.operatorWB.Name = "operatorWB"
        Me.operatorWB.ReadOnly = True
        '
        'btn_WBDelete
        '
        Me.btn_WBDelete.Location = New System.Drawing.Point(301, 3)
        Me.btn_WBDelete.Name = "btn_WBDelete"
        Me.btn_WBDelete.Size = New System.Drawing.Size(100, 23)
        Me.btn_WBDelete.TabIndex = 40
        Me.btn_WBDelete.Text = "删除维保记录"
        Me.btn_WBDelete.UseVisualStyleBackColor = True
        '
        'chb_wei
        '
        Me.chb_wei.AutoSize = True
        Me.chb_wei.Dock = System.Windows.Forms.DockStyle.Right
        Me.chb_wei.Location = New System.Drawing.Point(499, 0)
        Me.chb_wei.Name = "chb_wei"
        Me.chb_wei.Size = New System.Drawing.Size(120, 32)
        Me.chb_wei.TabIndex = 41
        Me.chb_wei.Text = "逾期未维保的设备"
        Me.chb_wei.UseVisualStyleBackColor = True
        '
        'frm_Devices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(821, 448)
        Me.Controls.Add(Me.dgvOwnerWB)
        Me.Controls.Add(Me.dgvOwner)
        Me.Controls.Add(Me.pan_btn)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlLeft)
        Me.Name = "frm_Devices"
        Me.Text = "设备设施登记"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.dgvOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pan_btn.ResumeLayout(False)
        Me.pan_btn.PerformLayout()
        CType(Me.dgvOwnerWB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents dgvOwner As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceNO As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceMoney As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceFactoryLinker As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceManTel As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceMan As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceCount As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceSms As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceText As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceCleanDay As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceCleanTel As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceCleanLinker As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents edtDeviceClean As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents cbxDeviceFactory As System.Windows.Forms.ComboBox
    Friend WithEvents cbxDeviceStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents edtDevicePos As System.Windows.Forms.TextBox
    Friend WithEvents btn_WB As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DepartmentEx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceMoney As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceStyle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents adddate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColOperator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DevicePos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceFactory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceFactoryLinker As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceMan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceManTel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceClean As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceCleanLinker As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceCleanTel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceSms As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceCleanDay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pan_btn As System.Windows.Forms.Panel
    Friend WithEvents dgvOwnerWB As System.Windows.Forms.DataGridView
    Friend WithEvents IDWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceAddr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceBaoyang As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceBug As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceProject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceResult As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceFactoryWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeviceTextWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents adddateWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents operatorWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_WBDelete As System.Windows.Forms.Button
    Friend WithEvents chb_wei As System.Windows.Forms.CheckBox
End Class
