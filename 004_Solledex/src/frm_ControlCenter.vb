Imports TaldaLia
Imports TaldaLia.Request
Imports TaldaLia.Service

''' <summary>
''' 数据管理: the terminals, what the selected one reported when it connected, and commands to the
''' selected terminals that are on line. While it is open it also downloads the oldest logs and
''' sets the terminals' clocks at the intervals its two setting dialogs keep.
''' </summary>
Public Class frm_ControlCenter
    Implements Pool.IForm

    Private Sub frm_ControlCenter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialogs' events are shared, so they are detached again when the form closes.
        AddHandler frm_ControlCenter_AutoDownloadLogSetting.OnRefreshEvent, AddressOf ApplyAutoRun
        AddHandler frm_ControlCenter_AutoSyncDateTimeSetting.OnRefreshEvent, AddressOf ApplyAutoRun
        ApplyAutoRun()
    End Sub

    Private Sub frm_ControlCenter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler frm_ControlCenter_AutoDownloadLogSetting.OnRefreshEvent, AddressOf ApplyAutoRun
        RemoveHandler frm_ControlCenter_AutoSyncDateTimeSetting.OnRefreshEvent, AddressOf ApplyAutoRun
        Timer_AutoDownload.Stop()
        Timer_AutoSync.Stop()
    End Sub

    Private Sub TerminalListControl1_OnSelectionChangedEvent(ByVal Row As System.Windows.Forms.DataGridViewRow) Handles TerminalListControl1.OnSelectionChangedEvent
        TerminalInfoControl1.SetVaue(Terminal.GetTerminalEntity(CInt(Row.Cells("TerminalIDColumn").Value)))
    End Sub

    ''' <summary>
    ''' The selected terminals that are on line: terminal ID and channel.
    ''' </summary>
    Private Function SelectedTerminals() As Dictionary(Of Integer, String)
        Dim Dic As New Dictionary(Of Integer, String)
        For Each Row As DataGridViewRow In TerminalListControl1.SelectedRows
            Dim ChannelID As String = Convert.ToString(Row.Cells("ChannelIDColumn").Value)
            If Not String.IsNullOrEmpty(ChannelID) Then Dic(CInt(Row.Cells("TerminalIDColumn").Value)) = ChannelID
        Next
        Return Dic
    End Function

    ''' <summary>
    ''' Sends the request Make gives for each selected terminal on line and shows their progress.
    ''' </summary>
    Private Sub Execute(ByVal Make As System.Func(Of Integer, IRequest))
        Dim Lst As New List(Of ExecuteArgz)
        For Each T As KeyValuePair(Of Integer, String) In SelectedTerminals()
            Lst.Add(New ExecuteArgz(T.Value, Make(T.Key)))
        Next
        Execute(Lst)
    End Sub

    Private Sub Execute(ByVal Lst As List(Of ExecuteArgz))
        Try
            If Lst.Count = 0 Then
                MessageBox.Show("请选择在线的终端机", Me.Text)
                Exit Sub
            End If
            Executor.CreateForm(Lst).ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        TerminalListControl1.DoRefresh()
    End Sub

    ''' <summary>
    ''' AsyncExecuteControl saves the logs to DoorLog and tells the terminal they are kept.
    ''' </summary>
    Private Sub btn_DownloadLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DownloadLog.Click
        Execute(Function(Tid) New CommonRequest(Tid, Define.CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO))
    End Sub

    Private Sub btn_SyncDateTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SyncDateTime.Click
        Dim Terminals As Dictionary(Of Integer, String) = SelectedTerminals()
        If Terminals.Count = 0 Then
            MessageBox.Show("请选择在线的终端机", Me.Text)
            Exit Sub
        End If
        SyncDateTime(Terminals)
        MessageBox.Show("已发送校准时间", Me.Text)
    End Sub

    ''' <summary>
    ''' The keep-alive answer carries the PC's time, which the terminal takes for its clock; it
    ''' sends no reply to it.
    ''' </summary>
    Private Shared Sub SyncDateTime(ByVal Terminals As Dictionary(Of Integer, String))
        For Each T As KeyValuePair(Of Integer, String) In Terminals
            SendingQueue.Send(New ExecuteArgz(T.Value, New KeepAliveCheckRequest(T.Key)))
        Next
        Pool.Func.WriteLog("校准终端机时间", "TerminalID:" & String.Join(",", Terminals.Keys))
    End Sub

    Private Sub mnu_Door_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Door1.Click, mnu_Door2.Click, mnu_Door3.Click, mnu_Door4.Click
        Dim Door As Define.DoorNo = CInt(CType(sender, ToolStripItem).Tag)
        Execute(Function(Tid) New PulseOpenDoorRequest(Tid, Door))
        Pool.Func.WriteLog("手动开门", "门:" & Door & ",终端机编号:" & String.Join(",", SelectedTerminals.Keys))
    End Sub

    Private Sub btn_Reboot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Reboot.Click
        If MessageBox.Show("确定重启选中的终端机?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Execute(Function(Tid) New CommonRequest(Tid, Define.CommandType.RebootSystem))
    End Sub

    ''' <summary>
    ''' Every person whose card is in use, with the groups of the doors they may pass there, as
    ''' frm_OwnerBatchUpload sends them.
    ''' </summary>
    Private Sub btn_UploadPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UploadPerson.Click
        Try
            Dim Terminals As Dictionary(Of Integer, String).KeyCollection = SelectedTerminals().Keys
            Dim myLink As New FuncInst
            Dim Lst As New List(Of ExecuteArgz)
            For Each r As DataRow In Pool.DBCommon.GetDatatable("select * from Persons where CardState=1").Rows
                Dim o As New DBData.Owner With {.UserID = r("UserID"), .UserName = r("UserName").ToString, .CardNo = r("CardNo").ToString,
                    .CheckExpire = r("CheckExpire"), .CardExpireFrom = r("CardExpireFrom"), .CardExpireDate = r("CardExpireDate"),
                    .CardState = r("CardState"), .LiftGroup = r("LiftGroup"), .PersonalPassword = r("PersonalPassword").ToString}
                Lst.AddRange(DoorTreeControl.UploadRequests(o, Terminals, myLink))
            Next
            Execute(Lst)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The groups a terminal gets when it connects (one door each, all day).
    ''' </summary>
    Private Sub btn_UploadGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UploadGroup.Click
        Dim Terminals As Dictionary(Of Integer, String) = SelectedTerminals()
        If Terminals.Count = 0 Then
            MessageBox.Show("请选择在线的终端机", Me.Text)
            Exit Sub
        End If
        For Each Tid As Integer In Terminals.Keys
            Threading.ThreadPool.QueueUserWorkItem(AddressOf Terminal.SyncGroup, Terminal.GetTerminalEntity(Tid))
        Next
        MessageBox.Show("已发送群组", Me.Text)
    End Sub

    Private Sub btn_AutoDownloadSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AutoDownloadSetting.Click
        Dim frm As New frm_ControlCenter_AutoDownloadLogSetting
        frm.ShowDialog()
    End Sub

    Private Sub btn_AutoSyncSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AutoSyncSetting.Click
        Dim frm As New frm_ControlCenter_AutoSyncDateTimeSetting
        frm.ShowDialog()
    End Sub

#Region "自动执行"
    Private Sub ApplyAutoRun()
        SetTimer(Timer_AutoDownload, "AutoDownloadOldestNonRetrievedLogs")
        SetTimer(Timer_AutoSync, "AutoSyncTerminalDateTime")
    End Sub

    ''' <summary>
    ''' On when the setting is enabled, every Interval minutes.
    ''' </summary>
    Private Shared Sub SetTimer(ByVal Tm As System.Windows.Forms.Timer, ByVal Node As String)
        Dim Minutes As Integer = Val(Pool.Func.GetNodeValue(Node & "/Interval"))
        Tm.Stop()
        If Pool.Func.GetNodeValue(Node & "/IsEnabled") = "1" AndAlso Minutes > 0 Then
            Tm.Interval = Minutes * 60000
            Tm.Start()
        End If
    End Sub

    ''' <summary>
    ''' The terminals on line that a setting names: all of them, or only those of its list.
    ''' </summary>
    Private Shared Function AutoRunTerminals(ByVal Node As String) As Dictionary(Of Integer, String)
        Dim IDList As List(Of String) = Pool.Func.GetNodeChildrenValues(Node & "/TerminalList")
        Dim FromList As Boolean = Pool.Func.GetNodeValue(Node & "/IsFromSelectedTerminal") = "1"
        Dim Dic As New Dictionary(Of Integer, String)
        For Each Dr As DataRow In Terminal.Copy.Rows
            Dim ChannelID As String = Dr("ChannelID").ToString
            If String.IsNullOrEmpty(ChannelID) OrElse (FromList AndAlso Not IDList.Contains(Dr("TerminalID").ToString)) Then Continue For
            Dic(CInt(Dr("TerminalID"))) = ChannelID
        Next
        Return Dic
    End Function

    Private Sub Timer_AutoDownload_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_AutoDownload.Tick
        ' Skipped while another batch runs (frm_AsyncExecuteCommand sets Para.IsBuse).
        If Para.IsBuse Then Exit Sub
        Dim Lst As New List(Of ExecuteArgz)
        For Each T As KeyValuePair(Of Integer, String) In AutoRunTerminals("AutoDownloadOldestNonRetrievedLogs")
            Lst.Add(New ExecuteArgz(T.Value, New CommonRequest(T.Key, Define.CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO)))
        Next
        If Lst.Count = 0 Then Exit Sub
        ' In the background the progress window closes itself when every terminal has answered.
        Dim frm As New frm_AsyncExecuteCommand(Lst)
        frm.IsBackground = True
        frm.Text = "自动下载记录"
        frm.Show()
    End Sub

    Private Sub Timer_AutoSync_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_AutoSync.Tick
        SyncDateTime(AutoRunTerminals("AutoSyncTerminalDateTime"))
    End Sub
#End Region

    Public Sub SetRight(ByVal Smc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
            btn_AutoDownloadSetting.Enabled = False
            btn_AutoSyncSetting.Enabled = False
        End If
        If Not Smc.OperateTerminal Then
            btn_DownloadLog.Enabled = False
            btn_SyncDateTime.Enabled = False
            btn_OpenDoor.Enabled = False
            btn_Reboot.Enabled = False
            btn_UploadPerson.Enabled = False
            btn_UploadGroup.Enabled = False
        End If
    End Sub
End Class
