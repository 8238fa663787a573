''' <summary>
''' Settings of the automatic upload of persons to the terminals (AutoSyncPersonControl), kept in
''' the settings file under AutoSyncPerson: every few minutes, or at the listed times of day.
''' </summary>
Public Class frm_Sync

    ''' <summary>
    ''' Shared, so AutoSyncPersonControl attaches to the class rather than to a dialog instance.
    ''' </summary>
    Public Shared Event OnRefresh()

    Private Sub frm_Sync_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Public Sub LoadData()
        Try
            Dim En As DBData.PersonAutoSyncSetting = GetAutoSyncSetting()
            chkIsEnabled.Checked = En.IsEnabled
            radInterval.Checked = En.Mode = DBData.PersonAutoSyncSetting.CheckMode.INTERVAL
            radClock.Checked = En.Mode = DBData.PersonAutoSyncSetting.CheckMode.CLOCK
            ' A missing interval is shown as 60 minutes.
            txtInterval.Text = CStr(IIf(En.Interval > 0, En.Interval, 60))
            lstTime.Items.Clear()
            For Each d As DateTime In En.TimeList
                lstTime.Items.Add(d.ToString("HH:mm"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only "1" enables the sync and selects the clock mode. Interval is in minutes (0 when missing
    ''' or not a number); each time of day is today's date at that hour and minute.
    ''' </summary>
    Public Shared Function GetAutoSyncSetting() As DBData.PersonAutoSyncSetting
        Dim En As New DBData.PersonAutoSyncSetting
        With En
            .IsEnabled = Func.GetNodeValue("AutoSyncPerson/IsEnabled") = "1"
            If Func.GetNodeValue("AutoSyncPerson/Mode") = "1" Then .Mode = DBData.PersonAutoSyncSetting.CheckMode.CLOCK
            Dim v As String = Func.GetNodeValue("AutoSyncPerson/Interval")
            If IsNumeric(v) Then .Interval = CInt(v)
            For Each s As String In Func.GetNodeChildrenValues("AutoSyncPerson/TimeList")
                Dim d As DateTime
                If DateTime.TryParseExact(s, "HH:mm", Nothing, Globalization.DateTimeStyles.None, d) Then .TimeList.Add(d)
            Next
        End With
        Return En
    End Function

    Private Sub btnAddTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTime.Click
        Dim s As String = dtpTime.Value.ToString("HH:mm")
        If lstTime.Items.Contains(s) Then lstTime.SelectedItem = s : Return
        lstTime.Items.Add(s)
    End Sub

    Private Sub btnDeleteTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTime.Click
        If lstTime.SelectedIndex < 0 Then MessageBox.Show("请选择列表中要删除的时间") : Return
        lstTime.Items.RemoveAt(lstTime.SelectedIndex)
    End Sub

    Private Sub btnExecuteNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecuteNow.Click
        ' Returns at once; the running AutoSyncPersonControl uploads in the background.
        AutoSyncPersonControl.ExecuteAtOnce()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' At most a week, so the interval in milliseconds stays within an Integer.
            If radInterval.Checked AndAlso Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtInterval, 1, 10080) Then Return
            If radClock.Checked AndAlso lstTime.Items.Count = 0 Then MessageBox.Show("请添加同步时间") : Return

            Func.WriteConfig("AutoSyncPerson/IsEnabled", CStr(IIf(chkIsEnabled.Checked, "1", "0")))
            Func.WriteConfig("AutoSyncPerson/Mode", CStr(IIf(radClock.Checked, "1", "0")))
            If radInterval.Checked Then Func.WriteConfig("AutoSyncPerson/Interval", txtInterval.Text.Trim)
            ' Keys are Time0, Time1, ... in list order.
            Dim Store As New Dictionary(Of String, String)
            For i As Integer = 0 To lstTime.Items.Count - 1
                Store.Add("Time" & i.ToString, CStr(lstTime.Items(i)))
            Next
            Func.WriteConfigChildrenValue(Store, "AutoSyncPerson/TimeList")
            Func.WriteLog("人员自动同步.设置", CStr(IIf(chkIsEnabled.Checked, "启用", "停用")))

            ' Raised after all writes so the running sync reloads the saved values.
            RaiseEvent OnRefresh()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub radInterval_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radInterval.CheckedChanged
        pnlInterval.Enabled = radInterval.Checked
        pnlClock.Enabled = Not radInterval.Checked
    End Sub
End Class
