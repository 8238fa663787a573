<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DevicesWB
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
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlWB = New System.Windows.Forms.Panel()
        Me.dgvOwner = New System.Windows.Forms.DataGridView()
        Me.dgvOwnerWB = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.edtGuanggaoNO = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.edtGuanggaoName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.edtGuanggaoMoney = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.edtGuanggaoPos = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.edtGuanggaoSize = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.edtGuanggaoText = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.edtGuanggaoClient = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.edtGuanggaoTel = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.edtGuanggaoWBMoney = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.edtGuanggaoContent = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.edt_Begin = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.edt_End = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.edtGuanggaoWBText = New System.Windows.Forms.TextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btn_WB = New System.Windows.Forms.Button()
        Me.btn_WBDelete = New System.Windows.Forms.Button()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DepartmentEx = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoPos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoMoney = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.adddate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColOperator = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDWB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoTel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoContent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoBegin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoEnd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoMoneyWB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GuanggaoTextWB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.adddateWB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.operatorWB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlTop.SuspendLayout()
        Me.pnlWB.SuspendLayout()
        CType(Me.dgvOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvOwnerWB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(200, 562)
        Me.pnlLeft.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.edtGuanggaoNO)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.edtGuanggaoName)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.edtGuanggaoMoney)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.edtGuanggaoPos)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.edtGuanggaoSize)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.edtGuanggaoText)
        Me.pnlTop.Controls.Add(Me.btnAdd)
        Me.pnlTop.Controls.Add(Me.btnEdit)
        Me.pnlTop.Controls.Add(Me.btnDelete)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(200, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(784, 100)
        Me.pnlTop.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.Text = "广告位编号"
        '
        'edtGuanggaoNO
        '
        Me.edtGuanggaoNO.Location = New System.Drawing.Point(85, 12)
        Me.edtGuanggaoNO.Name = "edtGuanggaoNO"
        Me.edtGuanggaoNO.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoNO.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.Text = "广告位名称"
        '
        'edtGuanggaoName
        '
        Me.edtGuanggaoName.Location = New System.Drawing.Point(335, 12)
        Me.edtGuanggaoName.Name = "edtGuanggaoName"
        Me.edtGuanggaoName.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(510, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.Text = "价格"
        '
        'edtGuanggaoMoney
        '
        Me.edtGuanggaoMoney.Location = New System.Drawing.Point(585, 12)
        Me.edtGuanggaoMoney.Name = "edtGuanggaoMoney"
        Me.edtGuanggaoMoney.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoMoney.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.Text = "安装位置"
        '
        'edtGuanggaoPos
        '
        Me.edtGuanggaoPos.Location = New System.Drawing.Point(85, 42)
        Me.edtGuanggaoPos.Name = "edtGuanggaoPos"
        Me.edtGuanggaoPos.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoPos.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(260, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.Text = "规格"
        '
        'edtGuanggaoSize
        '
        Me.edtGuanggaoSize.Location = New System.Drawing.Point(335, 42)
        Me.edtGuanggaoSize.Name = "edtGuanggaoSize"
        Me.edtGuanggaoSize.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoSize.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(510, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.Text = "备注"
        '
        'edtGuanggaoText
        '
        Me.edtGuanggaoText.Location = New System.Drawing.Point(585, 42)
        Me.edtGuanggaoText.Name = "edtGuanggaoText"
        Me.edtGuanggaoText.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoText.TabIndex = 5
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(500, 70)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 23)
        Me.btnAdd.TabIndex = 20
        Me.btnAdd.Text = "增加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(606, 70)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(100, 23)
        Me.btnEdit.TabIndex = 21
        Me.btnEdit.Text = "修改"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(712, 70)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 23)
        Me.btnDelete.TabIndex = 22
        Me.btnDelete.Text = "删除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'pnlWB
        '
        Me.pnlWB.Controls.Add(Me.Label7)
        Me.pnlWB.Controls.Add(Me.edtGuanggaoClient)
        Me.pnlWB.Controls.Add(Me.Label8)
        Me.pnlWB.Controls.Add(Me.edtGuanggaoTel)
        Me.pnlWB.Controls.Add(Me.Label9)
        Me.pnlWB.Controls.Add(Me.edtGuanggaoWBMoney)
        Me.pnlWB.Controls.Add(Me.Label10)
        Me.pnlWB.Controls.Add(Me.edtGuanggaoContent)
        Me.pnlWB.Controls.Add(Me.Label11)
        Me.pnlWB.Controls.Add(Me.edt_Begin)
        Me.pnlWB.Controls.Add(Me.Label12)
        Me.pnlWB.Controls.Add(Me.edt_End)
        Me.pnlWB.Controls.Add(Me.Label13)
        Me.pnlWB.Controls.Add(Me.edtGuanggaoWBText)
        Me.pnlWB.Controls.Add(Me.btn_WB)
        Me.pnlWB.Controls.Add(Me.btn_WBDelete)
        Me.pnlWB.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWB.Location = New System.Drawing.Point(200, 0)
        Me.pnlWB.Name = "pnlWB"
        Me.pnlWB.Size = New System.Drawing.Size(784, 100)
        Me.pnlWB.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.Text = "客户"
        '
        'edtGuanggaoClient
        '
        Me.edtGuanggaoClient.Location = New System.Drawing.Point(85, 12)
        Me.edtGuanggaoClient.Name = "edtGuanggaoClient"
        Me.edtGuanggaoClient.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoClient.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(260, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.Text = "联系电话"
        '
        'edtGuanggaoTel
        '
        Me.edtGuanggaoTel.Location = New System.Drawing.Point(335, 12)
        Me.edtGuanggaoTel.Name = "edtGuanggaoTel"
        Me.edtGuanggaoTel.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoTel.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(510, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.Text = "金额"
        '
        'edtGuanggaoWBMoney
        '
        Me.edtGuanggaoWBMoney.Location = New System.Drawing.Point(585, 12)
        Me.edtGuanggaoWBMoney.Name = "edtGuanggaoWBMoney"
        Me.edtGuanggaoWBMoney.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoWBMoney.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 45)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.Text = "投放内容"
        '
        'edtGuanggaoContent
        '
        Me.edtGuanggaoContent.Location = New System.Drawing.Point(85, 42)
        Me.edtGuanggaoContent.Name = "edtGuanggaoContent"
        Me.edtGuanggaoContent.Size = New System.Drawing.Size(150, 21)
        Me.edtGuanggaoContent.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(260, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.Text = "开始日期"
        '
        'edt_Begin
        '
        Me.edt_Begin.Location = New System.Drawing.Point(335, 42)
        Me.edt_Begin.Name = "edt_Begin"
        Me.edt_Begin.Size = New System.Drawing.Size(150, 21)
        Me.edt_Begin.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(510, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 12)
        Me.Label12.Text = "结束日期"
        '
        'edt_End
        '
        Me.edt_End.Location = New System.Drawing.Point(585, 42)
        Me.edt_End.Name = "edt_End"
        Me.edt_End.Size = New System.Drawing.Size(150, 21)
        Me.edt_End.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 12)
        Me.Label13.Text = "备注"
        '
        'edtGuanggaoWBText
        '
        Me.edtGuanggaoWBText.Location = New System.Drawing.Point(85, 72)
        Me.edtGuanggaoWBText.Name = "edtGuanggaoWBText"
        Me.edtGuanggaoWBText.Size = New System.Drawing.Size(400, 21)
        Me.edtGuanggaoWBText.TabIndex = 6
        '
        'btn_WB
        '
        Me.btn_WB.Location = New System.Drawing.Point(500, 70)
        Me.btn_WB.Name = "btn_WB"
        Me.btn_WB.Size = New System.Drawing.Size(100, 23)
        Me.btn_WB.TabIndex = 20
        Me.btn_WB.Text = "登记投放记录"
        Me.btn_WB.UseVisualStyleBackColor = True
        '
        'btn_WBDelete
        '
        Me.btn_WBDelete.Location = New System.Drawing.Point(606, 70)
        Me.btn_WBDelete.Name = "btn_WBDelete"
        Me.btn_WBDelete.Size = New System.Drawing.Size(100, 23)
        Me.btn_WBDelete.TabIndex = 21
        Me.btn_WBDelete.Text = "删除投放记录"
        Me.btn_WBDelete.UseVisualStyleBackColor = True
        '
        'dgvOwner
        '
        Me.dgvOwner.AllowUserToAddRows = False
        Me.dgvOwner.AllowUserToDeleteRows = False
        Me.dgvOwner.AllowUserToResizeRows = False
        Me.dgvOwner.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.DepartmentEx, Me.GuanggaoNO, Me.GuanggaoName, Me.GuanggaoPos, Me.GuanggaoSize, Me.GuanggaoMoney, Me.GuanggaoText, Me.adddate, Me.ColOperator})
        Me.dgvOwner.Location = New System.Drawing.Point(200, 200)
        Me.dgvOwner.MultiSelect = False
        Me.dgvOwner.Name = "dgvOwner"
        Me.dgvOwner.ReadOnly = True
        Me.dgvOwner.RowHeadersVisible = False
        Me.dgvOwner.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOwner.Size = New System.Drawing.Size(784, 150)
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
        Me.DepartmentEx.HeaderText = "区域"
        Me.DepartmentEx.Name = "DepartmentEx"
        Me.DepartmentEx.ReadOnly = True
        '
        'GuanggaoNO
        '
        Me.GuanggaoNO.DataPropertyName = "GuanggaoNO"
        Me.GuanggaoNO.HeaderText = "广告位编号"
        Me.GuanggaoNO.Name = "GuanggaoNO"
        Me.GuanggaoNO.ReadOnly = True
        '
        'GuanggaoName
        '
        Me.GuanggaoName.DataPropertyName = "GuanggaoName"
        Me.GuanggaoName.HeaderText = "广告位名称"
        Me.GuanggaoName.Name = "GuanggaoName"
        Me.GuanggaoName.ReadOnly = True
        '
        'GuanggaoPos
        '
        Me.GuanggaoPos.DataPropertyName = "GuanggaoPos"
        Me.GuanggaoPos.HeaderText = "安装位置"
        Me.GuanggaoPos.Name = "GuanggaoPos"
        Me.GuanggaoPos.ReadOnly = True
        '
        'GuanggaoSize
        '
        Me.GuanggaoSize.DataPropertyName = "GuanggaoSize"
        Me.GuanggaoSize.HeaderText = "规格"
        Me.GuanggaoSize.Name = "GuanggaoSize"
        Me.GuanggaoSize.ReadOnly = True
        '
        'GuanggaoMoney
        '
        Me.GuanggaoMoney.DataPropertyName = "GuanggaoMoney"
        Me.GuanggaoMoney.HeaderText = "价格"
        Me.GuanggaoMoney.Name = "GuanggaoMoney"
        Me.GuanggaoMoney.ReadOnly = True
        '
        'GuanggaoText
        '
        Me.GuanggaoText.DataPropertyName = "GuanggaoText"
        Me.GuanggaoText.HeaderText = "备注"
        Me.GuanggaoText.Name = "GuanggaoText"
        Me.GuanggaoText.ReadOnly = True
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
        'dgvOwnerWB
        '
        Me.dgvOwnerWB.AllowUserToAddRows = False
        Me.dgvOwnerWB.AllowUserToDeleteRows = False
        Me.dgvOwnerWB.AllowUserToResizeRows = False
        Me.dgvOwnerWB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDWB, Me.GuanggaoClient, Me.GuanggaoTel, Me.GuanggaoContent, Me.GuanggaoBegin, Me.GuanggaoEnd, Me.GuanggaoMoneyWB, Me.GuanggaoTextWB, Me.adddateWB, Me.operatorWB})
        Me.dgvOwnerWB.Location = New System.Drawing.Point(200, 200)
        Me.dgvOwnerWB.MultiSelect = False
        Me.dgvOwnerWB.Name = "dgvOwnerWB"
        Me.dgvOwnerWB.ReadOnly = True
        Me.dgvOwnerWB.RowHeadersVisible = False
        Me.dgvOwnerWB.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOwnerWB.Size = New System.Drawing.Size(784, 150)
        Me.dgvOwnerWB.TabIndex = 4
        '
        'IDWB
        '
        Me.IDWB.DataPropertyName = "ID"
        Me.IDWB.HeaderText = "ID"
        Me.IDWB.Name = "IDWB"
        Me.IDWB.ReadOnly = True
        Me.IDWB.Visible = False
        '
        'GuanggaoClient
        '
        Me.GuanggaoClient.DataPropertyName = "GuanggaoClient"
        Me.GuanggaoClient.HeaderText = "客户"
        Me.GuanggaoClient.Name = "GuanggaoClient"
        Me.GuanggaoClient.ReadOnly = True
        '
        'GuanggaoTel
        '
        Me.GuanggaoTel.DataPropertyName = "GuanggaoTel"
        Me.GuanggaoTel.HeaderText = "联系电话"
        Me.GuanggaoTel.Name = "GuanggaoTel"
        Me.GuanggaoTel.ReadOnly = True
        '
        'GuanggaoContent
        '
        Me.GuanggaoContent.DataPropertyName = "GuanggaoContent"
        Me.GuanggaoContent.HeaderText = "投放内容"
        Me.GuanggaoContent.Name = "GuanggaoContent"
        Me.GuanggaoContent.ReadOnly = True
        '
        'GuanggaoBegin
        '
        Me.GuanggaoBegin.DataPropertyName = "GuanggaoBegin"
        Me.GuanggaoBegin.HeaderText = "开始日期"
        Me.GuanggaoBegin.Name = "GuanggaoBegin"
        Me.GuanggaoBegin.ReadOnly = True
        '
        'GuanggaoEnd
        '
        Me.GuanggaoEnd.DataPropertyName = "GuanggaoEnd"
        Me.GuanggaoEnd.HeaderText = "结束日期"
        Me.GuanggaoEnd.Name = "GuanggaoEnd"
        Me.GuanggaoEnd.ReadOnly = True
        '
        'GuanggaoMoneyWB
        '
        Me.GuanggaoMoneyWB.DataPropertyName = "GuanggaoMoney"
        Me.GuanggaoMoneyWB.HeaderText = "金额"
        Me.GuanggaoMoneyWB.Name = "GuanggaoMoneyWB"
        Me.GuanggaoMoneyWB.ReadOnly = True
        '
        'GuanggaoTextWB
        '
        Me.GuanggaoTextWB.DataPropertyName = "GuanggaoText"
        Me.GuanggaoTextWB.HeaderText = "备注"
        Me.GuanggaoTextWB.Name = "GuanggaoTextWB"
        Me.GuanggaoTextWB.ReadOnly = True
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
        Me.operatorWB.DataPropertyName = "Operator"
        Me.operatorWB.HeaderText = "操作员"
        Me.operatorWB.Name = "operatorWB"
        Me.operatorWB.ReadOnly = True
        '
        'frm_DevicesWB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 562)
        Me.Controls.Add(Me.dgvOwnerWB)
        Me.Controls.Add(Me.dgvOwner)
        Me.Controls.Add(Me.pnlWB)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlLeft)
        Me.Name = "frm_DevicesWB"
        Me.Text = "广告位信息"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlWB.ResumeLayout(False)
        Me.pnlWB.PerformLayout()
        CType(Me.dgvOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvOwnerWB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlWB As System.Windows.Forms.Panel
    Friend WithEvents dgvOwner As System.Windows.Forms.DataGridView
    Friend WithEvents dgvOwnerWB As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoNO As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoMoney As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoPos As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoSize As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoText As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoClient As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoTel As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoWBMoney As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoContent As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents edt_Begin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents edt_End As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents edtGuanggaoWBText As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btn_WB As System.Windows.Forms.Button
    Friend WithEvents btn_WBDelete As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DepartmentEx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoPos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoMoney As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents adddate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColOperator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoTel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoContent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoBegin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoEnd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoMoneyWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GuanggaoTextWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents adddateWB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents operatorWB As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
