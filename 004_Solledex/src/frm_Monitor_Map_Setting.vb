' Edits the monitor map display settings kept in config nodes under "MonitorMap/". The constructor
' docks two event selector controls into their tabs, and Load calls LoadData, which fills the
' animation list through ini and then copies each stored value into its control. btn_OK_Click
' validates the animation time, writes every control back to config, and closes the form with
' DialogResult OK. Any exception in loading or saving is shown in a message box and the form stays
' open.
Imports Solledex.Pool

Public Class frm_Monitor_Map_Setting
    Private WithEvents EventSelector_Alarm As New DortavoEventSelectorControl("")
    Private WithEvents EventSelector_Activated As New DortavoEventSelectorControl("")


    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        EventSelector_Activated.Dock = DockStyle.Fill
        ' The selectors can only be added after InitializeComponent, because the tab pages do not
        ' exist before it runs.
        Tab_ActivatedEvent.Controls.Add(EventSelector_Activated)

        EventSelector_Alarm.Dock = DockStyle.Fill
        Tab_AlarmEvent.Controls.Add(EventSelector_Alarm)
    End Sub


    Private Sub frm_Monitor_Map_Setting_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call LoadData()
    End Sub

    Public Sub ini()

        ' Clearing first stops repeated LoadData calls from duplicating items. The item order sets
        ' the index saved as DoorIconAnimationType, which is 0, 1 or 2.
        cbo_AnimationType.Items.Clear()
        cbo_AnimationType.Items.Add("闪烁")
        cbo_AnimationType.Items.Add("变大变小")
        cbo_AnimationType.Items.Add("颜色变亮")
    End Sub
    Public Sub LoadData()
        System.Windows.Forms.Application.DoEvents()

        Try
            ' ini must run before cbo_AnimationType.SelectedIndex is set, or the index would point
            ' past an empty list.
            Call ini()

            txt_AnimationTime.Text = Func.GetNodeValue("MonitorMap/DoorIconAnimationTime")

            Dim Size As String = Func.GetNodeValue("MonitorMap/DoorIconSizeMode")
            If Not String.IsNullOrEmpty(Size) Then
                ' The stored text is the index saved by btn_OK and is converted to Integer on
                ' assignment. A missing value falls back to index 1.
                cbo_DoorIconSizeMode.SelectedIndex = Size
            Else
                cbo_DoorIconSizeMode.SelectedIndex = 1
            End If
            Dim t As String = Func.GetNodeValue("MonitorMap/DoorIconAnimationType")
            ' Any other value, including an empty one, selects index 0.
            If t = "2" Then
                cbo_AnimationType.SelectedIndex = 2
            ElseIf t = "1" Then
                cbo_AnimationType.SelectedIndex = 1
            Else
                cbo_AnimationType.SelectedIndex = 0
            End If

            ' Only the exact text "1" checks the box.
            chk_ShowInOutDetail.Checked = IIf(Func.GetNodeValue("MonitorMap/ShowInOutDetail") = "1", True, False)

            EventSelector_Activated.Value = Func.GetNodeChildrenValues("MonitorMap/ActivatedEvent")
            EventSelector_Alarm.Value = Func.GetNodeChildrenValues("MonitorMap/AlarmEvent")

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        Try
            ' If the field is empty, not numeric, or outside 1 to 20000, nothing is saved and the
            ' form stays open.
            If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_AnimationTime, 1, 20000) Then Exit Sub

            Func.WriteConfig("MonitorMap/DoorIconSizeMode", cbo_DoorIconSizeMode.SelectedIndex)
            Func.WriteConfig("MonitorMap/ShowInOutDetail", IIf(chk_ShowInOutDetail.Checked, "1", "0"))
            Func.WriteConfig("MonitorMap/DoorIconAnimationType", cbo_AnimationType.SelectedIndex)

            Func.WriteConfig("MonitorMap/DoorIconAnimationTime", txt_AnimationTime.Text.Trim)

            ' Each selector's collection is written as child nodes, which LoadData reads back with
            ' GetNodeChildrenValues.
            Dim eventCollection As Dictionary(Of String, String) = EventSelector_Activated.ValueCollection
            Func.WriteConfigChildrenValue(eventCollection, "MonitorMap/ActivatedEvent")
            eventCollection = Nothing

            eventCollection = EventSelector_Alarm.ValueCollection
            Func.WriteConfigChildrenValue(eventCollection, "MonitorMap/AlarmEvent")

            ' DialogResult is set only after every write has succeeded.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btn_SelectEvent_Click(sender As System.Object, e As System.EventArgs)
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub chk_ShowInOutDetail_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_ShowInOutDetail.CheckedChanged
        ' This also fires when LoadData changes Checked, so the special-event group follows the
        ' loaded setting.
        grp_SpecialEvent.Enabled = chk_ShowInOutDetail.Checked
    End Sub

    Private Sub btn_SelectEvent_InOutInfo_Click(sender As System.Object, e As System.EventArgs) Handles btn_SelectEvent_InOutInfo.Click
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
