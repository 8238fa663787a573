<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RealtimeMonitorControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.pnl_Big = New System.Windows.Forms.Panel()
        Me.txt_DateTime = New System.Windows.Forms.TextBox()
        Me.pic_Realtime = New System.Windows.Forms.PictureBox()
        Me.pic_FromFile = New System.Windows.Forms.PictureBox()
        Me.pnl_Big.SuspendLayout()
        CType(Me.pic_Realtime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_FromFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Big
        '
        Me.pnl_Big.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Big.Controls.Add(Me.txt_DateTime)
        Me.pnl_Big.Controls.Add(Me.pic_Realtime)
        Me.pnl_Big.Controls.Add(Me.pic_FromFile)
        Me.pnl_Big.Location = New System.Drawing.Point(5, 2)
        Me.pnl_Big.Name = "pnl_Big"
        Me.pnl_Big.Size = New System.Drawing.Size(990, 270)
        Me.pnl_Big.TabIndex = 0
        '
        'txt_DateTime
        '
        Me.txt_DateTime.BackColor = System.Drawing.Color.White
        Me.txt_DateTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_DateTime.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txt_DateTime.Location = New System.Drawing.Point(10, 5)
        Me.txt_DateTime.Multiline = True
        Me.txt_DateTime.Name = "txt_DateTime"
        Me.txt_DateTime.ReadOnly = True
        Me.txt_DateTime.Size = New System.Drawing.Size(270, 260)
        Me.txt_DateTime.TabIndex = 0
        '
        'pic_Realtime
        '
        Me.pic_Realtime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Realtime.Location = New System.Drawing.Point(290, 5)
        Me.pic_Realtime.Name = "pic_Realtime"
        Me.pic_Realtime.Size = New System.Drawing.Size(340, 260)
        Me.pic_Realtime.TabIndex = 1
        Me.pic_Realtime.TabStop = False
        '
        'pic_FromFile
        '
        Me.pic_FromFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_FromFile.Location = New System.Drawing.Point(640, 5)
        Me.pic_FromFile.Name = "pic_FromFile"
        Me.pic_FromFile.Size = New System.Drawing.Size(340, 260)
        Me.pic_FromFile.TabIndex = 2
        Me.pic_FromFile.TabStop = False
        '
        'RealtimeMonitorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnl_Big)
        Me.Name = "RealtimeMonitorControl"
        Me.Size = New System.Drawing.Size(1000, 274)
        Me.pnl_Big.ResumeLayout(False)
        Me.pnl_Big.PerformLayout()
        CType(Me.pic_Realtime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_FromFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Big As System.Windows.Forms.Panel
    Friend WithEvents txt_DateTime As System.Windows.Forms.TextBox
    Friend WithEvents pic_Realtime As System.Windows.Forms.PictureBox
    Friend WithEvents pic_FromFile As System.Windows.Forms.PictureBox

End Class
