<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OwnerCarAdd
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
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDepartment = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCarNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbCarStyle = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbCarColor = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbCarBrand = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbCarBrandMinor = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCarPlaceNo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbHouseFeeRatio = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPersonalPhone = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCardNo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbCardState = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkCheckExpire = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.dtpCardExpireFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.dtpCardExpireDate = New System.Windows.Forms.DateTimePicker()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_Door = New System.Windows.Forms.TabPage()
        Me.Tab_Blue = New System.Windows.Forms.TabPage()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnBlueIn = New System.Windows.Forms.Button()
        Me.lstBlueIn = New System.Windows.Forms.CheckedListBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnBlueOut = New System.Windows.Forms.Button()
        Me.lstBlueOut = New System.Windows.Forms.CheckedListBox()
        Me.TabControl1.SuspendLayout()
        Me.Tab_Blue.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(21, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 12)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "住宅"
        '
        'txtDepartment
        '
        Me.txtDepartment.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDepartment.Location = New System.Drawing.Point(90, 16)
        Me.txtDepartment.Name = "txtDepartment"
        Me.txtDepartment.ReadOnly = True
        Me.txtDepartment.Size = New System.Drawing.Size(360, 14)
        Me.txtDepartment.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "编号"
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(90, 43)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(130, 21)
        Me.txtUserID.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "车牌号"
        '
        'txtCarNo
        '
        Me.txtCarNo.Location = New System.Drawing.Point(90, 70)
        Me.txtCarNo.Name = "txtCarNo"
        Me.txtCarNo.Size = New System.Drawing.Size(130, 21)
        Me.txtCarNo.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "车型"
        '
        'cmbCarStyle
        '
        Me.cmbCarStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCarStyle.FormattingEnabled = True
        Me.cmbCarStyle.Location = New System.Drawing.Point(90, 97)
        Me.cmbCarStyle.Name = "cmbCarStyle"
        Me.cmbCarStyle.Size = New System.Drawing.Size(130, 20)
        Me.cmbCarStyle.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "车身颜色"
        '
        'cmbCarColor
        '
        Me.cmbCarColor.FormattingEnabled = True
        Me.cmbCarColor.Location = New System.Drawing.Point(90, 124)
        Me.cmbCarColor.Name = "cmbCarColor"
        Me.cmbCarColor.Size = New System.Drawing.Size(130, 20)
        Me.cmbCarColor.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "品牌"
        '
        'cmbCarBrand
        '
        Me.cmbCarBrand.FormattingEnabled = True
        Me.cmbCarBrand.Location = New System.Drawing.Point(90, 151)
        Me.cmbCarBrand.Name = "cmbCarBrand"
        Me.cmbCarBrand.Size = New System.Drawing.Size(130, 20)
        Me.cmbCarBrand.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "型号"
        '
        'cmbCarBrandMinor
        '
        Me.cmbCarBrandMinor.FormattingEnabled = True
        Me.cmbCarBrandMinor.Location = New System.Drawing.Point(90, 178)
        Me.cmbCarBrandMinor.Name = "cmbCarBrandMinor"
        Me.cmbCarBrandMinor.Size = New System.Drawing.Size(130, 20)
        Me.cmbCarBrandMinor.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(21, 208)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "车位号"
        '
        'txtCarPlaceNo
        '
        Me.txtCarPlaceNo.Location = New System.Drawing.Point(90, 205)
        Me.txtCarPlaceNo.Name = "txtCarPlaceNo"
        Me.txtCarPlaceNo.ReadOnly = True
        Me.txtCarPlaceNo.Size = New System.Drawing.Size(130, 21)
        Me.txtCarPlaceNo.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(21, 235)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "费率标准"
        '
        'cmbHouseFeeRatio
        '
        Me.cmbHouseFeeRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHouseFeeRatio.FormattingEnabled = True
        Me.cmbHouseFeeRatio.Location = New System.Drawing.Point(90, 232)
        Me.cmbHouseFeeRatio.Name = "cmbHouseFeeRatio"
        Me.cmbHouseFeeRatio.Size = New System.Drawing.Size(130, 20)
        Me.cmbHouseFeeRatio.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(21, 262)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "车主姓名"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(90, 259)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(130, 21)
        Me.txtUserName.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 289)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "车主电话"
        '
        'txtPersonalPhone
        '
        Me.txtPersonalPhone.Location = New System.Drawing.Point(90, 286)
        Me.txtPersonalPhone.Name = "txtPersonalPhone"
        Me.txtPersonalPhone.Size = New System.Drawing.Size(130, 21)
        Me.txtPersonalPhone.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 316)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "车主邮箱"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(90, 313)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(130, 21)
        Me.txtEmail.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(226, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(11, 12)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "*"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(226, 73)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(11, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "*"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(240, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "卡号"
        '
        'txtCardNo
        '
        Me.txtCardNo.Location = New System.Drawing.Point(310, 43)
        Me.txtCardNo.Name = "txtCardNo"
        Me.txtCardNo.Size = New System.Drawing.Size(140, 21)
        Me.txtCardNo.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(240, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "卡状态"
        '
        'cmbCardState
        '
        Me.cmbCardState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCardState.FormattingEnabled = True
        Me.cmbCardState.Location = New System.Drawing.Point(310, 70)
        Me.cmbCardState.Name = "cmbCardState"
        Me.cmbCardState.Size = New System.Drawing.Size(140, 20)
        Me.cmbCardState.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(240, 100)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 12)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "检查有效期"
        '
        'chkCheckExpire
        '
        Me.chkCheckExpire.Location = New System.Drawing.Point(310, 99)
        Me.chkCheckExpire.Name = "chkCheckExpire"
        Me.chkCheckExpire.Size = New System.Drawing.Size(15, 14)
        Me.chkCheckExpire.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(240, 127)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "有效期 从"
        '
        'dtpCardExpireFrom
        '
        Me.dtpCardExpireFrom.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtpCardExpireFrom.Enabled = False
        Me.dtpCardExpireFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCardExpireFrom.Location = New System.Drawing.Point(310, 124)
        Me.dtpCardExpireFrom.Name = "dtpCardExpireFrom"
        Me.dtpCardExpireFrom.ShowUpDown = True
        Me.dtpCardExpireFrom.Size = New System.Drawing.Size(140, 21)
        Me.dtpCardExpireFrom.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(240, 154)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "到"
        '
        'dtpCardExpireDate
        '
        Me.dtpCardExpireDate.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtpCardExpireDate.Enabled = False
        Me.dtpCardExpireDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCardExpireDate.Location = New System.Drawing.Point(310, 151)
        Me.dtpCardExpireDate.Name = "dtpCardExpireDate"
        Me.dtpCardExpireDate.ShowUpDown = True
        Me.dtpCardExpireDate.Size = New System.Drawing.Size(140, 21)
        Me.dtpCardExpireDate.TabIndex = 15
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(35, 345)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "保存"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(130, 345)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnUpload
        '
        Me.btnUpload.Location = New System.Drawing.Point(565, 345)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(108, 25)
        Me.btnUpload.TabIndex = 18
        Me.btnUpload.Text = "上传通行权限"
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_Door)
        Me.TabControl1.Controls.Add(Me.Tab_Blue)
        Me.TabControl1.Location = New System.Drawing.Point(462, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(211, 330)
        Me.TabControl1.TabIndex = 19
        '
        'Tab_Door
        '
        Me.Tab_Door.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Door.Name = "Tab_Door"
        Me.Tab_Door.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Door.Size = New System.Drawing.Size(203, 304)
        Me.Tab_Door.TabIndex = 0
        Me.Tab_Door.Text = "车行通道"
        Me.Tab_Door.UseVisualStyleBackColor = True
        '
        'Tab_Blue
        '
        Me.Tab_Blue.Controls.Add(Me.Label19)
        Me.Tab_Blue.Controls.Add(Me.btnBlueIn)
        Me.Tab_Blue.Controls.Add(Me.lstBlueIn)
        Me.Tab_Blue.Controls.Add(Me.Label21)
        Me.Tab_Blue.Controls.Add(Me.btnBlueOut)
        Me.Tab_Blue.Controls.Add(Me.lstBlueOut)
        Me.Tab_Blue.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Blue.Name = "Tab_Blue"
        Me.Tab_Blue.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Blue.Size = New System.Drawing.Size(203, 304)
        Me.Tab_Blue.TabIndex = 1
        Me.Tab_Blue.Text = "蓝牙出入口"
        Me.Tab_Blue.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "入口"
        '
        'btnBlueIn
        '
        Me.btnBlueIn.Location = New System.Drawing.Point(160, 3)
        Me.btnBlueIn.Name = "btnBlueIn"
        Me.btnBlueIn.Size = New System.Drawing.Size(36, 23)
        Me.btnBlueIn.TabIndex = 0
        Me.btnBlueIn.Text = "..."
        Me.btnBlueIn.UseVisualStyleBackColor = True
        '
        'lstBlueIn
        '
        Me.lstBlueIn.CheckOnClick = True
        Me.lstBlueIn.FormattingEnabled = True
        Me.lstBlueIn.Location = New System.Drawing.Point(6, 29)
        Me.lstBlueIn.Name = "lstBlueIn"
        Me.lstBlueIn.Size = New System.Drawing.Size(190, 116)
        Me.lstBlueIn.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 158)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(29, 12)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "出口"
        '
        'btnBlueOut
        '
        Me.btnBlueOut.Location = New System.Drawing.Point(160, 153)
        Me.btnBlueOut.Name = "btnBlueOut"
        Me.btnBlueOut.Size = New System.Drawing.Size(36, 23)
        Me.btnBlueOut.TabIndex = 2
        Me.btnBlueOut.Text = "..."
        Me.btnBlueOut.UseVisualStyleBackColor = True
        '
        'lstBlueOut
        '
        Me.lstBlueOut.CheckOnClick = True
        Me.lstBlueOut.FormattingEnabled = True
        Me.lstBlueOut.Location = New System.Drawing.Point(6, 179)
        Me.lstBlueOut.Name = "lstBlueOut"
        Me.lstBlueOut.Size = New System.Drawing.Size(190, 116)
        Me.lstBlueOut.TabIndex = 3
        '
        'frm_OwnerCarAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(685, 380)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnUpload)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.dtpCardExpireDate)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.dtpCardExpireFrom)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.chkCheckExpire)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmbCardState)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtCardNo)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPersonalPhone)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbHouseFeeRatio)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCarPlaceNo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbCarBrandMinor)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbCarBrand)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbCarColor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbCarStyle)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCarNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDepartment)
        Me.Controls.Add(Me.Label20)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_OwnerCarAdd"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_OwnerCarAdd"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_Blue.ResumeLayout(False)
        Me.Tab_Blue.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDepartment As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCarNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbCarStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbCarColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbCarBrand As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbCarBrandMinor As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCarPlaceNo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbHouseFeeRatio As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPersonalPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCardNo As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbCardState As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkCheckExpire As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents dtpCardExpireFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dtpCardExpireDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_Door As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Blue As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnBlueIn As System.Windows.Forms.Button
    Friend WithEvents lstBlueIn As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnBlueOut As System.Windows.Forms.Button
    Friend WithEvents lstBlueOut As System.Windows.Forms.CheckedListBox
End Class
