' Keeps terminal user lists in step with the Persons table, either on a fixed interval or at
' listed clock times. LoadData reads the saved setting and DoCheck arms a thread-pool timer whose
' callback ends in DoWork. DoWork asks each terminal for its user IDs, and OnUserIDList queues
' deletions for IDs that are not active in Persons. DoWork then adds a register-or-modify request
' for every active person on every terminal and runs the whole batch in a modal window. DoCheck is
' called again when each run ends, so the schedule re-arms itself; the shared ExecuteAtOnce
' triggers a run outside the schedule.
Imports System.Threading
Imports Solledex.DBData
Imports TaldaLia.Service
Imports TaldaLia.Entity
Imports TaldaLia.Request
Imports TaldaLia.Bin
Imports Pool
Public Class AutoSyncPersonControl
    ''' <summary>
    ''' Shared so the shared ExecuteAtOnce can reach instances; every constructed instance
    ''' subscribes until detached from its parent, so each one queues its own run.
    ''' </summary>
    Private Shared Event ExecuteNow()
    Public Sub New()
        InitializeComponent()
        AddHandler ExecuteNow, AddressOf OnExecuteNow
        AddHandler frm_Sync.OnRefresh, AddressOf LoadData
    End Sub

    Private myEn As DBData.PersonAutoSyncSetting = Nothing
    Private TimeList As List(Of DateTime) = New List(Of Date)
    Private myTimer As Timer = Nothing


    Private Sub LoadData()
        myEn = frm_Sync.GetAutoSyncSetting
        ' The setting holds minutes, and the timer needs milliseconds, so 5 becomes 300000.
        myEn.Interval = myEn.Interval * 60 * 1000
        TimeList.Clear()
        With myEn
            If .IsEnabled = True Then
                Select Case .Mode
                    Case DBData.PersonAutoSyncSetting.CheckMode.INTERVAL
                        If .Interval <= 0 Then
                            .IsEnabled = False
                            DisposeTimer()
                            Exit Sub
                        End If
                    Case DBData.PersonAutoSyncSetting.CheckMode.CLOCK
                        TimeList.Clear()
                        With myEn
                            For Each da As DateTime In myEn.TimeList
                                TimeList.Add(da)
                            Next
                            If TimeList.Count > 0 Then
                                '剔除重复时间
                                For i As Integer = TimeList.Count - 1 To 0 Step -1
                                    ' Stops before index 0 so TimeList(i - 1) never reads index
                                    ' -1.
                                    If i = 0 Then
                                        Exit For
                                    End If
                                    Dim d1 As DateTime = TimeList(i)
                                    Dim d2 As DateTime = TimeList(i - 1)
                                    If d1.Hour = d2.Hour AndAlso d1.Minute = d2.Minute Then
                                        TimeList.RemoveAt(i)
                                    End If
                                Next
                                '删除第一条与最后一条重复的
                                If TimeList.Count >= 2 Then
                                    Dim d1 As DateTime = TimeList(0)
                                    Dim d2 As DateTime = TimeList(TimeList.Count - 1)
                                    If d1.Hour = d2.Hour AndAlso d1.Minute = d2.Minute Then
                                        TimeList.RemoveAt(0)
                                    End If
                                End If
                            Else
                                ' No clock times means nothing can fire, so the schedule is turned
                                ' off.
                                .IsEnabled = False
                            End If
                        End With


                    Case Else

                End Select
            End If
        End With
        DoCheck()
    End Sub

    Private Sub DoCheck()
        ' The old timer is always dropped first, so each call builds a fresh one from the current
        ' setting.
        DisposeTimer()
        If IsNothing(myEn) = False AndAlso myEn.IsEnabled = True Then

            Select Case myEn.Mode
                Case DBData.PersonAutoSyncSetting.CheckMode.INTERVAL
                    If IsNothing(myTimer) = False Then
                        myTimer.Change(myEn.Interval, -1)
                    Else
                        ' A period of -1 makes this a one-shot timer; DoWork calls DoCheck when it
                        ' finishes, which starts the next interval.
                        myTimer = New Timer(New TimerCallback(AddressOf DoWork), Nothing, myEn.Interval, -1)
                    End If
                Case DBData.PersonAutoSyncSetting.CheckMode.CLOCK
                    If TimeList.Count > 0 Then
                        If IsNothing(myTimer) = False Then
                            myTimer.Change(60000, 50000)
                        Else
                            ' The first check is after 60 seconds, then every 50 seconds. Because
                            ' the period is under a minute, every clock minute gets at least one
                            ' check.
                            myTimer = New Timer(New TimerCallback(AddressOf IsTimeCome), Nothing, 60000, 50000)
                        End If
                    Else
                        DisposeTimer()
                    End If

                Case Else

            End Select
        Else

        End If
    End Sub

    Private Sub IsTimeCome(ByVal obj As Object)
        Try

            Dim tNow As DateTime = Now
            For Each da As DateTime In TimeList
                ' Only hour and minute are compared, so the date and seconds of the stored times
                ' do not matter.
                If da.Hour = tNow.Hour AndAlso da.Minute = tNow.Minute Then
                    DoWork(Nothing)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Func.WriteLog("AutoSyncPerson.IsTimeCome", ex.Message)
        End Try
    End Sub

    Private Sub DoWork(ByVal obj As Object)
        ' Checking and setting _IsRunning under the shared lock stops two instances, or a timer
        ' tick and ExecuteAtOnce, from both starting a run.
        SyncLock RunLock
            If Para.IsBuse Then
                WriteLog("Begin", "Busy,Skipped")
                ' A skipped run still re-arms the schedule, so the next tick can try again.
                DoCheck()
                Exit Sub
            ElseIf IsRunning Then
                WriteLog("Begin", "Busy,is running.Skipped")
                DoCheck()
                Exit Sub
            End If
            _IsRunning = True
        End SyncLock

        If IsNothing(myTimer) = False Then
            ' The timer is paused so that clock-mode ticks stop during a long run.
            myTimer.Change(-1, -1)
        End If
        Dim myCon As Common.DbConnection = Nothing
        Try
            _IsRunning = True
            myCon = DBFactory.CreateConnection
            myCon.Open()
            Dim myCmd As Common.DbCommand = myCon.CreateCommand
            myCmd.CommandTimeout = 3600
            Dim myDr As Common.DbDataReader

            Dim UserTable As DataTable = DBCommon.GetDatatable("select * from Persons where CardState=1")
            If UserTable.Rows.Count = 0 Then
                ' Exit Sub inside Try still runs Finally, which clears _IsRunning and calls
                ' DoCheck.
                Exit Sub
            End If
            UserIDList.Clear()
            EaList.Clear()
            For i As Integer = 0 To UserTable.Rows.Count - 1
                Dim Uid As UInteger = UserTable.Rows(i)("UserID")
                If UserIDList.Contains(Uid) = False Then
                    UserIDList.Add(Uid)
                End If
            Next


            ' The rows are removed from a copy, which leaves the shared Terminal table untouched.
            Dim dtTer As DataTable = Terminal.Copy
            If dtTer.Rows.Count = 0 Then
                Exit Sub
            End If
            For i As Integer = dtTer.Rows.Count - 1 To 0 Step -1
                Dim ChannelID As String = dtTer.Rows(i)("ChannelID")
                Dim TerminalID As Integer = dtTer.Rows(i)("TerminalID")
                If String.IsNullOrEmpty(ChannelID) Then
                    dtTer.Rows.RemoveAt(i)
                End If
            Next
            If dtTer.Rows.Count <= 0 Then
                Exit Sub
            End If
            TerTotalCount = dtTer.Rows.Count
            CurrentCount = 0
            ' KeepWait stays True until OnUserIDList has counted one reply per terminal or the
            ' wait below times out.
            KeepWait = True
            WriteLog("GetTerminalUserIDList", "Start")
            For i As Integer = dtTer.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = dtTer.Rows(i)
                Dim TerminalID As Integer = dr("TerminalID")
                Dim ChannelID As String = dr("ChannelID")
                Dim crq As New CommonRequest(TerminalID, TaldaLia.Define.CommandType.RetrievingUserIDList)
                Dim ea As New ExecuteArgz(ChannelID, crq)
                Dim eoc As New ExecuteOneCommand(ea)
                AddHandler eoc.OnExecuteArgzArrival, AddressOf OnUserIDList
                eoc.Send()
            Next
            Dim sw As Integer = 0
            While KeepWait
                Thread.Sleep(10)
                sw += 1
                ' 10000 sleeps of 10 ms cap the wait at about 100 seconds.
                If sw >= 10000 Then
                    Exit While
                End If
            End While
            SyncLock EaList
                ' This is cleared under the same lock OnUserIDList uses, so a late reply cannot
                ' add deletions while the list below is being filled.
                KeepWait = False
            End SyncLock

            Dim g As Para.GroupMode = Para.GetGroupMode
            Dim myLink As New FuncInst
            Dim FingerSize As Integer = 384
            Dim OverWrite As Boolean = True
            For Each dr As DataRow In dtTer.Rows
                Dim tid As Integer = dr("TerminalID")
                Dim ChannelID As String = dr("ChannelID")
                Dim tmtype As Para.ModelType = Terminal.GetModelType(tid)
                For Each dr2 As DataRow In UserTable.Rows
                    Dim uid As UInt32 = dr2("UserID") '用户标识符
                    Dim rq As New RegisterModifyUserDataRequest(tid)
                    With dr2
                        rq.UserID = .Item("UserID")
                        rq.OverWrite = OverWrite
                        rq.CardNo = .Item("CardNo")
                        If String.IsNullOrEmpty(rq.CardNo) = True Then
                            ' An empty card number is sent as "0".
                            rq.CardNo = "0"
                        End If
                        rq.EmployeeID = String.Empty
                        rq.UserName = .Item("UserName")
                        rq.CheckExpire = .Item("CheckExpire")
                        rq.ExpiredFrom = .Item("CardExpireFrom")
                        rq.ExpiredTo = .Item("CardExpireDate")
                        rq.EnabledStatus = .Item("CardState")
                        rq.UserType = TaldaLia.Define.UserType.NormalUser
                        Select Case tmtype
                            ' DortavoS3 takes its group from LiftGroup mapped per terminal; other
                            ' models get groups 1 to 4 looked up per user and terminal.
                            Case Para.ModelType.DortavoS3
                                rq.Group01 = .Item("LiftGroup")
                                rq.Group01 = myLink.GetTerminalGroupID(CType(rq, TaldaLia.IRequest).TerminalID, rq.Group01)
                            Case Else
                                rq.Group01 = myLink.GetGroupIDByUserID(rq.UserID, tid, 1)
                                rq.Group02 = myLink.GetGroupIDByUserID(rq.UserID, tid, 2)
                                rq.Group03 = myLink.GetGroupIDByUserID(rq.UserID, tid, 3)
                                rq.Group04 = myLink.GetGroupIDByUserID(rq.UserID, tid, 4)
                        End Select

                        rq.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level1
                        rq.PersonalPassword = .Item("PersonalPassword")
                        rq.FingerSize = FingerSize
                    End With
                    Dim ea As New ExecuteArgz(ChannelID, rq)
                    ' The batch grows by terminals × active persons: 3 terminals and 50 persons
                    ' add 150 requests after any deletions.
                    EaList.Add(ea)
                Next
            Next

            myDr = Nothing
            myCmd.Dispose()
            myCon.Dispose()
            myCon = Nothing
            If EaList.Count <= 0 Then
                Exit Sub
            End If
            Dim e As New frm_AsyncExecuteCommand(EaList)
            With e
                .IsBackground = True
                .Text = "人员自动同步"
                .Icon = PubDefine.ApplicationIcon
                .ShowIcon = True
                .ShowInTaskbar = True
                ' ShowDialog blocks this worker thread until the batch window closes, so
                ' _IsRunning stays True for the whole send.
                .ShowDialog()
            End With
            GC.Collect()
        Catch ex As Exception
            WriteLog("Error", ex.ToString)
        Finally
            ' Runs on success, failure and every early exit, so a failed run cannot block later
            ' ones.
            _IsRunning = False
            Try
                If IsNothing(myCon) = False Then
                    myCon.Dispose()
                    myCon = Nothing
                End If
            Catch ex As Exception

            End Try
            DoCheck()
        End Try

    End Sub
    ''' <summary>
    ''' Shared, so one run at a time is allowed across all instances.
    ''' </summary>
    Private Shared _IsRunning As Boolean = False
    Private Shared ReadOnly RunLock As New Object
    ''' <summary>
    ''' Active person IDs from the latest run. Terminal IDs missing from this list are queued for
    ''' deletion.
    ''' </summary>
    Private Shared UserIDList As List(Of UInt32) = New List(Of UInt32)
    Private KeepWait As Boolean = False
    Private EaList As New List(Of TaldaLia.Service.ExecuteArgz)
    Private TerTotalCount As Integer = 0
    ''' <summary>
    ''' Counts replies, failed ones included, so the wait ends once every terminal has answered.
    ''' </summary>
    Private CurrentCount As Integer = 0
    Private Sub OnUserIDList(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        ' Other command types can reach this handler; only user-ID list replies are counted.
        If Ea.CommandType <> TaldaLia.Define.CommandType.RetrievingUserIDList Then
            Exit Sub
        End If
        SyncLock EaList
            If KeepWait = False Then
                ' Replies after the wait has ended are dropped, so the batch list stays as built.
                Exit Sub
            End If
            Try
                CurrentCount += 1
                If Ea.IsCompleted = True Then
                    Dim uilEn As RetrievingUserIDListEntity = Ea.CallbackEntity
                    For Each Uid As UInteger In uilEn.Items
                        ' Example: a terminal holds 7, 9 and 12, and Persons has 7 and 12 active,
                        ' so only 9 gets a deletion request.
                        If UserIDList.Contains(Uid) = False Then
                            '删除不存在的用户
                            Dim dreq As New UserDeletionRequest(Ea.TerminalID, Uid)
                            Dim dea As New ExecuteArgz(Ea.ChannelID, dreq)
                            EaList.Add(dea)
                        End If
                    Next
                Else
                    WriteLog("GetTerminalUserIDList", "Error:" & Ea.ErrorMessage & ",TerminalID:" & Ea.TerminalID)
                End If
            Catch ex As Exception
            End Try

            ' With three terminals, the third reply clears KeepWait and ends the wait in DoWork
            ' early.
            If CurrentCount >= TerTotalCount Then
                KeepWait = False
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Attaching hooks OnRefresh and ExecuteNow and starts the schedule; detaching stops the timer and unhooks both.
    ''' </summary>
    Private Sub AutoSyncPersonControl_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If IsNothing(Me.Parent) = False Then
            ' Removing before adding keeps one subscription, even though the constructor has
            ' already added these handlers.
            RemoveHandler frm_Sync.OnRefresh, AddressOf LoadData
            AddHandler frm_Sync.OnRefresh, AddressOf LoadData
            RemoveHandler ExecuteNow, AddressOf OnExecuteNow
            AddHandler ExecuteNow, AddressOf OnExecuteNow
            ' Loads the setting and arms the timer each time the control gets a parent.
            LoadData()
        Else
            DoDispose()
        End If
    End Sub
    Private Sub DoDispose()

        If IsNothing(myTimer) = False Then
            myTimer.Dispose()
            myTimer = Nothing
        End If
        RemoveHandler frm_Sync.OnRefresh, AddressOf LoadData
        RemoveHandler ExecuteNow, AddressOf OnExecuteNow
    End Sub
    Private Sub DisposeTimer()

        If IsNothing(myTimer) = False Then
            myTimer.Dispose()
            myTimer = Nothing
        End If
    End Sub
    Public Shared Sub WriteLog(ByVal Action As String, ByVal Detail As String)
        ' Every entry is logged under the same prefix followed by the action name.
        Func.WriteLog("人员自动同步." & Action, Detail)
    End Sub
    Public Shared ReadOnly Property IsRunning() As Boolean
        Get
            Return _IsRunning
        End Get
    End Property
    Public Shared Sub ExecuteAtOnce()
        Try
            ' Every instance still subscribed gets the event. RunLock lets only one of the queued
            ' runs proceed; the others log and skip.
            RaiseEvent ExecuteNow()
        Catch ex As Exception
            WriteLog("ExecuteAtOnce", ex.Message)
        End Try
    End Sub
    Private Shared SyncDayDic As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
    Private Sub OnExecuteNow()
        Try
            ' The run goes on the thread pool, so the caller is not blocked by the modal batch
            ' window in DoWork.
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf DoWork), Nothing)
        Catch ex As Exception
            WriteLog("ExecuteAtOnce", ex.Message)
        End Try
    End Sub

End Class
