<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TerminalAndDoor
    Inherits System.Windows.Forms.Form
    Implements Pool.IForm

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

    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents MenuOwner As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnModifyUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDeleteUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnRefreshUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabTerminal As System.Windows.Forms.TabPage
    Friend WithEvents txtTerminalNote As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTerminalName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTerminalID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents MenuCar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnModifyCar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDeleteCar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnRefreshCar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddDoor As System.Windows.Forms.Button
    Friend WithEvents btnAddTerminal As System.Windows.Forms.Button
    Friend WithEvents TabDoor As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDoorID As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveDoor As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDoorName As System.Windows.Forms.TextBox
    Friend WithEvents cmbDoorIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDoorType As System.Windows.Forms.ComboBox
    Friend WithEvents txtIPOut As System.Windows.Forms.TextBox
    Friend WithEvents txtIPIN As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnUpdateTerminal As System.Windows.Forms.Button
    Friend WithEvents txt_DortavoDNS As System.Windows.Forms.TextBox
    Friend WithEvents txt_DortavoGateway As System.Windows.Forms.TextBox
    Friend WithEvents lbl_IPAddress As System.Windows.Forms.Label
    Friend WithEvents txt_WebManagementPort As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AntiPassBack As System.Windows.Forms.Label
    Friend WithEvents txt_NextDortavoIP As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SoftIP As System.Windows.Forms.Label
    Friend WithEvents txt_DortavoSubnetMask As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SubnetMask As System.Windows.Forms.Label
    Friend WithEvents txt_SoftIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AntiDuress As System.Windows.Forms.Label
    Friend WithEvents txt_AntiDuress_Password As System.Windows.Forms.TextBox
    Friend WithEvents lbl_DNS As System.Windows.Forms.Label
    Friend WithEvents cbo_AntiPassBack As System.Windows.Forms.ComboBox
    Friend WithEvents txt_DortavoIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Gateway As System.Windows.Forms.Label
    Friend WithEvents lbl_WebManagementPort As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiDuress_Password As System.Windows.Forms.Label
    Friend WithEvents lbl_NextDortavoIP As System.Windows.Forms.Label
    Friend WithEvents txt_ListenPort As System.Windows.Forms.TextBox
    Friend WithEvents txt_AntiPassBack_Time As System.Windows.Forms.TextBox
    Friend WithEvents cbo_AntiDuress As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_AntiPassBack_Time As System.Windows.Forms.Label
    Friend WithEvents lbl_SoftPort As System.Windows.Forms.Label
    Friend WithEvents lblTerminalMessage As System.Windows.Forms.Label
    Friend WithEvents cbo_FirstSpecifiedCardINTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_CardAndAdminPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_MultiCardAndAdminPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_FirstCardIn_TZ As System.Windows.Forms.Label
    Friend WithEvents cbo_MultipleBadgeTimeZoneIndex_Type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_AdminPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_MultiCardAndPersonalPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardAndAdminPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_MultiCard_TZ As System.Windows.Forms.Label
    Friend WithEvents cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents btnUpdateDoor As System.Windows.Forms.Button
    Friend WithEvents nup_DoorOpenDelayTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents nup_LockReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_DoorCloseDelayTime As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorSensorMode As System.Windows.Forms.Label
    Friend WithEvents cbo_DoorSensorMode As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_EntryLogRecordable As System.Windows.Forms.Label
    Friend WithEvents cbo_AccessLogRecord As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_DoorOpenDelayTime As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorOpenDelayTime_Unit As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorCloseDelayTime_Unit As System.Windows.Forms.Label
    Friend WithEvents cbo_DualInterlockingChecking As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_DualInterLock As System.Windows.Forms.Label
    Friend WithEvents lbl_RemoteControlNeeded As System.Windows.Forms.Label
    Friend WithEvents cbo_RemoteGrantNeeded As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded As System.Windows.Forms.ComboBox
    Friend WithEvents nup_AntiPassBackOutLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbo_CardAndPersonalPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardOrCommonPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents nup_AntiPassBackINLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_Password_TZ As System.Windows.Forms.Label
    Friend WithEvents cbo_CommonPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ExitButton_TZ As System.Windows.Forms.Label
    Friend WithEvents cbo_LockReleaseTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_CardAndPersonalPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_LockRelease_TZ As System.Windows.Forms.Label
    Friend WithEvents cbo_CardOnlyTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_ExitButtonTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_CardOrPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_Card_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiPassBack_Level As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiPassBack_Level_In As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiPassBack_Level_Out As System.Windows.Forms.Label
    Friend WithEvents lbl_LockRelease_TZ_FirstCard As System.Windows.Forms.Label
    Friend WithEvents lblDoorMessage As System.Windows.Forms.Label
    Friend WithEvents btnSaveTerminal As System.Windows.Forms.Button
    Friend WithEvents btnDeleteDoor As System.Windows.Forms.Button
    Friend WithEvents btnDeleteTerminal As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents radIN As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents radOut As System.Windows.Forms.RadioButton

    Private DepCtr As DepartmentTreeControl
End Class
