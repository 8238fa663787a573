<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Text
    Inherits frm_Monitor_Image

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frm_Monitor_Text
        '
        Me.Name = "frm_Monitor_Text"
        Me.Tag = "403"
        Me.Text = "实时文字监控"
        Me.ResumeLayout(False)

    End Sub
End Class
