<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Door_Setting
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cmbInDoor = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabDoor = New System.Windows.Forms.TabPage()
        Me.cmbOutCar = New System.Windows.Forms.ComboBox()
        Me.cmbOutDoor = New System.Windows.Forms.ComboBox()
        Me.cmbInCar = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabCapture = New System.Windows.Forms.TabPage()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtCapturedImagePath = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabDoor.SuspendLayout()
        Me.TabCapture.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(297, 355)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmbInDoor
        '
        Me.cmbInDoor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInDoor.FormattingEnabled = True
        Me.cmbInDoor.Location = New System.Drawing.Point(45, 88)
        Me.cmbInDoor.Name = "cmbInDoor"
        Me.cmbInDoor.Size = New System.Drawing.Size(181, 20)
        Me.cmbInDoor.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "入口开门"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "设置门岗和通道的绑定关系"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabDoor)
        Me.TabControl1.Controls.Add(Me.TabCapture)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(536, 337)
        Me.TabControl1.TabIndex = 3
        '
        'TabDoor
        '
        Me.TabDoor.Controls.Add(Me.cmbOutCar)
        Me.TabDoor.Controls.Add(Me.cmbOutDoor)
        Me.TabDoor.Controls.Add(Me.cmbInCar)
        Me.TabDoor.Controls.Add(Me.Label5)
        Me.TabDoor.Controls.Add(Me.cmbInDoor)
        Me.TabDoor.Controls.Add(Me.Label3)
        Me.TabDoor.Controls.Add(Me.Label4)
        Me.TabDoor.Controls.Add(Me.Label2)
        Me.TabDoor.Controls.Add(Me.Label1)
        Me.TabDoor.Location = New System.Drawing.Point(4, 21)
        Me.TabDoor.Name = "TabDoor"
        Me.TabDoor.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDoor.Size = New System.Drawing.Size(528, 312)
        Me.TabDoor.TabIndex = 0
        Me.TabDoor.Text = "门岗和通道"
        Me.TabDoor.UseVisualStyleBackColor = True
        '
        'cmbOutCar
        '
        Me.cmbOutCar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutCar.FormattingEnabled = True
        Me.cmbOutCar.Location = New System.Drawing.Point(294, 165)
        Me.cmbOutCar.Name = "cmbOutCar"
        Me.cmbOutCar.Size = New System.Drawing.Size(181, 20)
        Me.cmbOutCar.TabIndex = 1
        '
        'cmbOutDoor
        '
        Me.cmbOutDoor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutDoor.FormattingEnabled = True
        Me.cmbOutDoor.Location = New System.Drawing.Point(294, 88)
        Me.cmbOutDoor.Name = "cmbOutDoor"
        Me.cmbOutDoor.Size = New System.Drawing.Size(181, 20)
        Me.cmbOutDoor.TabIndex = 1
        '
        'cmbInCar
        '
        Me.cmbInCar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInCar.FormattingEnabled = True
        Me.cmbInCar.Location = New System.Drawing.Point(45, 165)
        Me.cmbInCar.Name = "cmbInCar"
        Me.cmbInCar.Size = New System.Drawing.Size(181, 20)
        Me.cmbInCar.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(292, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "出口开闸"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(292, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "出口开门"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(43, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "入口开闸"
        '
        'TabCapture
        '
        Me.TabCapture.Controls.Add(Me.btnBrowse)
        Me.TabCapture.Controls.Add(Me.txtCapturedImagePath)
        Me.TabCapture.Controls.Add(Me.Label6)
        Me.TabCapture.Location = New System.Drawing.Point(4, 21)
        Me.TabCapture.Name = "TabCapture"
        Me.TabCapture.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCapture.Size = New System.Drawing.Size(528, 312)
        Me.TabCapture.TabIndex = 1
        Me.TabCapture.Text = "抓拍"
        Me.TabCapture.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(396, 56)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "浏览..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtCapturedImagePath
        '
        Me.txtCapturedImagePath.Location = New System.Drawing.Point(69, 56)
        Me.txtCapturedImagePath.Name = "txtCapturedImagePath"
        Me.txtCapturedImagePath.Size = New System.Drawing.Size(321, 21)
        Me.txtCapturedImagePath.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(67, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(149, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "抓拍的图片存储在以下目录"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(176, 355)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frm_Monitor_Door_Setting
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(564, 387)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Monitor_Door_Setting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "门岗设置"
        Me.TabControl1.ResumeLayout(False)
        Me.TabDoor.ResumeLayout(False)
        Me.TabDoor.PerformLayout()
        Me.TabCapture.ResumeLayout(False)
        Me.TabCapture.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmbInDoor As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabDoor As System.Windows.Forms.TabPage
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cmbOutCar As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOutDoor As System.Windows.Forms.ComboBox
    Friend WithEvents cmbInCar As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabCapture As System.Windows.Forms.TabPage
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtCapturedImagePath As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
