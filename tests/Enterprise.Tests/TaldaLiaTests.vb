Imports System.Net
Imports TaldaLia
Imports TaldaLia.Entity
Imports TaldaLia.Request
Imports TaldaLia.Service

''' <summary>
''' The terminal listener on 127.0.0.1 and stubs/Terminal as two terminals: ID 1 whitelisted, ID 2
''' with an unknown MAC. Keep-alives every second against a 2-second timeout.
''' </summary>
Public Class TerminalFixture
    Implements IDisposable

    ''' <summary>
    ''' Terminal 1's MAC. The constructor puts it on Settings.MacAddressList so the listener accepts
    ''' terminal 1. Terminal 2's MAC is given only on the stub's command line and stays off the
    ''' list, so that terminal is refused.
    ''' </summary>
    Public Const Mac As String = "00-11-22-33-44-55"
    ''' <summary>
    ''' Filled by the CurrentService.OnConnected handler as terminals connect, hence a concurrent
    ''' queue. Channel and the keep-alive test read its first entry.
    ''' </summary>
    Public ReadOnly Connected As New Concurrent.ConcurrentQueue(Of TerminalEntity)
    ''' <summary>
    ''' Holds every line the stub prints, including the Nothing that ends the stream, which the
    ''' handler below does not filter out. Tests search it with Contains rather than by position.
    ''' </summary>
    Public ReadOnly Output As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly Stub As Process
    ''' <summary>
    ''' Read when the fixture is built, before the constructor sets the timeout to 2, so Dispose can
    ''' put back the value other test classes run with.
    ''' </summary>
    Private ReadOnly KeepAliveTimeout As UInt32 = Settings.TimeOutOfKeepAlive

    Public Sub New()
        ' Binding to port 0 lets the operating system choose an unused loopback port. Stopping the
        ' listener releases the port so StartListen can bind it a few lines later.
        Dim Free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Dim Port As Integer = CType(Free.LocalEndpoint, IPEndPoint).Port
        Free.Stop()
        ' The MAC has to be on the whitelist before the stub connects, or terminal 1 would be
        ' refused just like terminal 2.
        Settings.MacAddressList.Add(Mac)
        ' With a two-second timeout and the stub's one-second keep-alives, a five-second wait in
        ' the keep-alive test covers more than two timeouts.
        Settings.TimeOutOfKeepAlive = 2
        ' The lambda is not kept anywhere, so Dispose cannot remove it. It stays attached to
        ' CurrentService's event after the fixture is gone.
        AddHandler CurrentService.OnConnected, Sub(En) Connected.Enqueue(En)
        ' The port came from the operating system, so it is at most 65535 and the conversion to
        ' UShort cannot overflow.
        CurrentService.StartListen("127.0.0.1", CUShort(Port))

        ' Climbs from the test output folder, one parent at a time, to the first folder that holds
        ' Enterprise.sln. The stubs folder is resolved from there.
        Dim Root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(Root.FullName, "Enterprise.sln"))
            Root = Root.Parent
        Loop
        ' Searches every configuration and framework folder under stubs/Terminal/bin and takes the
        ' first Terminal.dll found. If several builds exist, which one is picked depends on
        ' enumeration order. If there are none, indexing with (0) throws.
        Dim Dll As String = IO.Directory.GetFiles(IO.Path.Combine(Root.FullName, "stubs", "Terminal", "bin"), "Terminal.dll", IO.SearchOption.AllDirectories)(0)
        ' The DLL path is quoted so a path with spaces stays one argument. The two trailing
        ' arguments are comma-separated terminal entries, each starting with a MAC and the
        ' terminal ID that the class summary gives it.
        Dim Info As New ProcessStartInfo("dotnet", """" & Dll & """ 127.0.0.1 " & Port & " 1 " & Mac & ",1,0 00-11-22-33-44-66,2,0") With
            {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Stub = Process.Start(Info)
        ' The handler is attached before BeginOutputReadLine, which is when asynchronous reading
        ' starts, so no early line is lost.
        AddHandler Stub.OutputDataReceived, Sub(s, e) Output.Enqueue(e.Data)
        Stub.BeginOutputReadLine()
    End Sub

    ''' <summary>
    ''' Sends one command line to the stub, such as quit, log or capture. The flush makes the line
    ''' reach the stub at once instead of waiting in the buffer.
    ''' </summary>
    Public Sub Tell(ByVal Line As String)
        Stub.StandardInput.WriteLine(Line)
        Stub.StandardInput.Flush()
    End Sub

    ''' <summary>
    ''' Blocks in Gate.WaitUntil until the listener has reported a connection, then returns the
    ''' channel of the first terminal that connected. If no terminal ever connects, First throws.
    ''' </summary>
    Public Function Channel() As String
        Gate.WaitUntil(Function() Connected.Count > 0)
        Return Connected.First.ChannelID
    End Function

    ''' <summary>
    ''' Order matters here. First ask the stub to quit and kill it after five seconds if it hasn't
    ''' exited. Then stop the listener. Then undo both settings so later classes see the original
    ''' whitelist and timeout.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Tell("quit")
        If Not Stub.WaitForExit(5000) Then Stub.Kill()
        CurrentService.StopListen()
        Settings.MacAddressList.Remove(Mac)
        Settings.TimeOutOfKeepAlive = KeepAliveTimeout
    End Sub
End Class

''' <summary>
''' Joining the SqlServer collection keeps xUnit from running these tests in parallel with the other
''' classes in that collection. This matters because CurrentService and Settings are shared.
''' </summary>
<Collection("SqlServer")>
Public Class TaldaLiaTests
    Implements IClassFixture(Of TerminalFixture)

    ''' <summary>
    ''' As an IClassFixture, a single fixture is shared by every test in this class. The stub, its
    ''' connection, and whatever one test stores on it (users, door states) carry over to the tests
    ''' that follow.
    ''' </summary>
    Private ReadOnly T As TerminalFixture

    Public Sub New(ByVal Fixture As TerminalFixture)
        T = Fixture
    End Sub

    ''' <summary>
    ''' Sends the request to terminal 1's channel and waits for the answer. Comparing channel and
    ''' command type is what shows the reply was matched to this request. Failed replies are
    ''' returned as well, so tests that expect an error call this directly.
    ''' </summary>
    Private Function Execute(ByVal Request As IRequest) As ExecuteArgz
        Dim Ea As New ExecuteArgz(T.Channel, Request)
        Dim Reply As ExecuteArgz = New Actor(Ea).SendAndReceive()
        Assert.Equal(Ea.ChannelID, Reply.ChannelID)
        Assert.Equal(Request.CommandType, Reply.CommandType)
        Return Reply
    End Function

    <Fact>
    Public Sub Listener_KeepsWhitelistedTerminalAlive_AndRefusesUnknownMac()
        Dim Channel As String = T.Channel
        Dim En As TerminalEntity = T.Connected.First
        Assert.Equal(1, En.TerminalID)
        Assert.Equal(TerminalFixture.Mac, En.MacAddress)
        Assert.Equal("DORTAVO-S1", En.ModelName)
        Assert.Equal("00-00-" & TerminalFixture.Mac, En.SerialNo)
        ' The stub prints "closed 2" once the listener has dropped terminal 2's connection, which
        ' happens because its MAC is not whitelisted.
        Assert.True(Gate.WaitUntil(Function() T.Output.Contains("closed 2")))
        Threading.Thread.Sleep(5000) ' past the 2-second timeout, checked every 3 seconds
        ' Terminal 1 is still alive more than two timeouts later, so its keep-alives keep it open.
        Assert.True(CurrentService.IsAlive(Channel))
        ' Terminal 2 never raised OnConnected: it was refused before it counted as connected.
        Assert.DoesNotContain(T.Connected, Function(C) C.TerminalID = 2)
    End Sub

    ''' <summary>
    ''' Fails with the request type, command and error message when the reply is not completed.
    ''' Assert.IsType requires the entity to be exactly TEntity; a derived type does not pass.
    ''' </summary>
    Private Function Reply(Of TEntity)(ByVal Request As IRequest) As TEntity
        Dim Ea As ExecuteArgz = Execute(Request)
        Assert.True(Ea.IsCompleted, Request.GetType.Name & " " & Request.CommandType.ToString & ": " & Ea.ErrorMessage)
        Return Assert.IsType(Of TEntity)(Ea.CallbackEntity)
    End Function

    ''' <summary>
    ''' For commands that need only the terminal ID. Terminal 1 is the only terminal that stays
    ''' connected.
    ''' </summary>
    Private Function Common(Of TEntity)(ByVal Cmd As Define.CommandType) As TEntity
        Return Reply(Of TEntity)(New CommonRequest(1, Cmd))
    End Function

    ''' <summary>
    ''' For replies that carry their entities in EntityList rather than in a single CallbackEntity.
    ''' </summary>
    Private Function ListOf(ByVal Request As IRequest) As List(Of IEntity)
        Dim Ea As ExecuteArgz = Execute(Request)
        Assert.True(Ea.IsCompleted, Request.CommandType.ToString & ": " & Ea.ErrorMessage)
        Return Ea.EntityList
    End Function

    ' Every request class of specs/libraries.md §3.1 (CommonRequest with each command whose reply has
    ' its own entity) goes to the stand-in, which keeps what a Set request carries and answers the
    ' matching Get from it: each reply is matched to its request and parsed into the library's entity.
    ' Not here: DoorSettingRequest/GetDoorSettingRequest (MonitorTests, job 52), the log downloads
    ' (MonitorTests, job 71), RealtimeTransactionRequest (the acks below and Actor_…), UserDeletion of
    ' a missing user (FailedReply_…), AuthenticateMD5PasscodeRequest (Friend; only with a vendor
    ' Update.dat).
    <Fact>
    Public Sub Requests_EachIsAnsweredAndParsedIntoItsEntity()
        ' Users. DORTAVOHasFP sends a DORTAVO the record with employee ID and templates; without it the
        ' 96-byte record carries neither.
        Dim FP As Byte() = Enumerable.Range(0, 384).Select(Function(i) CByte(i Mod 251)).ToArray
        Dim User As New RegisterModifyUserDataRequest(1) With {.UserID = 1001, .CardNo = "12345678", .UserName = "张三", .EmployeeID = "E1001", .Group01 = 3, .EnabledStatus = True}
        User.FPList(0) = FP
        ' DORTAVOHasFP is a global setting. The Finally clause restores it even when Reply fails,
        ' so later requests go back to sending the 96-byte record.
        Settings.DORTAVOHasFP = True
        Try
            Reply(Of ExecuteResultEntity)(User)
        Finally
            Settings.DORTAVOHasFP = False
        End Try
        Dim Read As GetUserDataEntity = Reply(Of GetUserDataEntity)(New GetUserDataRequest(1, 1001))
        ' Compares six fields at once as strings. Status comes from EnabledStatus = True, and
        ' FingerAmount is 1 because only FPList(0) was filled.
        Assert.Equal({"张三", "12345678", "E1001", "3", "True", "1"}, {Read.UserName, Read.CardNo, Read.EmployeeID, CStr(Read.Group01), CStr(Read.Status), CStr(Read.FingerAmount)})
        Assert.Equal(FP, Read.FPList(0))
        Reply(Of ExecuteResultEntity)(New RegisterModifyUserDataRequest(1) With {.UserID = 1002, .UserName = "李四", .EmployeeID = "E1002"})
        Read = Reply(Of GetUserDataEntity)(New GetUserDataRequest(1, 1002))
        Assert.Equal({"李四", ""}, {Read.UserName, Read.EmployeeID})
        Dim Users As QueryTheNumberOfAlreadyRegisteredUsersEntity = Common(Of QueryTheNumberOfAlreadyRegisteredUsersEntity)(Define.CommandType.QueryTheNumberOfAlreadyRegisteredUsers)
        ' The three counts must agree. For example, with a capacity of 1000 and 1 user registered,
        ' 999 places are left.
        Assert.Equal(Users.MaxCapacity, Users.RegisteredCount + Users.AvailableCount)
        Assert.Contains(1002UI, Common(Of RetrievingUserIDListEntity)(Define.CommandType.RetrievingUserIDList).Items)
        ' Deleting 1002 must remove it from the ID list that contained it a moment before.
        Reply(Of ExecuteResultEntity)(New UserDeletionRequest(1, 1002))
        Assert.DoesNotContain(1002UI, Common(Of RetrievingUserIDListEntity)(Define.CommandType.RetrievingUserIDList).Items)
        Reply(Of ExecuteResultEntity)(New ChangeUserAntiPassBackLevelRequest(1, 1001, 2))
        Assert.Equal(2, Reply(Of GetCurrentUserAntiPassBackLevelEntity)(New GetCurrentUserAntiPassBackLevelRequest(1, 1001)).CurrentAPBLevel)
        ' Order matters: the card list must come back in the order it was sent.
        Reply(Of ExecuteResultEntity)(New SetBF50CardNoRequest(1, New List(Of String) From {"12345678", "87654321"}))
        Assert.Equal({"12345678", "87654321"}, Common(Of GetBF50CardNoEntity)(Define.CommandType.GetBF50CardNo).CardNoList)
        Reply(Of ExecuteResultEntity)(New SetMultiBadgeIDRequest(1, New List(Of SetMultiBadgeIDRequest.MultiBadgeUserID) From {New SetMultiBadgeIDRequest.MultiBadgeUserID With {.UserID01 = 1, .UserID02 = 2, .UserID03 = 1001}}))
        Assert.Equal(1001UI, Assert.Single(Common(Of GetMultiBadgeIDEntity)(Define.CommandType.GetMultiBadgeID).ValueList).UserID03)
        Reply(Of ExecuteResultEntity)(New ChangeAdminCommonPasswordRequest(1, "135790", Define.PasswordType.Common))
        Assert.Equal("135790", Reply(Of GetAdminCommonPasswordEntity)(New GetAdminCommonPasswordRequest(1, Define.PasswordType.Common)).Password)
        ' Uses Execute rather than Reply, because this request is expected to fail with the stub's
        ' scan timeout message.
        Assert.Equal("FP Scan Timeout Fail", Execute(New ScanFingerprintTemplateFromTerminalRequest(1)).ErrorMessage) ' no finger on a stand-in

        ' Time sets, time zones, groups and holidays
        Reply(Of ExecuteResultEntity)(New AddTimeSetRequest(1, New List(Of TimeSetEntity) From {New TimeSetEntity With {.Index = 1, .StartHour = 8, .StartMinute = 30, .EndHour = 17, .EndMinute = 45}}))
        Dim TSet As TimeSetEntity = Reply(Of TimeSetEntity)(New GetOneTimeSetRequest(1, 1))
        ' All four fields are Bytes, so the right-hand array is a Byte() and compares element by
        ' element with the left.
        Assert.Equal(New Byte() {8, 30, 17, 45}, {TSet.StartHour, TSet.StartMinute, TSet.EndHour, TSet.EndMinute})
        Dim Zone As New TimeZoneEntity With {.Index = 2}
        Zone.TimeSetID(6, 3) = 1
        Reply(Of ExecuteResultEntity)(New AddTimeZoneRequest(1, New List(Of TimeZoneEntity) From {Zone}))
        ' Only the TimeSetID(6, 3) slot was set on the zone, and it has to come back as 1 after
        ' the round trip.
        Assert.Equal(1, CInt(Reply(Of TimeZoneEntity)(New GetOneTimeZoneRequest(1, 2)).TimeSetID(6, 3)))
        Reply(Of ExecuteResultEntity)(New AddGroupRequest(1, New List(Of GroupEntity) From {New GroupEntity With {.Index = 4, .Door02Accessible = True, .TimeZoneID02 = 2}}))
        Dim Group As GroupEntity = Reply(Of GroupEntity)(New GetOneGroupRequest(1, 4))
        Assert.Equal({False, True}, {Group.Door01Accessible, Group.Door02Accessible})
        Assert.Equal(2, Group.TimeZoneID02)
        ' Deletes in the reverse of the order the items were added: group 4 refers to zone 2, and
        ' zone 2 refers to time set 1.
        Reply(Of ExecuteResultEntity)(New DeleteOneGroupRequest(1, 4))
        Reply(Of ExecuteResultEntity)(New DeleteOneTimeZoneRequest(1, 2))
        Reply(Of ExecuteResultEntity)(New DeleteOneTimeSetRequest(1, 1))
        ' A deleted group is reported as a failed reply with this message rather than as an empty
        ' entity.
        Assert.Equal("Not Existed", Execute(New GetOneGroupRequest(1, 4)).ErrorMessage)
        Reply(Of ExecuteResultEntity)(New AddHolidayRequest(1, New List(Of HolidayEntity) From {New HolidayEntity With {.Index = 1, .Month = 10, .Day = 1}, New HolidayEntity With {.Index = 2, .Month = 5, .Day = 1}}))
        Reply(Of ExecuteResultEntity)(New DeleteOneHolidayRequest(1, 2))
        ' Of the two holidays added, index 2 was deleted. Exactly one must remain, the one with
        ' index 1, month 10, day 1.
        Dim Holiday As HolidayEntity = Assert.Single(ListOf(New GetAllHolidayRequest(1)))
        Assert.Equal({1, 10, 1}, {Holiday.Index, Holiday.Month, Holiday.Day})
        Common(Of ExecuteResultEntity)(Define.CommandType.DeleteAllHoliday)
        Assert.Empty(ListOf(New GetAllHolidayRequest(1)))

        ' Doors: the relay's state reaches the door states the listener keeps
        Reply(Of ExecuteResultEntity)(New RelayRemoteControlForDoorLockRequest(1, 2, RelayRemoteControlForDoorLockRequest.LockState.ForceOpen))
        Common(Of ExecuteResultEntity)(Define.CommandType.GetRelayStatusForDoorLock)
        Assert.Equal(DoorStatusEntity.SecurityType.ForceOpen, CurrentService.GetDoorStatusList(1).Single(Function(D) D.DoorNo = 2).SecurityStatus)
        ' Puts door 2 back to Normal so the ForceOpen state does not carry over into later tests
        ' on the shared fixture.
        Reply(Of ExecuteResultEntity)(New RelayRemoteControlForDoorLockRequest(1, 2, RelayRemoteControlForDoorLockRequest.LockState.Normal))
        Reply(Of ExecuteResultEntity)(New DoorSettingForBFRequest(1, 1, New List(Of DoorSettingForBFRequest.DoorPara) From {
                                          New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.LockReleaseTime, 300),
                                          New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.CardOnlyTimeZone, 2, 0, 3)}))
        Dim BF As GetDoorSettingForBFEntity = Reply(Of GetDoorSettingForBFEntity)(New GetDoorSettingForBFRequest(1, 1))
        ' 300 comes from the LockReleaseTime parameter. 2 and 3 are the first and last values
        ' given to CardOnlyTimeZone.
        Assert.Equal({300, 2, 3}, {BF.LockReleaseTime, BF.CardOnlyTimeZoneIndex, BF.CardOnlyTimeZoneIndex_Out})
        Reply(Of ExecuteResultEntity)(New BF50RelayControlNo2No3Request(1) With {.DoorList = New List(Of Define.DoorNo) From {Define.DoorNo.Door01}, .Action = Define.EnabledDisabledType.Enabled})
        Reply(Of ExecuteResultEntity)(New PulseOpenDoorRequest(1, Define.DoorNo.Door01))
        ' A door listed twice opens that door, not the next one (the stand-in logs each door it opens)
        Reply(Of ExecuteResultEntity)(New PulseOpenDoorRequest(1, New List(Of Define.DoorNo) From {Define.DoorNo.Door01, Define.DoorNo.Door01}))
        ' The stub logs each door it opens, so the last entry-exit log shows which door the
        ' doubled list opened last.
        Assert.Equal(Define.DoorNo.Door01, CType(ListOf(New CommonRequest(1, Define.CommandType.RetrievingAllEntryExitLog)).Last, DoorLogEntity).DoorNo)
        Dim Sensors As DoorSensorStatusEntity = Common(Of DoorSensorStatusEntity)(Define.CommandType.GetDoorSensorStatus)
        Assert.Equal({2, 0}, {CInt(Sensors.Door02), CInt(Sensors.Door03)}) ' model 0 has doors 1 and 2
        Assert.Equal(1, CInt(Common(Of BF50BF20StatusEntity)(Define.CommandType.GetBF50BF20Status).Door01))
        Assert.Equal(1, CInt(Common(Of BF333StatusEntity)(Define.CommandType.GetBF333Status).Door01))

        ' Alarms
        Reply(Of ExecuteResultEntity)(New SetAlarmLevelRequest(1, New List(Of SetAlarmLevelRequest.AlarmLevel) From {New SetAlarmLevelRequest.AlarmLevel With {.Index = SetAlarmLevelRequest.AlarmIndexType.DoorOpenTooLong, .LatchedTime = 30, .Alarm = SetAlarmLevelRequest.IsActive.Active}}))
        ' Only one alarm level was set, so the stub returns exactly one.
        Dim Level As SetAlarmLevelRequest.AlarmLevel = Assert.Single(Common(Of GetAllAlarmLevelEntity)(Define.CommandType.GetAllAlarmLevel).ValueList)
        ' Projects the enums and the latch time to Integer so both sides are sequences of the same
        ' type.
        Assert.Equal({SetAlarmLevelRequest.AlarmIndexType.DoorOpenTooLong, 30, SetAlarmLevelRequest.IsActive.Active}.Select(Function(V) CInt(V)), {CInt(Level.Index), CInt(Level.LatchedTime), CInt(Level.Alarm)})
        Reply(Of ExecuteResultEntity)(New SetAlarmLevelRequestV2(1, New SetAlarmLevelRequestV2.AlarmGroup(SetAlarmLevelRequestV2.AlarmType.Relay2) With {.LatchedTime = 5, .DoorIntruded = SetAlarmLevelRequestV2.IsActive.Active}))
        Dim Relay2 As SetAlarmLevelRequestV2.AlarmGroup = Common(Of GetAllAlarmLevelV2Entity)(Define.CommandType.GetAllAlarmLevelV2).Relay2
        ' FireAlarmOn was never set, so it comes back as 0. The other two values come back as set.
        Assert.Equal({5, 1, 0}, {CInt(Relay2.LatchedTime), CInt(Relay2.DoorIntruded), CInt(Relay2.FireAlarmOn)})
        Reply(Of ExecuteResultEntity)(New SetAlarmEmailAddressRequest(1) With {.DORTAVOLocation = "东门", .MailServer = "127.0.0.1", .AlarmEmailAddress02 = "guard@example.com", .SMTPServerRequireAuth = SetAlarmEmailAddressRequest.AuthType.Yes, .SMTPPassword = "口令"})
        Dim Mail As GetAlarmEmailAddressEntity = Common(Of GetAlarmEmailAddressEntity)(Define.CommandType.GetAlarmEmailAddress)
        ' The auth flag is compared by its enum name. The non-ASCII location and password must
        ' survive the round trip unchanged.
        Assert.Equal({"东门", "127.0.0.1", "guard@example.com", "Yes", "口令"}, {Mail.DORTAVOLocation, Mail.MailServer, Mail.AlarmEmailAddress02, Mail.SMTPServerRequireAuth.ToString, Mail.SMTPPassword})
        Reply(Of ExecuteResultEntity)(New ChangeAlarmDefenseStateRequest(1, ChangeAlarmDefenseStateRequest.AlarmType.AlarmOff, ChangeAlarmDefenseStateRequest.EnabledOrNot.Enabled))

        ' Function keys, lift and WebPass readers: the stand-in keeps them; the library has no entity
        ' for GetStartFloor, GetAccessibleFloorForSpecifiedGroup and GetWebpassIP
        Reply(Of ExecuteResultEntity)(New SetFunctionKeyRequest(1, 101, "加班"))
        ' With no entity for some of these replies, ExecuteResultEntity only shows that the stub
        ' accepted each request. The function key is deleted after it is set, so nothing is left
        ' behind.
        Reply(Of ExecuteResultEntity)(New SetFunctionKeyTriggerRequest(1, 101, 8, 0, 9, 30))
        Reply(Of ExecuteResultEntity)(New DeleteFunctionKeyTriggerRequest(1, 101))
        Reply(Of ExecuteResultEntity)(New DeleteFunctionKeyDefinitionRequest(1, 101))
        Reply(Of ExecuteResultEntity)(New SetLiftUserlistTypeRequest(1, SetLiftUserlistTypeRequest.LiftUserType.WhiteList))
        Assert.Equal(SetLiftUserlistTypeRequest.LiftUserType.WhiteList, Common(Of LiftUserlistTypeEntity)(Define.CommandType.GetLiftUserType).UserlistType)
        ' A negative start floor of -2 must be accepted by the request and the stub.
        Reply(Of ExecuteResultEntity)(New SetStartFloorRequest(1, -2))
        Common(Of ExecuteResultEntity)(Define.CommandType.GetStartFloor)
        Reply(Of ExecuteResultEntity)(New SetAccessibleFloorForSpecifiedGroupRequest(1, New Byte() {0, 1, 1}, 3))
        Reply(Of ExecuteResultEntity)(New GetAccessibleFloorForSpecifiedGroupRequest(1, 3))
        Reply(Of ExecuteResultEntity)(New RemotePulseOpenOneFloorRequest(1, 2))
        Reply(Of ExecuteResultEntity)(New SetWebpassIPRequest(1) With {.WebpassIP01 = "192.168.1.20"})
        Common(Of ExecuteResultEntity)(Define.CommandType.GetWebpassIP)

        ' The terminal itself: the clock the keep-alive answers set (KeepAliveCheckRequest), serial
        ' number, a system parameter and log counts
        Assert.InRange(Common(Of AskingCurrentTimeAndDateEntity)(Define.CommandType.AskingCurrentTimeAndDate).DateTime, Now.AddSeconds(-10), Now.AddSeconds(10))
        ' Must match the serial number the listener reported for terminal 1 in the keep-alive
        ' test.
        Assert.Equal("00-00-" & TerminalFixture.Mac, Common(Of GetSerialNumberEntity)(Define.CommandType.GetSerialNumber).SerialNumber)
        Reply(Of ExecuteResultEntity)(New ConfigureSystemParameterRequest(1, ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress) With {.Value = "192.168.1.100"})
        Dim Para As GetSystemParameterEntity = Reply(Of GetSystemParameterEntity)(New GetSystemParameterRequest(1, ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress))
        Assert.Equal(ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress, Para.DORTAVOParameter)
        Assert.Equal("192.168.1.100", Para.DortavoIPAddress)
        ' The stub reports a fixed log capacity of 100000.
        Assert.Equal(100000, Common(Of QueryingTheNumberOfLogEntity)(Define.CommandType.QueryingTheNumberOfLog).MaxLogCapacity)
    End Sub

    <Fact>
    Public Sub RealtimeLog_RaisesEventWithItsFields_AndIsAcknowledged()
        ' Waits for terminal 1 to connect before telling the stub to push a log.
        T.Channel()
        Dim Logs As List(Of IEntity) = Nothing
        ' Keeps the EntityList of the latest event. The wait below ends as soon as any event has
        ' arrived.
        Dim Handler As Events.OnRealtimeTransactionEventEventHandler = Sub(Ea) Logs = Ea.EntityList
        AddHandler Events.OnRealtimeTransactionEvent, Handler
        Try
            ' The fields of this pushed log are the ones asserted after the handler is removed.
            T.Tell("log 1 2 6 1001 12345678")
            Assert.True(Gate.WaitUntil(Function() Logs IsNot Nothing))
        Finally
            ' Removed in the Finally clause so that later tests' real-time logs don't reach this
            ' handler.
            RemoveHandler Events.OnRealtimeTransactionEvent, Handler
        End Try
        Dim Log As DoorLogEntity = Assert.Single(Logs)
        Assert.Equal(1, Log.TerminalID)
        Assert.Equal(Define.DoorNo.Door02, Log.DoorNo)
        Assert.Equal(1001UI, Log.UserID)
        Assert.Equal("12345678", Log.CardNo)
        Assert.Equal("Unauthorized User", Log.EventAlarmCode)
        Assert.True(Math.Abs((Log.EntryDate - Now).TotalSeconds) < 10)
        ' The stub prints "ack 1" followed by the log index when it receives the library's
        ' acknowledgement of that log.
        Assert.True(Gate.WaitUntil(Function() T.Output.Contains("ack 1 " & Log.LogIndex)))
    End Sub

    <Fact>
    Public Sub FailedReply_IsNotCompleted_AndCarriesItsMessage()
        ' User 999 is never registered, so the stub answers with a failure rather than leaving the
        ' request unanswered.
        Dim Reply As ExecuteArgz = Execute(New UserDeletionRequest(1, 999))
        Assert.False(Reply.IsCompleted)
        Assert.Equal("Not a registered user", Reply.ErrorMessage)
    End Sub

    ' Actor.Send, the asynchronous way: its OnEntityDataArrival gives the reply, once, however many
    ' replies of that command follow; a request the terminal never answers (the ack of a real-time
    ' log) ends after TimeoutMinisecond as "Time Out!".
    <Fact>
    Public Sub Actor_SendGivesTheReplyOnce_AndAnUnansweredRequestTimesOut()
        Dim Replies As New Concurrent.ConcurrentQueue(Of ExecuteArgz)
        Dim Async As New Actor(New ExecuteArgz(T.Channel, New CommonRequest(1, Define.CommandType.GetSerialNumber)))
        AddHandler Async.OnEntityDataArrival, Sub(Ea) Replies.Enqueue(Ea)
        Async.Send()
        ' Waits for the asynchronous reply to arrive before the second, synchronous request for
        ' the same command.
        Assert.True(Gate.WaitUntil(Function() Replies.Count > 0))
        Execute(New CommonRequest(1, Define.CommandType.GetSerialNumber))
        ' The 300 ms pause gives a second event time to reach Replies, if the handler were ever to
        ' fire again.
        Threading.Thread.Sleep(300)
        Assert.Equal("00-00-" & TerminalFixture.Mac, CType(Assert.Single(Replies).CallbackEntity, GetSerialNumberEntity).SerialNumber)

        ' The stub never answers an acknowledgement, so this request can only end when the 500 ms
        ' timeout runs out.
        Dim Ack As New Actor(New ExecuteArgz(T.Channel, New RealtimeTransactionRequest(1, 99))) With {.TimeoutMinisecond = 500}
        Dim Start As Date = Now
        Dim Late As ExecuteArgz = Ack.SendAndReceive()
        ' Must have waited about the timeout: at least 0.4 seconds, and well under five.
        Assert.InRange((Now - Start).TotalSeconds, 0.4, 5)
        Assert.False(Late.IsCompleted)
        Assert.Equal("Time Out!", Late.ErrorMessage)
    End Sub

    ' A camera image the terminal pushes (0x52) is parsed, JPEG and log fields, into the event the
    ' program takes; one the program captured itself reaches the same event through
    ' Tools.RaiseIPCameraCaptured, as WelsarexEventCenter sends it.
    <Fact>
    Public Sub IPCameraCaptured_FromTheTerminalAndFromThePC_ReachTheSameEvent()
        ' An 8 by 6 JPEG is written to a temporary file. The stub reads it from that path and
        ' pushes it to the listener.
        Dim Jpeg As String = IO.Path.GetTempFileName
        Using Picture As New Bitmap(8, 6)
            Picture.Save(Jpeg, Imaging.ImageFormat.Jpeg)
        End Using
        Dim Got As New Concurrent.ConcurrentQueue(Of ExecuteArgz)
        Dim Handler As CurrentService.OnIPCameraCapturedInJpegEventHandler = Sub(Ea) Got.Enqueue(Ea)
        AddHandler CurrentService.OnIPCameraCapturedInJpeg, Handler
        Try
            T.Channel()
            T.Tell("capture 1 2 6 1001 12345678 " & Jpeg)
            Assert.True(Gate.WaitUntil(Function() Got.Count > 0))
            ' Exactly one event has arrived at this point, the one the terminal pushed.
            Dim Pushed As IPCameraCapturedInJPEGEntity = Got.Single.CallbackEntity
            Assert.Equal(IO.File.ReadAllBytes(Jpeg), Pushed.CapturedImageBytes)
            ' Decoding the pushed bytes must give back the 8 by 6 size that was saved.
            Assert.Equal(New Size(8, 6), Pushed.CapturedImage.Size)
            Assert.Equal({"1", "Door02", "1001", "12345678"}, {CStr(Pushed.TerminalID), Pushed.DoorNo.ToString, CStr(Pushed.UserID), Pushed.CardNo})

            ' The entity is built here with an empty channel and no request. The completion flag
            ' and command type are set by the initializer.
            Dim Own As New ExecuteArgz(String.Empty, Nothing) With {.CallbackEntity = New IPCameraCapturedInJPEGEntity With {.TerminalID = 1, .DoorNo = Define.DoorNo.Door01, .EntryDate = Now, .CapturedImageBytes = Pushed.CapturedImageBytes},
                                                                    .CommandType = Define.CommandType.IPCameraCapturedinJPEG, .IsCompleted = True}
            Tools.RaiseIPCameraCaptured(Own)
            ' The handler must receive this exact instance.
            Assert.Same(Own, Got.Last)
        Finally
            RemoveHandler CurrentService.OnIPCameraCapturedInJpeg, Handler
            ' The temporary image is deleted in the Finally clause whether or not the asserts
            ' pass.
            IO.File.Delete(Jpeg)
        End Try
    End Sub
End Class
