' Watches realtime door-log events and, on two one-minute timers, finds houses and car places
' whose fees have lapsed or are about to lapse, then hands them to a send form over SMS or email.
' The constructor picks the channel from TypeOfLog, subscribes to that settings form's
' SettingChanged, and applies the current settings through OnRefresh. OnRefresh uses DoStart or
' DoDispose to attach or detach the event handler and timers. Each timer tick runs only at the
' configured hour and minute, rebuilds the tmp tables with RefreshTable, queries candidates and
' passes them to Send, which shows frmSendSMS on the UI thread. Both checks share the IsRunning
' flag: a check that finds it set logs and skips.
Imports Solledex.DBData
Imports Solledex.DBData.SMSLog
Imports Pool.SMSCenter
Imports Pool.MailCenter
Imports System.Threading



Partial Public Class AutoSMSControl
    ''' <summary>
    ''' Mirrors the last applied settings; every callback returns at once when it is False, so a
    ''' tick already queued after disabling does nothing.
    ''' </summary>
    Public IsEnabled As Boolean = False
    ''' <summary>
    ''' Settings last passed to OnRefresh, replaced as a whole on each refresh and read by all
    ''' callbacks.
    ''' </summary>
    Private myEn As EmailSetting = Nothing
    ''' <summary>
    ''' Exists only while IsEnableOweFeeNotify is set, otherwise Nothing; PreOweTimer follows the
    ''' same rule for the pre-expiry flag.
    ''' </summary>
    Dim OweTimer As System.Threading.Timer = Nothing
    Dim PreOweTimer As System.Threading.Timer = Nothing
    ''' <summary>
    ''' Tick period in milliseconds (one minute); since the checks compare only hour and minute,
    ''' this period gives each check about one matching tick per day.
    ''' </summary>
    Private ReadOnly CheckInterval As Integer = 60000
    ''' <summary>
    ''' Shared by OweCheck and PreOweCheck, which run on thread-pool threads; set while a check is
    ''' querying and sending.
    ''' </summary>
    Private IsRunning As Boolean = False
    ''' <summary>
    ''' Selects the channel; CInt(myT) is also written into the queries as the LogType filter.
    ''' </summary>
    Dim myT As TypeOfLog = TypeOfLog.SMS

    Dim sTitle As String = String.Empty

    Public Sub New(ByVal T As TypeOfLog)
        MyBase.New()
        InitializeComponent()
        ' Subscribing and then applying the form's current data starts the control in its
        ' configured state without waiting for a change.
        myT = T
        Select Case T
            Case TypeOfLog.SMS
                AddHandler frm_SMS.SettingChanged, New frm_SMS.SettingChangedEventHandler(AddressOf Me.OnRefresh)
                sTitle = "自动短信通知"
                OnRefresh(frm_SMS.GetData)
            Case TypeOfLog.Email
                AddHandler frm_Email.SettingChanged, New frm_Email.SettingChangedEventHandler(AddressOf Me.OnRefresh)
                sTitle = "自动邮件通知"
                OnRefresh(frm_Email.GetData)
        End Select
        ' The control stays hidden; its handle is what SendInvoke marshals dialogs onto.
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Also the SettingChanged handler, so every saved setting change stops or restarts the work
    ''' here.
    ''' </summary>
    Private Sub OnRefresh(ByVal En As EmailSetting)
        IsEnabled = En.IsEnabled
        myEn = En
        If IsEnabled = False Then
            DoDispose()
        Else
            DoStart()
        End If

    End Sub

    ''' <summary>
    ''' RemoveHandler runs first so repeated calls never stack duplicate subscriptions. A timer that
    ''' is still enabled is kept rather than recreated, so its phase is unchanged. Exceptions are
    ''' swallowed without logging, unlike DoDispose.
    ''' </summary>
    Private Sub DoStart()
        Try
            RemoveHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf OnRealtimeDoorLog
            ' An empty EventIDList leaves the handler detached, so no realtime notices are sent.
            If myEn.EventIDList.Count > 0 Then
                AddHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf OnRealtimeDoorLog
            End If

            If myEn.IsEnableOweFeeNotify Then
                If IsNothing(OweTimer) Then
                    ' The first tick comes one interval after creation, not immediately.
                    OweTimer = New System.Threading.Timer(AddressOf OweCheck, Nothing, CheckInterval, CheckInterval)
                End If
            Else
                If Not IsNothing(OweTimer) Then
                    OweTimer.Dispose()
                    OweTimer = Nothing
                End If
            End If

            If myEn.IsEnablePreOweFeeNotify Then
                If IsNothing(PreOweTimer) Then
                    PreOweTimer = New System.Threading.Timer(AddressOf PreOweCheck, Nothing, CheckInterval, CheckInterval)
                End If
            Else
                If Not IsNothing(PreOweTimer) Then
                    PreOweTimer.Dispose()
                    PreOweTimer = Nothing
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Detaches the event handler and disposes both timers. Afterwards the timer fields are
    ''' Nothing, which the checks' Finally blocks tolerate.
    ''' </summary>
    Private Sub DoDispose()
        Try
            RemoveHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf OnRealtimeDoorLog
            If Not IsNothing(OweTimer) Then
                OweTimer.Dispose()
                OweTimer = Nothing
            End If
            If Not IsNothing(PreOweTimer) Then
                PreOweTimer.Dispose()
                PreOweTimer = Nothing
            End If
        Catch ex As Exception
            Pool.Func.WriteLog(sTitle & ".DoDispose", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' For each door-log entity in the batch whose event code is in EventIDList, builds one text
    ''' message and sends it. A failed send is logged and the loop continues. An exception stops the
    ''' rest of the batch.
    ''' </summary>
    Private Sub OnRealtimeDoorLog(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        If IsEnabled = False Then
            Exit Sub
        End If

        Try
            If IsNothing(Ea.EntityList) Then
                Exit Sub
            End If

            For Each dl As TaldaLia.Entity.DoorLogEntity In Ea.EntityList
                If myEn.EventIDList.Contains(dl.EventAlarmCodeInt32) = False Then
                    Continue For
                End If
                ' Fields appear in a fixed order: event code, entry time, user name, department,
                ' user ID.
                Dim s As String = "事件:" & dl.EventAlarmCode & ",时间:" & dl.EntryDate.ToString & ",姓名:" & dl.UserName & ",物业:" & dl.Department & ",用户编号:" & dl.UserID.ToString
                Dim sError As String = String.Empty

                Select Case myT
                    Case TypeOfLog.SMS
                        ' SMS sends the text to the whole NumberList in one call.
                        If Pool.SMSCenter.Send(myEn.NumberList, s, sError) = False Then
                            Pool.Func.WriteLog(sTitle & ".RealtimeLog", sError)
                        End If
                    Case TypeOfLog.Email
                        ' For email, NumberList holds addresses and each gets its own send, so one
                        ' bad address does not block the others.
                        For Each sT As String In myEn.NumberList
                            If Pool.MailCenter.Send(sT, s, sError) = False Then
                                Pool.Func.WriteLog(sTitle & ".RealtimeLog", sError)
                            End If
                        Next
                End Select
            Next
        Catch ex As Exception
            Pool.Func.WriteLog(sTitle & ".RealtimeLog", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Guards run in a fixed order: enabled, owe-notify flag, clock match, then the busy flag.
    ''' </summary>
    Private Sub OweCheck(ByVal obj As Object)
        Dim bOwnRun As Boolean = False
        Try
            If IsEnabled = False Then
                Exit Sub
            End If
            If myEn.IsEnableOweFeeNotify = False Then
                Exit Sub
            End If
            ' Example: with OweFeeSendHour 8 and OweFeeSendMinute 30, only a tick that lands
            ' during 08:30 gets past this test.
            If myEn.OweFeeSendHour = Now.Hour AndAlso myEn.OweFeeSendMinute = Now.Minute Then
            Else
                Exit Sub

            End If
            ' bOwnRun stays False on this path, so Finally does not clear the flag owned by the
            ' running check.
            If IsRunning Then
                Pool.Func.WriteLog(sTitle & ".OweCheck", "系统忙,跳过本次检查")
                Exit Sub
            End If
            IsRunning = True
            bOwnRun = True
            ' Change(-1, -1) is Timeout.Infinite and pauses the timer while the queries run.
            ' Finally restarts it with a full interval. Early exits also reach Finally, where the
            ' Try covers a timer already set to Nothing by DoDispose.
            OweTimer.Change(0 - 1, 0 - 1)

            ' Must come before the queries, which read the tmp tables it rebuilds.
            RefreshTable()

            Dim dtNow As DateTime = Now

            Dim dtSql As String = Pool.Tools.DateTimeToSQLString(dtNow, Pool.Tools.DateType.DateTime)

            Dim sConHouse As String = String.Empty

            ' With no repeat count, a house qualifies when none of its fee rows expire after now,
            ' and when no latest successful log of this channel is dated after its latest expiry.
            ' A house with no fee rows qualifies only if it has no successful log at all. Each
            ' lapse is therefore notified once.
            If myEn.OweFeeEveryCount <= 0 Then
                sConHouse = "select *,DepartmentHouse.Department as DepartmentName " & _
                              " from House " & _
                              " left join DepartmentHouse ON DepartmentHouse.Did=House.Department where House.ID not IN(select distinct HouseID from tmpDetailFeeOwner where ExpireDate>'" & dtSql & "') AND House.ID NOT IN(select distinct PersonID from tmpOwnerSMSLog SMSLog inner join tmpDetailFeeOwner DetailFeeOwner ON SMSLog.PersonID=DetailFeeOwner.HouseID where SMSLog.AddDate>DetailFeeOwner.ExpireDate AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType IN(0,1) union select distinct PersonID from tmpOwnerSMSLog SMSLog where PersonID NOT IN(select distinct HouseID from tmpDetailFeeOwner) AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType IN(0,1))"
            Else
                ' Example: count 2 with unit 1 (weeks) puts dtComp 14 days back, so only logs from
                ' the last 14 days suppress a house and the notice repeats about every two weeks.
                Dim dtComp As DateTime = Now
                Select Case myEn.OweFeeEveryUnit
                    Case 0 '天
                        dtComp = dtNow.AddDays(0 - myEn.OweFeeEveryCount)
                    Case 1 '周
                        dtComp = dtNow.AddDays(0 - myEn.OweFeeEveryCount * 7)
                    Case 2 '月
                        dtComp = dtNow.AddMonths(0 - myEn.OweFeeEveryCount)
                    Case Else
                        ' An unknown unit logs and returns without sending; Finally still restarts
                        ' the timer.
                        Pool.Func.WriteLog(sTitle & ".OweCheck", "未正确设置重复检查的时间")
                        Exit Sub
                End Select
                Dim sComp As String = Pool.Tools.DateTimeToSQLString(dtComp, Pool.Tools.DateType.DateTime)

                ' Same query as above, with each log-based exclusion limited to logs dated at or
                ' after sComp.
                sConHouse = "select *,DepartmentHouse.Department as DepartmentName from House " & _
                             " left join DepartmentHouse ON DepartmentHouse.Did=House.Department " & _
                              " where House.ID not IN(select distinct HouseID from tmpDetailFeeOwner where ExpireDate>'" & dtSql & "') AND House.ID NOT IN(select distinct PersonID from tmpOwnerSMSLog SMSLog inner join tmpDetailFeeOwner DetailFeeOwner ON SMSLog.PersonID=DetailFeeOwner.HouseID where SMSLog.AddDate>='" & sComp & "' AND SMSLog.AddDate>DetailFeeOwner.ExpireDate AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType IN(0,1) union select distinct PersonID from tmpOwnerSMSLog SMSLog where PersonID NOT IN(select distinct HouseID from tmpDetailFeeOwner) AND SMSLog.AddDate>='" & sComp & "' AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType IN(0,1))"
            End If

            Dim tblHouse As DataTable = Pool.DBCommon.GetDatatable(sConHouse)

            Dim s As String = String.Empty
            ' Car places use the same rules against tmpDetailFeeStaticCar and tmpCarSMSLog,
            ' filtered to DepType 2 instead of 0 and 1.
            If myEn.OweFeeEveryCount <= 0 Then
                s = "select *,DepartmentCar.Department as DepartmentName from CarPlace " & _
                            " left join DepartmentCar ON DepartmentCar.Did=CarPlace.Department" & _
                        " where CarPlace.ID not IN(select distinct HouseID from tmpDetailFeeStaticCar where ExpireDate>'" & dtSql & "') AND CarPlace.ID NOT IN(select distinct PersonID from tmpCarSMSLog SMSLog inner join tmpDetailFeeStaticCar DetailFeeStaticCar ON SMSLog.PersonID=DetailFeeStaticCar.HouseID where SMSLog.AddDate>DetailFeeStaticCar.ExpireDate AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType=2 union select distinct PersonID from tmpCarSMSLog SMSLog where PersonID NOT IN(select distinct HouseID from tmpDetailFeeStaticCar) AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType=2)"
            Else
                ' Recomputed exactly as for houses, so both tables share the same cutoff.
                Dim dtComp As DateTime = Now
                Select Case myEn.OweFeeEveryUnit
                    Case 0 '天
                        dtComp = dtNow.AddDays(0 - myEn.OweFeeEveryCount)
                    Case 1 '周
                        dtComp = dtNow.AddDays(0 - myEn.OweFeeEveryCount * 7)
                    Case 2 '月
                        dtComp = dtNow.AddMonths(0 - myEn.OweFeeEveryCount)
                    Case Else
                        Pool.Func.WriteLog(sTitle & ".OweCheck", "未正确设置重复检查的时间")
                        Exit Sub
                End Select
                Dim sComp As String = Pool.Tools.DateTimeToSQLString(dtComp, Pool.Tools.DateType.DateTime)

                s = "select *,DepartmentCar.Department as DepartmentName from CarPlace " & _
                            " left join DepartmentCar ON DepartmentCar.Did=CarPlace.Department" & _
                        " where CarPlace.ID not IN(select distinct HouseID from tmpDetailFeeStaticCar where ExpireDate>'" & dtSql & "') AND CarPlace.ID NOT IN(select distinct PersonID from tmpCarSMSLog SMSLog inner join tmpDetailFeeStaticCar DetailFeeStaticCar ON SMSLog.PersonID=DetailFeeStaticCar.HouseID where SMSLog.AddDate>='" & sComp & "' AND SMSLog.AddDate>DetailFeeStaticCar.ExpireDate AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType=2 union select distinct PersonID from tmpCarSMSLog SMSLog where PersonID NOT IN(select distinct HouseID from tmpDetailFeeStaticCar) AND SMSLog.AddDate>='" & sComp & "' AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType=2)"
            End If

            Dim tblCar As DataTable = Pool.DBCommon.GetDatatable(s)

            ' Flags 0 and 2 tag the house and car tables and match the DepType values the queries
            ' filter on.
            Send(tblHouse, 0, tblCar, 2, myEn.OweFeeMessage, "自动欠费发送")
        Catch ex As Exception
            Pool.Func.WriteLog(sTitle & ".OweCheck", ex.Message)
        Finally
            If bOwnRun Then
                IsRunning = False
            End If
            Try
                OweTimer.Change(CheckInterval, CheckInterval)
            Catch ex As Exception

            End Try
        End Try


    End Sub

    ''' <summary>
    ''' Same guard, pause and restart pattern as OweCheck, but it selects rows whose latest expiry
    ''' falls within the next PreOweFeeDays days.
    ''' </summary>
    Private Sub PreOweCheck(ByVal obj As Object)
        Dim bOwnRun As Boolean = False
        Try
            If IsEnabled = False Then
                Exit Sub
            End If
            If myEn.IsEnablePreOweFeeNotify = False Then
                Exit Sub
            End If
            ' A day count below 1 turns the reminder off even when its flag is set.
            If myEn.PreOweFeeDays < 1 Then
                Exit Sub
            End If
            If myEn.PreOweFeeSendHour = Now.Hour AndAlso myEn.PreOweFeeSendMinute = Now.Minute Then
            Else
                Exit Sub
            End If
            If IsRunning Then
                Pool.Func.WriteLog(sTitle & ".PreOweCheck", "系统忙,跳过本次检查")
                Exit Sub
            End If
            IsRunning = True
            bOwnRun = True
            PreOweTimer.Change(0 - 1, 0 - 1)

            Dim dtNow As DateTime = Now

            Dim dtSql As String = Pool.Tools.DateTimeToSQLString(dtNow, Pool.Tools.DateType.DateTime)

            Dim dtComp As DateTime = dtNow

            Dim sComp As String = String.Empty
            RefreshTable()

            Dim sConHouse As String = String.Empty
            If myEn.PreOweFeeEveryCount <= 0 Then
                ' datediff(day, now, ExpireDate) counts day boundaries. Example: PreOweFeeDays 7,
                ' now on the 1st, expiry on the 5th gives 4, so the house is included. It is
                ' excluded if its latest successful log was itself sent within 7 days before that
                ' expiry, meaning it was already reminded.
                sConHouse = "select *,DepartmentHouse.Department as DepartmentName from House " & _
                            "  left join DepartmentHouse ON DepartmentHouse.Did=House.Department " & _
                            " where House.ID IN(select distinct HouseID from tmpDetailFeeOwner where datediff(day,'" & dtSql & "',ExpireDate) between 0 and " & myEn.PreOweFeeDays & ")" & _
                            " AND House.ID NOT IN(select distinct PersonID from tmpOwnerSMSLog SMSLog inner join tmpDetailFeeOwner DetailFeeOwner ON SMSLog.PersonID=DetailFeeOwner.HouseID where datediff(day,SMSLog.AddDate,ExpireDate) between 0 and " & myEn.PreOweFeeDays & " AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType IN(0,1))"
            Else
                ' Same unit mapping as OweCheck; only reminder logs dated at or after dtComp
                ' suppress a house, so reminders repeat once per period.
                Select Case myEn.PreOweFeeEveryUnit
                    Case 0 '天
                        dtComp = dtNow.AddDays(0 - myEn.PreOweFeeEveryCount)
                    Case 1 '周
                        dtComp = dtNow.AddDays(0 - myEn.PreOweFeeEveryCount * 7)
                    Case 2 '月
                        dtComp = dtNow.AddMonths(0 - myEn.PreOweFeeEveryCount)
                    Case Else
                        Pool.Func.WriteLog(sTitle & ".PreOweCheck", "未正确设置重复检查的时间")
                        Exit Sub
                End Select
                sComp = Pool.Tools.DateTimeToSQLString(dtComp, Pool.Tools.DateType.DateTime)

                sConHouse = "select *,DepartmentHouse.Department as DepartmentName from House " & _
                            "  left join DepartmentHouse ON DepartmentHouse.Did=House.Department " & _
                            " where House.ID IN(select distinct HouseID from tmpDetailFeeOwner where datediff(day,'" & dtSql & "',ExpireDate) between 0 and " & myEn.PreOweFeeDays & ")" & _
                            " AND House.ID NOT IN(select distinct PersonID from tmpOwnerSMSLog SMSLog inner join tmpDetailFeeOwner DetailFeeOwner ON SMSLog.PersonID=DetailFeeOwner.HouseID where SMSLog.AddDate>='" & sComp & "' AND datediff(day,SMSLog.AddDate,ExpireDate) between 0 and " & myEn.PreOweFeeDays & " AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType IN(0,1))"
            End If

            Dim tblHouse As DataTable = Pool.DBCommon.GetDatatable(sConHouse)

            Dim sConCar As String = String.Empty
            If myEn.PreOweFeeEveryCount <= 0 Then
                sConCar = "select *,DepartmentCar.Department as DepartmentName from CarPlace " & _
                            " left join DepartmentCar ON DepartmentCar.Did=CarPlace.Department " & _
                            " where CarPlace.ID IN(select distinct HouseID from tmpDetailFeeStaticCar where datediff(day,'" & dtSql & "',ExpireDate) between 0 and " & myEn.PreOweFeeDays & ")" & _
                            " AND CarPlace.ID NOT IN(select distinct PersonID from tmpCarSMSLog SMSLog inner join tmpDetailFeeStaticCar DetailFeeStaticCar ON SMSLog.PersonID=DetailFeeStaticCar.HouseID where datediff(day,SMSLog.AddDate,ExpireDate) between 0 and " & myEn.PreOweFeeDays & " AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType=2)"
            Else
                ' Recomputed from the same settings, so dtComp and sComp match the house query.
                Select Case myEn.PreOweFeeEveryUnit
                    Case 0 '天
                        dtComp = dtNow.AddDays(0 - myEn.PreOweFeeEveryCount)
                    Case 1 '周
                        dtComp = dtNow.AddDays(0 - myEn.PreOweFeeEveryCount * 7)
                    Case 2 '月
                        dtComp = dtNow.AddMonths(0 - myEn.PreOweFeeEveryCount)
                    Case Else
                        Pool.Func.WriteLog(sTitle & ".PreOweCheck", "未正确设置重复检查的时间")
                        Exit Sub
                End Select
                sComp = Pool.Tools.DateTimeToSQLString(dtComp, Pool.Tools.DateType.DateTime)

                sConCar = "select *,DepartmentCar.Department as DepartmentName from CarPlace " & _
                            " left join DepartmentCar ON DepartmentCar.Did=CarPlace.Department " & _
                            " where CarPlace.ID IN(select distinct HouseID from tmpDetailFeeStaticCar where datediff(day,'" & dtSql & "',ExpireDate) between 0 and " & myEn.PreOweFeeDays & ")" & _
                            " AND CarPlace.ID NOT IN(select distinct PersonID from tmpCarSMSLog SMSLog inner join tmpDetailFeeStaticCar DetailFeeStaticCar ON SMSLog.PersonID=DetailFeeStaticCar.HouseID where SMSLog.AddDate>='" & sComp & "' AND datediff(day,SMSLog.AddDate,ExpireDate) between 0 and " & myEn.PreOweFeeDays & " AND IsSuccess=1 AND LogType=" & CInt(myT) & " AND SMSLog.DepType=2)"
            End If

            Dim tblCar As DataTable = Pool.DBCommon.GetDatatable(sConCar)

            Send(tblHouse, 0, tblCar, 2, myEn.PreOweFeeMessage, "自动将到期提醒")
        Catch ex As Exception
            Pool.Func.WriteLog(sTitle & ".PreOweCheck", ex.Message)
        Finally
            If bOwnRun Then
                IsRunning = False
            End If
            Try
                PreOweTimer.Change(CheckInterval, CheckInterval)
            Catch ex As Exception

            End Try
        End Try


    End Sub


    ''' <summary>
    ''' Drops and recreates four tables in dbo through SELECT INTO. Two hold the latest Flag=0
    ''' ExpireDate per HouseID for owner fees and static-car fees. Two hold each PersonID's latest
    ''' successful log of this channel, for DepType 0 or 1 and for DepType 2. The checks' queries
    ''' read only these snapshots.
    ''' </summary>
    Private Sub RefreshTable()
        Dim iT As Integer = 0
        Select Case myT
            Case TypeOfLog.SMS
                ' iT is the LogType value used for the log snapshots: 0 for SMS, 1 for email.
                iT = 0
            Case TypeOfLog.Email
                iT = 1
        End Select
        Dim s As String = String.Empty
        s = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpDetailFeeOwner]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpDetailFeeOwner] select HouseID,MAX(ExpireDate) as ExpireDate  into tmpDetailFeeOwner from DetailFeeOwner where Flag=0 group by HouseID if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpOwnerSMSLog]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpOwnerSMSLog] select * into tmpOwnerSMSLog from SMSLog where ID IN(select MAX(ID) from SMSLog where IsSuccess=1  AND LogType=" & iT & " AND SMSLog.DepType IN(0,1) group by PersonID)if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpDetailFeeStaticCar]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpDetailFeeStaticCar] select HouseID,MAX(ExpireDate) as ExpireDate  into tmpDetailFeeStaticCar from DetailFeeStaticCar where Flag=0 group by HouseID if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpCarSMSLog]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpCarSMSLog] select * into tmpCarSMSLog from SMSLog where ID IN(select MAX(ID) from SMSLog where IsSuccess=1  AND LogType=" & iT & " AND SMSLog.DepType=2 group by PersonID)"
        Pool.DBCommon.ExecuteNonQuery(s)

    End Sub

    ''' <summary>
    ''' Does nothing when both tables are empty. Otherwise the house table becomes the form's main
    ''' list and the car table its second list, and SendReason labels the batch.
    ''' </summary>
    Private Sub Send(ByVal Tbl As DataTable, ByVal Flag As Integer, ByVal Tbl2 As DataTable, ByVal Flag2 As Integer, ByVal Msg As String, ByVal SendReason As String)
        If Tbl.Rows.Count <= 0 AndAlso Tbl2.Rows.Count <= 0 Then
            Exit Sub
        End If
        Dim frmS As New frmSendSMS(Tbl, Flag, Msg, myT)
        With frmS
            .IsBackground = False
            .UserInfo2 = Tbl2
            .UserInfoType2 = Flag2
            .SendReason = SendReason
        End With


        SendInvoke(frmS, Nothing)
    End Sub

    ''' <summary>
    ''' Timer callbacks arrive on pool threads. BeginInvoke reposts this call onto the control's UI
    ''' thread, where ShowDialog blocks. Because BeginInvoke does not wait, the calling check
    ''' returns and restarts its timer before the dialog closes.
    ''' </summary>
    Private Sub SendInvoke(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf SendInvoke), sender, EventArgs.Empty)
        Else
            Dim FrmS As frmSendSMS = DirectCast(sender, frmSendSMS)
            FrmS.ShowDialog()
        End If
    End Sub

End Class
