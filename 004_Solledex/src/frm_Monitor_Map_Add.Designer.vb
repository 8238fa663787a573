<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Map_Add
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
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.txt_Name = New System.Windows.Forms.TextBox()
        Me.lbl_Note = New System.Windows.Forms.Label()
        Me.txt_Note = New System.Windows.Forms.TextBox()
        Me.btn_Image = New System.Windows.Forms.Button()
        Me.lst_Door = New System.Windows.Forms.CheckedListBox()
        Me.pnl_Map = New System.Windows.Forms.Panel()
        Me.pic_Image = New System.Windows.Forms.PictureBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.pnl_Map.SuspendLayout()
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.Location = New System.Drawing.Point(12, 15)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = "地图名称"
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(71, 12)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(150, 21)
        Me.txt_Name.TabIndex = 1
        '
        'lbl_Note
        '
        Me.lbl_Note.AutoSize = True
        Me.lbl_Note.Location = New System.Drawing.Point(240, 15)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(29, 12)
        Me.lbl_Note.TabIndex = 2
        Me.lbl_Note.Text = "备注"
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(275, 12)
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(250, 21)
        Me.txt_Note.TabIndex = 3
        '
        'btn_Image
        '
        Me.btn_Image.Location = New System.Drawing.Point(545, 11)
        Me.btn_Image.Name = "btn_Image"
        Me.btn_Image.Size = New System.Drawing.Size(75, 23)
        Me.btn_Image.TabIndex = 4
        Me.btn_Image.Text = "选择图片"
        Me.btn_Image.UseVisualStyleBackColor = True
        '
        'lst_Door
        '
        Me.lst_Door.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lst_Door.CheckOnClick = True
        Me.lst_Door.Location = New System.Drawing.Point(12, 45)
        Me.lst_Door.Name = "lst_Door"
        Me.lst_Door.Size = New System.Drawing.Size(150, 356)
        Me.lst_Door.TabIndex = 5
        '
        'pnl_Map
        '
        Me.pnl_Map.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_Map.AutoScroll = True
        Me.pnl_Map.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Map.Controls.Add(Me.pic_Image)
        Me.pnl_Map.Location = New System.Drawing.Point(170, 45)
        Me.pnl_Map.Name = "pnl_Map"
        Me.pnl_Map.Size = New System.Drawing.Size(530, 356)
        Me.pnl_Map.TabIndex = 6
        '
        'pic_Image
        '
        Me.pic_Image.Location = New System.Drawing.Point(0, 0)
        Me.pic_Image.Name = "pic_Image"
        Me.pic_Image.Size = New System.Drawing.Size(100, 100)
        Me.pic_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_Image.TabIndex = 0
        Me.pic_Image.TabStop = False
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.Location = New System.Drawing.Point(544, 412)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 7
        Me.btn_OK.Text = "确定"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.Location = New System.Drawing.Point(625, 412)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 8
        Me.btn_Cancel.Text = "取消"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_Monitor_Map_Add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 447)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.pnl_Map)
        Me.Controls.Add(Me.lst_Door)
        Me.Controls.Add(Me.btn_Image)
        Me.Controls.Add(Me.txt_Note)
        Me.Controls.Add(Me.lbl_Note)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.lbl_Name)
        Me.MinimizeBox = False
        Me.Name = "frm_Monitor_Map_Add"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "电子地图"
        Me.pnl_Map.ResumeLayout(False)
        Me.pnl_Map.PerformLayout()
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents btn_Image As System.Windows.Forms.Button
    Friend WithEvents lst_Door As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnl_Map As System.Windows.Forms.Panel
    Friend WithEvents pic_Image As System.Windows.Forms.PictureBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
