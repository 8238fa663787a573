<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SysPara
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnImportMac = New System.Windows.Forms.Button()
        Me.btnImportCard = New System.Windows.Forms.Button()
        Me.btnImportTempCard = New System.Windows.Forms.Button()
        Me.btnViewMac = New System.Windows.Forms.Button()
        Me.btnViewCard = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbPsnCardType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbCarCardType = New System.Windows.Forms.ComboBox()
        Me.btnSaveCardType = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnBlueIn = New System.Windows.Forms.Button()
        Me.btnBlueOut = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFile)
        Me.GroupBox1.Controls.Add(Me.btnBrowse)
        Me.GroupBox1.Controls.Add(Me.btnImportMac)
        Me.GroupBox1.Controls.Add(Me.btnImportCard)
        Me.GroupBox1.Controls.Add(Me.btnImportTempCard)
        Me.GroupBox1.Controls.Add(Me.btnViewMac)
        Me.GroupBox1.Controls.Add(Me.btnViewCard)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "授权文件"
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "文件"
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(52, 22)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(280, 21)
        Me.txtFile.TabIndex = 2
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(338, 21)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(70, 23)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "浏览..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnImportMac
        '
        Me.btnImportMac.Location = New System.Drawing.Point(16, 56)
        Me.btnImportMac.Name = "btnImportMac"
        Me.btnImportMac.Size = New System.Drawing.Size(125, 23)
        Me.btnImportMac.TabIndex = 4
        Me.btnImportMac.Text = "导入控制器授权"
        Me.btnImportMac.UseVisualStyleBackColor = True
        '
        'btnImportCard
        '
        Me.btnImportCard.Location = New System.Drawing.Point(147, 56)
        Me.btnImportCard.Name = "btnImportCard"
        Me.btnImportCard.Size = New System.Drawing.Size(125, 23)
        Me.btnImportCard.TabIndex = 5
        Me.btnImportCard.Text = "导入卡号授权"
        Me.btnImportCard.UseVisualStyleBackColor = True
        '
        'btnImportTempCard
        '
        Me.btnImportTempCard.Location = New System.Drawing.Point(278, 56)
        Me.btnImportTempCard.Name = "btnImportTempCard"
        Me.btnImportTempCard.Size = New System.Drawing.Size(130, 23)
        Me.btnImportTempCard.TabIndex = 6
        Me.btnImportTempCard.Text = "导入临时卡参数"
        Me.btnImportTempCard.UseVisualStyleBackColor = True
        '
        'btnViewMac
        '
        Me.btnViewMac.Location = New System.Drawing.Point(16, 92)
        Me.btnViewMac.Name = "btnViewMac"
        Me.btnViewMac.Size = New System.Drawing.Size(125, 23)
        Me.btnViewMac.TabIndex = 7
        Me.btnViewMac.Text = "查看控制器列表"
        Me.btnViewMac.UseVisualStyleBackColor = True
        '
        'btnViewCard
        '
        Me.btnViewCard.Location = New System.Drawing.Point(147, 92)
        Me.btnViewCard.Name = "btnViewCard"
        Me.btnViewCard.Size = New System.Drawing.Size(125, 23)
        Me.btnViewCard.TabIndex = 8
        Me.btnViewCard.Text = "查看卡号列表"
        Me.btnViewCard.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cmbPsnCardType)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cmbCarCardType)
        Me.GroupBox2.Controls.Add(Me.btnSaveCardType)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 150)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 60)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.Text = "卡片类型"
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "人员卡"
        '
        'cmbPsnCardType
        '
        Me.cmbPsnCardType.Items.AddRange(New Object() {"IC卡", "蓝牙卡"})
        Me.cmbPsnCardType.Location = New System.Drawing.Point(62, 23)
        Me.cmbPsnCardType.Name = "cmbPsnCardType"
        Me.cmbPsnCardType.Size = New System.Drawing.Size(90, 20)
        Me.cmbPsnCardType.TabIndex = 11
        Me.cmbPsnCardType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPsnCardType.FormattingEnabled = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(170, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "车辆卡"
        '
        'cmbCarCardType
        '
        Me.cmbCarCardType.Items.AddRange(New Object() {"IC卡", "蓝牙卡"})
        Me.cmbCarCardType.Location = New System.Drawing.Point(216, 23)
        Me.cmbCarCardType.Name = "cmbCarCardType"
        Me.cmbCarCardType.Size = New System.Drawing.Size(90, 20)
        Me.cmbCarCardType.TabIndex = 13
        Me.cmbCarCardType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCarCardType.FormattingEnabled = True
        '
        'btnSaveCardType
        '
        Me.btnSaveCardType.Location = New System.Drawing.Point(333, 22)
        Me.btnSaveCardType.Name = "btnSaveCardType"
        Me.btnSaveCardType.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveCardType.TabIndex = 14
        Me.btnSaveCardType.Text = "保存"
        Me.btnSaveCardType.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnBlueIn)
        Me.GroupBox3.Controls.Add(Me.btnBlueOut)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 218)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(420, 60)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.Text = "蓝牙一体机"
        Me.GroupBox3.TabStop = False
        '
        'btnBlueIn
        '
        Me.btnBlueIn.Location = New System.Drawing.Point(16, 22)
        Me.btnBlueIn.Name = "btnBlueIn"
        Me.btnBlueIn.Size = New System.Drawing.Size(125, 23)
        Me.btnBlueIn.TabIndex = 16
        Me.btnBlueIn.Text = "入口名称"
        Me.btnBlueIn.UseVisualStyleBackColor = True
        '
        'btnBlueOut
        '
        Me.btnBlueOut.Location = New System.Drawing.Point(147, 22)
        Me.btnBlueOut.Name = "btnBlueOut"
        Me.btnBlueOut.Size = New System.Drawing.Size(125, 23)
        Me.btnBlueOut.TabIndex = 17
        Me.btnBlueOut.Text = "出口名称"
        Me.btnBlueOut.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(347, 290)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(85, 23)
        Me.btnClose.TabIndex = 18
        Me.btnClose.Text = "关闭"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frm_SysPara
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 325)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_SysPara"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "系统参数"
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnImportMac As System.Windows.Forms.Button
    Friend WithEvents btnImportCard As System.Windows.Forms.Button
    Friend WithEvents btnImportTempCard As System.Windows.Forms.Button
    Friend WithEvents btnViewMac As System.Windows.Forms.Button
    Friend WithEvents btnViewCard As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbPsnCardType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbCarCardType As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveCardType As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBlueIn As System.Windows.Forms.Button
    Friend WithEvents btnBlueOut As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
