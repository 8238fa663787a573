<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DoorStatusChanges
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TerminalIDTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DoorIDTextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TerminalNameTextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.DoorNameTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DoorStatusTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DateTimeTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TerminalIDTextBox
        '
        Me.TerminalIDTextBox.Location = New System.Drawing.Point(160, 136)
        Me.TerminalIDTextBox.Name = "TerminalIDTextBox"
        Me.TerminalIDTextBox.ReadOnly = True
        Me.TerminalIDTextBox.Size = New System.Drawing.Size(224, 23)
        Me.TerminalIDTextBox.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 17)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Terminal ID :"
        '
        'DoorIDTextBox
        '
        Me.DoorIDTextBox.Location = New System.Drawing.Point(160, 96)
        Me.DoorIDTextBox.Name = "DoorIDTextBox"
        Me.DoorIDTextBox.ReadOnly = True
        Me.DoorIDTextBox.Size = New System.Drawing.Size(224, 23)
        Me.DoorIDTextBox.TabIndex = 54
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 17)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Door ID :"
        '
        'TerminalNameTextBox
        '
        Me.TerminalNameTextBox.Location = New System.Drawing.Point(160, 64)
        Me.TerminalNameTextBox.Name = "TerminalNameTextBox"
        Me.TerminalNameTextBox.ReadOnly = True
        Me.TerminalNameTextBox.Size = New System.Drawing.Size(224, 23)
        Me.TerminalNameTextBox.TabIndex = 52
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 17)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "Terminal Name :"
        '
        'DoorNameTextBox
        '
        Me.DoorNameTextBox.Location = New System.Drawing.Point(160, 32)
        Me.DoorNameTextBox.Name = "DoorNameTextBox"
        Me.DoorNameTextBox.ReadOnly = True
        Me.DoorNameTextBox.Size = New System.Drawing.Size(224, 23)
        Me.DoorNameTextBox.TabIndex = 50
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 17)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Door Name :"
        '
        'DoorStatusTextBox
        '
        Me.DoorStatusTextBox.Location = New System.Drawing.Point(160, 168)
        Me.DoorStatusTextBox.Name = "DoorStatusTextBox"
        Me.DoorStatusTextBox.ReadOnly = True
        Me.DoorStatusTextBox.Size = New System.Drawing.Size(224, 23)
        Me.DoorStatusTextBox.TabIndex = 59
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 17)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Door Status :"
        '
        'DateTimeTextBox
        '
        Me.DateTimeTextBox.Location = New System.Drawing.Point(160, 200)
        Me.DateTimeTextBox.Name = "DateTimeTextBox"
        Me.DateTimeTextBox.ReadOnly = True
        Me.DateTimeTextBox.Size = New System.Drawing.Size(224, 23)
        Me.DateTimeTextBox.TabIndex = 61
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 17)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Date Time :"
        '
        'DoorStatusChanges
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 237)
        Me.Controls.Add(Me.DateTimeTextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DoorStatusTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TerminalIDTextBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DoorIDTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TerminalNameTextBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.DoorNameTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Name = "DoorStatusChanges"
        Me.Text = "Door Status Changed"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TerminalIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DoorIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TerminalNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DoorNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DoorStatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTimeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
