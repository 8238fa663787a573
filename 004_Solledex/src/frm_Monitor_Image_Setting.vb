' Edits the monitor image settings in a dialog. The constructor places two event selectors and an
' event-colour control in their tab and panel. On load, the colours come from the database and the
' other values come from the "MonitorImage" configuration, with defaults where a value is empty.
' OK writes everything back and closes with an OK result only if every write succeeds. ini must
' run before LoadConfig, because SelectedIndex needs the combo items to exist.
Imports Pool
Public Class frm_Monitor_Image_Setting

    ''' <summary>
    ''' Each selector's Value is filled in LoadConfig, and its ValueCollection is read back in the
    ''' OK handler.
    ''' </summary>
    Private WithEvents EventSelector_Alarm As New DortavoEventSelectorControl("")
    Private WithEvents EventSelector_Activated As New DortavoEventSelectorControl("")
    Private EventColorCtr As New DortavoEventColorControl

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        pnl_EventColor.Dock = DockStyle.Fill
        EventSelector_Alarm.Dock = DockStyle.Fill
        EventSelector_Activated.Dock = DockStyle.Fill
        EventColorCtr.Dock = DockStyle.Fill

        Tab_AlarmEvent.Controls.Add(EventSelector_Alarm)
        Tab_ActivatedEvent.Controls.Add(EventSelector_Activated)
        pnl_EventColor.Controls.Add(EventColorCtr)

    End Sub

    ''' <summary>
    ''' LoadConfig sits outside the Try, so the config values are still loaded even if ini or the
    ''' colour load fails.
    ''' </summary>
    Private Sub frm_System_Monitor_Setting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ini()
            EventColorCtr.EventColor = DBStore.LoadRealtimeImageEventColor()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        LoadConfig()
    End Sub

    ''' <summary>
    ''' The saved display mode is the item index, so this order fixes what a stored value means: 0
    ''' is the first entry. Reordering the items changes how existing configs are read.
    ''' </summary>
    Public Sub ini()
        cbo_Pic_Instance.Items.Clear()
        cbo_Pic_Instance.Items.Add("自动缩放")
        cbo_Pic_Instance.Items.Add("按比例缩放")
        cbo_Pic_Instance.Items.Add("不缩放")

        cbo_Pic_FromFile.Items.Clear()
        cbo_Pic_FromFile.Items.Add("自动缩放")
        cbo_Pic_FromFile.Items.Add("按比例缩放")
        cbo_Pic_FromFile.Items.Add("不缩放")
    End Sub

    Public Sub LoadConfig()
        Application.DoEvents()
        Dim s As String
        Try

            s = Func.GetNodeValue("MonitorImage/MaxRecord")

            If Not String.IsNullOrEmpty(s) Then
                ' There is no IsNumeric check here. A non-numeric or out-of-range value throws and
                ' skips every later setting in this Try.
                nup_Max_Record.Value = CInt(s)
            Else
                nup_Max_Record.Value = 10
            End If

            s = Func.GetNodeValue("MonitorImage/FromFileImageDisplayMode")
            If Not String.IsNullOrEmpty(s) Then
                ' A stored index outside 0 to 2 throws, which skips the remaining settings.
                cbo_Pic_FromFile.SelectedIndex = CInt(s)
            Else
                cbo_Pic_FromFile.SelectedIndex = 0
            End If

            s = Func.GetNodeValue("MonitorImage/CapturedImageDisplayMode")
            If Not String.IsNullOrEmpty(s) Then
                cbo_Pic_Instance.SelectedIndex = CInt(s)
            Else
                cbo_Pic_Instance.SelectedIndex = 0
            End If

            s = Func.GetNodeValue("MonitorImage/ImageDisplayWidth")
            ' A value such as "abc" falls back to 320 here instead of throwing.
            If Not String.IsNullOrEmpty(s) AndAlso IsNumeric(s) Then
                num_ImageWidth.Value = CInt(s)
            Else
                num_ImageWidth.Value = 320
            End If


            s = Func.GetNodeValue("MonitorImage/ImageDisplayHeight")
            If Not String.IsNullOrEmpty(s) AndAlso IsNumeric(s) Then
                num_ImageHeight.Value = CInt(s)
            Else
                num_ImageHeight.Value = 320
            End If

            EventSelector_Activated.Value = Func.GetNodeChildrenValues("MonitorImage/ActivatedEvent")
            EventSelector_Alarm.Value = Func.GetNodeChildrenValues("MonitorImage/AlarmEvent")

            ' Only the Text type selects the real-time radio button; every other type selects
            ' captured images. This matches the "0"/"1" written on OK.
            If Para.GetCapturedImageMonitorType() = Para.CapturedImageMonitorType.Text Then
                rad_MonitorRealTime.Checked = True
            Else
                rad_MonitorCapturedImage.Checked = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim List As New Dictionary(Of String, String)
        ' The numeric values are converted implicitly to strings for the dictionary.
        List.Add("MaxRecord", nup_Max_Record.Value)
        List.Add("FromFileImageDisplayMode", cbo_Pic_FromFile.SelectedIndex)
        List.Add("CapturedImageDisplayMode", cbo_Pic_Instance.SelectedIndex)
        List.Add("ImageDisplayWidth", num_ImageWidth.Value)
        List.Add("ImageDisplayHeight", num_ImageHeight.Value)

        ' "0" stands for real-time text monitoring and "1" for captured-image monitoring.
        List.Add("MonitorType", IIf(rad_MonitorRealTime.Checked, "0", "1"))

        Try
            ' The writes run in sequence. If a later one throws, the earlier ones stay written.
            Func.WriteConfig(List, "MonitorImage")

            '写入配置
            Dim Dic = EventSelector_Activated.ValueCollection
            Func.WriteConfigChildrenValue(Dic, "MonitorImage/ActivatedEvent")
            Dic = Nothing
            Dic = EventSelector_Alarm.ValueCollection
            Func.WriteConfigChildrenValue(Dic, "MonitorImage/AlarmEvent")

            '写入数据库
            Dim EventColorDic = EventColorCtr.EventColor
            DBStore.UpdateRealtimeImageEventColor(EventColorDic)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returning here keeps the dialog open after a failed save, so the user can retry or
            ' cancel.
            Return
        End Try


        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
End Class
