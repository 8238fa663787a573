<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportBasic_Owner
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.btnExport = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radNo = New System.Windows.Forms.RadioButton()
        Me.radYes = New System.Windows.Forms.RadioButton()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.cmbIs = New System.Windows.Forms.ComboBox()
        Me.cmbItem = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkItem = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkIs = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvDetail = New System.Windows.Forms.DataGridView()
        Me.DooID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DoorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DoorDepartment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblDetailDes = New System.Windows.Forms.Label()
        Me.chk_FeeMoney = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPrint, Me.btnExport})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(722, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnPrint
        '
        Me.btnPrint.Image = My.Resources.Resources.printer
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(51, 22)
        Me.btnPrint.Text = "打印"
        '
        'btnExport
        '
        Me.btnExport.Image = My.Resources.Resources.export
        Me.btnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(51, 22)
        Me.btnExport.Text = "导出"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chk_FeeMoney)
        Me.Panel1.Controls.Add(Me.radNo)
        Me.Panel1.Controls.Add(Me.radYes)
        Me.Panel1.Controls.Add(Me.txtValue)
        Me.Panel1.Controls.Add(Me.cmbIs)
        Me.Panel1.Controls.Add(Me.cmbItem)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.chkItem)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.chkIs)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(722, 68)
        Me.Panel1.TabIndex = 1
        '
        'radNo
        '
        Me.radNo.AutoSize = True
        Me.radNo.Enabled = False
        Me.radNo.Location = New System.Drawing.Point(345, 41)
        Me.radNo.Name = "radNo"
        Me.radNo.Size = New System.Drawing.Size(35, 16)
        Me.radNo.TabIndex = 6
        Me.radNo.TabStop = True
        Me.radNo.Text = "否"
        Me.radNo.UseVisualStyleBackColor = True
        '
        'radYes
        '
        Me.radYes.AutoSize = True
        Me.radYes.Checked = True
        Me.radYes.Enabled = False
        Me.radYes.Location = New System.Drawing.Point(304, 41)
        Me.radYes.Name = "radYes"
        Me.radYes.Size = New System.Drawing.Size(35, 16)
        Me.radYes.TabIndex = 6
        Me.radYes.TabStop = True
        Me.radYes.Text = "是"
        Me.radYes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radYes.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Enabled = False
        Me.txtValue.Location = New System.Drawing.Point(304, 10)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(129, 21)
        Me.txtValue.TabIndex = 5
        '
        'cmbIs
        '
        Me.cmbIs.DropDownHeight = 300
        Me.cmbIs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIs.Enabled = False
        Me.cmbIs.FormattingEnabled = True
        Me.cmbIs.IntegralHeight = False
        Me.cmbIs.Location = New System.Drawing.Point(130, 37)
        Me.cmbIs.Name = "cmbIs"
        Me.cmbIs.Size = New System.Drawing.Size(129, 20)
        Me.cmbIs.TabIndex = 4
        '
        'cmbItem
        '
        Me.cmbItem.DropDownHeight = 300
        Me.cmbItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbItem.Enabled = False
        Me.cmbItem.FormattingEnabled = True
        Me.cmbItem.IntegralHeight = False
        Me.cmbItem.Location = New System.Drawing.Point(130, 11)
        Me.cmbItem.Name = "cmbItem"
        Me.cmbItem.Size = New System.Drawing.Size(129, 20)
        Me.cmbItem.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(274, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(11, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "="
        '
        'chkItem
        '
        Me.chkItem.AutoSize = True
        Me.chkItem.Location = New System.Drawing.Point(40, 12)
        Me.chkItem.Name = "chkItem"
        Me.chkItem.Size = New System.Drawing.Size(15, 14)
        Me.chkItem.TabIndex = 2
        Me.chkItem.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "是否"
        '
        'chkIs
        '
        Me.chkIs.AutoSize = True
        Me.chkIs.Location = New System.Drawing.Point(40, 40)
        Me.chkIs.Name = "chkIs"
        Me.chkIs.Size = New System.Drawing.Size(15, 14)
        Me.chkIs.TabIndex = 2
        Me.chkIs.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(68, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "查询条件"
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(502, 19)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(114, 23)
        Me.btnFind.TabIndex = 0
        Me.btnFind.Text = "查找"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 93)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvDetail)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblDetailDes)
        Me.SplitContainer1.Size = New System.Drawing.Size(722, 370)
        Me.SplitContainer1.SplitterDistance = 492
        Me.SplitContainer1.TabIndex = 2
        '
        'dgvDetail
        '
        Me.dgvDetail.AllowUserToAddRows = False
        Me.dgvDetail.AllowUserToDeleteRows = False
        Me.dgvDetail.AllowUserToResizeRows = False
        Me.dgvDetail.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DooID, Me.DoorName, Me.DoorDepartment})
        Me.dgvDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetail.Location = New System.Drawing.Point(0, 23)
        Me.dgvDetail.Name = "dgvDetail"
        Me.dgvDetail.ReadOnly = True
        Me.dgvDetail.RowHeadersVisible = False
        Me.dgvDetail.RowTemplate.Height = 18
        Me.dgvDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetail.Size = New System.Drawing.Size(226, 347)
        Me.dgvDetail.TabIndex = 0
        '
        'DooID
        '
        Me.DooID.DataPropertyName = "DoorID"
        Me.DooID.HeaderText = "通道编号"
        Me.DooID.Name = "DooID"
        Me.DooID.ReadOnly = True
        Me.DooID.Width = 60
        '
        'DoorName
        '
        Me.DoorName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DoorName.DataPropertyName = "DoorName"
        Me.DoorName.HeaderText = "通道名称"
        Me.DoorName.Name = "DoorName"
        Me.DoorName.ReadOnly = True
        '
        'DoorDepartment
        '
        Me.DoorDepartment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DoorDepartment.DataPropertyName = "Department"
        Me.DoorDepartment.HeaderText = "地址"
        Me.DoorDepartment.MinimumWidth = 100
        Me.DoorDepartment.Name = "DoorDepartment"
        Me.DoorDepartment.ReadOnly = True
        Me.DoorDepartment.Visible = False
        '
        'lblDetailDes
        '
        Me.lblDetailDes.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDetailDes.Location = New System.Drawing.Point(0, 0)
        Me.lblDetailDes.Name = "lblDetailDes"
        Me.lblDetailDes.Size = New System.Drawing.Size(226, 23)
        Me.lblDetailDes.TabIndex = 1
        Me.lblDetailDes.Text = "可通行出入口"
        Me.lblDetailDes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDetailDes.Visible = False
        '
        'chk_FeeMoney
        '
        Me.chk_FeeMoney.AutoSize = True
        Me.chk_FeeMoney.Location = New System.Drawing.Point(403, 42)
        Me.chk_FeeMoney.Name = "chk_FeeMoney"
        Me.chk_FeeMoney.Size = New System.Drawing.Size(60, 16)
        Me.chk_FeeMoney.TabIndex = 7
        Me.chk_FeeMoney.Text = "已欠费"
        Me.chk_FeeMoney.UseVisualStyleBackColor = True
        Me.chk_FeeMoney.Visible = False
        '
        'frmReportBasic_Owner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 463)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmReportBasic_Owner"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "住宅信息表"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkIs As System.Windows.Forms.CheckBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbItem As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkItem As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvDetail As System.Windows.Forms.DataGridView
    Friend WithEvents lblDetailDes As System.Windows.Forms.Label
    Friend WithEvents radNo As System.Windows.Forms.RadioButton
    Friend WithEvents radYes As System.Windows.Forms.RadioButton
    Friend WithEvents cmbIs As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DooID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorDepartment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chk_FeeMoney As System.Windows.Forms.CheckBox
End Class
