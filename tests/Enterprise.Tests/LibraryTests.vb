' The library entry points of specs/libraries.md §3 and the test that runs each.
'
' 3.1 TaldaLia
'   CurrentService.StartListen(IP, Port) ............ TerminalFixture (TaldaLiaTests and every test with stubs/Terminal)
'   StartListen(), (IP), (Port), (IP, Port, ErrorHandler), StopListen, Port, IP ... LibraryTests.StartListen_…
'   OnConnected, IsAlive, Settings.MacAddressList, TimeOutOfKeepAlive kept ... TaldaLiaTests.Listener_…
'   ShutDown, OnDisconnected, GetModelType, TimeOutOfKeepAlive past, TimeOutOfConnection ... LibraryTests.ShutDownAndTimeouts_…
'   SendingQueue.Send, Actor.SendAndReceive, Events.OnEntityDataArrivalEvent and OnEntityListArrivalEvent,
'     each Request class, Settings.DORTAVOHasFP .... TaldaLiaTests.Requests_… (DoorSetting/GetDoorSetting: MonitorTests
'     .TerminalAndDoor_…; the log downloads: MonitorTests.ControlCenter_…)
'   Actor.Send, TimeoutMinisecond ................... TaldaLiaTests.Actor_…
'   Events.OnRealtimeTransactionEvent, RealtimeTransactionRequest ... TaldaLiaTests.RealtimeLog_…;
'     CurrentService.OnRealtimeTransaction ......... EventCenterTests (through Pool.EventCenter)
'   Events.OnIPCameraCapturedInJpegEvent, CurrentService.OnIPCameraCapturedInJpeg, Tools.RaiseIPCameraCaptured
'                                                  ... TaldaLiaTests.IPCameraCaptured_…
'   Events.OnDoorStatusChangedEvent, CurrentService.GetDoorStatusList ... MonitorTests.MapAdded_…
'   SendingQueue.SendBytesData, Events.OnBytesDataArrival ... LibraryTests.CloudServer_HostCallbacks_… (0x80)
'   Define.GetFunctionKeyString ..................... LibraryTests.GetFunctionKeyString_…
'   Events.OnSendErrorEvent: never raised (M-T6); a failed send comes as OnEntityDataArrivalEvent (ShutDownAndTimeouts_…).
'   AuthenticateMD5PasscodeRequest: Friend, sent only when a vendor Update.dat turns the passcode on; no test.
'
' 3.2 CloudServer
'   Current.Initialize, Open(IP, Port), GetBuffer.* (every reply) ... CloudServerTests.Frames_…
'   Open(), Open(IP), Open(Port) .................... LibraryTests.CloudServerOpen_…
'   ServerAccount, IsAccountLogin, ShutDown, Message.OnClientConnected and OnClientDisconnected ... CloudServerTests.Login_…
'   iFunction IsAccountPasswordMatch, IsAccountLogIn, GetTerminalList, OpenOneDoor, and
'     Tools.SentToAll_RealtimeDoorLog from the program ... ProgramDataTests.CloudServer_…
'   iFunction GetDoorList, QueryEntryLog, QueryUserFirstInLastOutLog, ExecuteTerminalCommand, GetDatabaseInfo,
'     ReloadTerminalInfoFromDatabase, SetSysPara .. LibraryTests.CloudServer_HostCallbacks_…
'   Tools.SentToAll_* and SendToAll_* (all six), the event filter and SetParameters ... CloudServerTests.Tools_…
'
' 3.3 Custom
'   New PanelParentControl(IconSizeType), Add, Items(title), Items(index), Count, PanelControl.Add, Collapsed
'                                                  ... CustomTests.NavigationPanel_ItemRunsHandler_…
'   New PanelParentControl(BarImage), (BarImage, IconType), Clear ... CustomTests.NavigationPanel_BarImage…
'   PanelControl.Focus is Control.Focus: nothing of the library's own to test.
Imports System.Net.Sockets
Imports Solledex
Imports Solledex.DBData
Imports TaldaLia.Service

''' <summary>
''' The library entry points the other library tests leave: the listeners' overloads and ends, and
''' CloudServer's host callbacks as the program answers them.
''' </summary>
<Collection("SqlServer")>
Public Class LibraryTests
    Private ReadOnly Server As SqlServerFixture

    Public Sub New(ByVal Server As SqlServerFixture)
        Me.Server = Server
    End Sub

    Private Shared Function Accepts(ByVal Port As Integer) As Boolean
        Try
            Using C As New TcpClient("127.0.0.1", Port)
            End Using
            Return True
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ' StartListen as MainForm calls it ((IP, Port) or (Port)) and its other overloads: each keeps the IP
    ' and port it is given for the next call; StopListen closes the port; a bind error goes to the
    ' ErrorHandler given instead of a message box.
    <Fact>
    Public Sub StartListen_OverloadsKeepTheLastIPAndPort_StopListenCloses_BindErrorGoesToTheHandler()
        Dim P1 As Integer = StandIn.FreePort, P2 As Integer = StandIn.FreePort
        Try
            CurrentService.StartListen("127.0.0.1", CUShort(P1))
            Assert.Equal({"127.0.0.1", CStr(P1)}, {CurrentService.IP, CStr(CurrentService.Port)})
            Assert.True(Accepts(P1))
            CurrentService.StopListen()
            ' Under Mono the closed port may still accept for a moment.
            Assert.True(Gate.WaitUntil(Function() Not Accepts(P1)))
            CurrentService.StartListen()
            Assert.True(Accepts(P1))
            CurrentService.StopListen()
            CurrentService.StartListen(CUShort(P2))
            Assert.Equal({"127.0.0.1", CStr(P2)}, {CurrentService.IP, CStr(CurrentService.Port)})
            Assert.True(Accepts(P2))
            CurrentService.StopListen()
            CurrentService.StartListen("127.0.0.1")
            Assert.True(Accepts(P2))
            Dim Errors As New List(Of Exception)
            CurrentService.StartListen("127.0.0.1", CUShort(P2), Sub(ex) Errors.Add(ex))
            Assert.IsType(Of SocketException)(Assert.Single(Errors))
        Finally
            CurrentService.StopListen()
        End Try
    End Sub

    ' Current.Open as MainForm calls it ((IP, Port) or (Port)) and its other overloads keep the IP and
    ' port for the next call.
    <Fact>
    Public Sub CloudServerOpen_OverloadsKeepTheLastIPAndPort()
        Dim P1 As Integer = StandIn.FreePort, P2 As Integer = StandIn.FreePort
        Dim Open As Action(Of Action, Integer) = Sub(Start, Port)
                                                     CloudServer.Current.Close()
                                                     Start()
                                                     Assert.True(Gate.WaitUntil(Function() Accepts(Port)), "port " & Port)
                                                 End Sub
        Try
            Open(Sub() CloudServer.Current.Open("127.0.0.1", CUShort(P1)), P1)
            Open(Sub() CloudServer.Current.Open(CUShort(P2)), P2)
            Open(Sub() CloudServer.Current.Open(), P2)
            Open(Sub() CloudServer.Current.Open("127.0.0.1"), P2)
            CloudServer.Current.Close()
            Assert.False(Accepts(P2))
        Finally
            CloudServer.Current.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A terminal's first keep-alive, 80 bytes, model 0 (two doors), with the MAC Mac.
    ''' </summary>
    Private Shared Function KeepAlive(ByVal TerminalID As Integer) As Byte()
        Dim F(79) As Byte
        F(0) = 9 : F(1) = 3 : F(5) = 80 : F(7) = CByte(TerminalID) : F(9) = &H50
        Array.Copy(New Byte() {0, &H11, &H22, &H33, &H44, &H77}, 0, F, 10, 6)
        F(78) = CByte(F.Take(78).Sum(Function(B) CInt(B)) Mod 256)
        F(79) = 4
        Return F
    End Function

    Private Const Mac As String = "00-11-22-33-44-77"

    ' ShutDown(ChannelID) drops a terminal: OnDisconnected, IsAlive and GetModelType follow, the socket
    ' is closed and a request on the old channel fails as "Not connected". A terminal that falls silent
    ' is dropped after TimeOutOfKeepAlive, and a connection that never speaks after TimeOutOfConnection.
    <Fact>
    Public Sub ShutDownAndTimeouts_DropTheTerminal()
        Dim Port As Integer = StandIn.FreePort
        Dim Up As New Concurrent.ConcurrentQueue(Of TaldaLia.Entity.TerminalEntity), Down As New Concurrent.ConcurrentQueue(Of TaldaLia.Entity.TerminalEntity)
        Dim OnUp As CurrentService.OnConnectedEventHandler = Sub(En) Up.Enqueue(En)
        Dim OnDown As CurrentService.OnDisconnectedEventHandler = Sub(En) Down.Enqueue(En)
        AddHandler CurrentService.OnConnected, OnUp
        AddHandler CurrentService.OnDisconnected, OnDown
        TaldaLia.Settings.MacAddressList.Add(Mac)
        TaldaLia.Settings.TimeOutOfKeepAlive = 2
        TaldaLia.Settings.TimeOutOfConnection = 1
        CurrentService.StartListen("127.0.0.1", CUShort(Port))
        Try
            Using Sck As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {.ReceiveTimeout = 5000}
                Sck.Connect("127.0.0.1", Port)
                Sck.Send(KeepAlive(3))
                Assert.True(Gate.WaitUntil(Function() Up.Any(Function(T) T.TerminalID = 3)))
                Dim Channel As String = Up.Single(Function(T) T.TerminalID = 3).ChannelID
                Assert.True(CurrentService.IsAlive(Channel))
                Assert.Equal(TaldaLia.Define.ModelType.DORTAVO, CurrentService.GetModelType(Channel))
                CurrentService.ShutDown(Channel)
                Assert.Equal(Channel, Down.Single.ChannelID)
                Assert.False(CurrentService.IsAlive(Channel))
                Assert.Equal(TaldaLia.Define.ModelType.Unkown, CurrentService.GetModelType(Channel))
                Assert.Equal(64, Sck.Receive(New Byte(99) {})) ' the answer to the keep-alive, then the end
                Assert.True(IsClosed(Sck))
                Dim Late As ExecuteArgz = New Actor(New ExecuteArgz(Channel, New TaldaLia.Request.PulseOpenDoorRequest(3, TaldaLia.Define.DoorNo.Door01))).SendAndReceive()
                Assert.Equal({"False", "Not connected"}, {CStr(Late.IsCompleted), Late.ErrorMessage})
            End Using
            Using Silent As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp), Mute As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {.ReceiveTimeout = 5000}
                Silent.Connect("127.0.0.1", Port)
                Silent.Send(KeepAlive(4))
                Assert.True(Gate.WaitUntil(Function() Up.Any(Function(T) T.TerminalID = 4)))
                Assert.True(Gate.WaitUntil(Function() Down.Any(Function(T) T.TerminalID = 4)))
                Mute.Connect("127.0.0.1", Port)
                Assert.True(IsClosed(Mute))
            End Using
        Finally
            CurrentService.StopListen()
            RemoveHandler CurrentService.OnConnected, OnUp
            RemoveHandler CurrentService.OnDisconnected, OnDown
            TaldaLia.Settings.MacAddressList.Remove(Mac)
            TaldaLia.Settings.TimeOutOfKeepAlive = 75
            TaldaLia.Settings.TimeOutOfConnection = 10
        End Try
    End Sub

    ' The function key of a door log, as the log query (CloudHelper.QueryEntryLog) names it.
    <Fact>
    Public Sub GetFunctionKeyString_NamesEachRangeOfKeys()
        Assert.Equal({"None", "F1", "F1+1", "F1+99", "F2", "F2+49", "F3", "F3+1", "F4", "F4+99", "0x191"},
                     {0, 1, 2, 100, 101, 150, 201, 202, 301, 400, 401}.Select(AddressOf TaldaLia.Define.GetFunctionKeyString))
    End Sub

    ' iFunction's callbacks as the program answers them (CloudHelper on the program's database, with
    ' stubs/Terminal online through WelsarexEventCenter): the door list with the doors' states, both
    ' log queries, a terminal frame passed through (ExecuteOneCloudCommand: SendBytesData and
    ' OnBytesDataArrival), the database, the terminal list reloaded and a system parameter set.
    <Fact>
    Public Sub CloudServer_HostCallbacks_AnsweredThroughCloudHelper()
        Gate.LogOn()
        Module1.DBStore.AddUser(New UserEntity With {.UserName = "cloud", .Password = Pool.Encrypt.EncryptString("密码")})
        Module1.DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 1, .TerminalName = "东门岗"})
        Solledex.Terminal.LoadTerminalFromDB()
        Dim Door As New Door With {.TerminalID = 1, .DoorIndex = 2, .DoorName = "东门"}
        Module1.DBStore.AddDoor(Door)
        Dim Port As Integer = StandIn.FreePort
        WelsarexEventCenter.ini()
        CloudServer.Current.Close()
        CloudServer.Current.Initialize(New CloudHelper)
        CloudServer.Current.Open("127.0.0.1", CUShort(Port))
        Try
            Using T As New TerminalFixture, Client As Socket = CloudLink.Login(Port, "cloud")
                Dim Ask As Func(Of CloudServer.Dfn.CommandType, String, Byte()) = Function(Cmd, Body)
                                                                                    Client.Send(Frame(Cmd, Body))
                                                                                    Return ReadFrame(Client)
                                                                                End Function
                Assert.True(Gate.WaitUntil(Function() Solledex.Terminal.GetChannelID(1) <> String.Empty))
                Dim Doors As Byte() = Ask(CloudServer.Dfn.CommandType.GetDoorList, "")
                Assert.Equal({"1", "1", "2", "2"}, {"terminalid", "onlinestatus", "door_sensor_status", "door_security_status"}.Select(Function(N) Node(Doors, "door[doorname='东门']/" & N)))

                T.Tell("log 1 2 6 1001 24681357")
                Assert.True(Gate.WaitUntil(Function() CInt(Pool.DBCommon.ExecuteScalar("select count(*) from DoorLog where CardNo='24681357'")) = 1))
                Dim Person As String = "<persontype>2</persontype><personvalue>24681357</personvalue>"
                Dim Logs As Byte() = Ask(CloudServer.Dfn.CommandType.QueryEntryLog, Person)
                Assert.Equal({"东门", "6", "None"}, {"doorname", "eventid", "functionkey"}.Select(Function(N) Node(Logs, "log/" & N)))
                Assert.Equal("东门", Node(Ask(CloudServer.Dfn.CommandType.QueryUserFirstInLastOutLog, Person), "log/firstin_door"))

                Dim Frame13 As Byte() = {7, 3, 0, 0, 0, 11, 0, 1, &H13, 0, 4} ' TaldaLia's GetSerialNumber to terminal 1
                Frame13(9) = CByte(Frame13.Take(9).Sum(Function(B) CInt(B)) Mod 256)
                Dim Passed As Byte() = Ask(CloudServer.Dfn.CommandType.TerminalDataTransfer, "<terminalid>1</terminalid><terminalcommand>19</terminalcommand><bytesdata>" & CloudServer.Func.GetHexStringFromBytes(Frame13) & "</bytesdata>")
                Assert.Equal("1", Node(Passed, "is_execute_success"))
                Dim Answer As Byte() = CloudServer.Func.GetBytesFromHexString(Node(Passed, "bytesdata"))
                Assert.Equal({9, 3, &H13}, {CInt(Answer(0)), CInt(Answer(1)), CInt(Answer(9))})
                Assert.Equal("00-00-" & TerminalFixture.Mac, BitConverter.ToString(Answer, 16, 8))

                Assert.Contains("127.0.0.1," & Server.Port, Node(Ask(CloudServer.Dfn.CommandType.GetDatabaseInfo, ""), "connectionstring"))

                Module1.DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 2, .TerminalName = "西门岗"})
                Assert.Equal(&H82, CInt(Ask(CloudServer.Dfn.CommandType.TerminalChangedByClient, "")(9)))
                Assert.Equal("西门岗", Node(Ask(CloudServer.Dfn.CommandType.GetTerminalList, ""), "terminal[terminalid='2']/terminalname"))

                ' SetSysPara has no reply: the mail setting saved is the one MailCenter sends with
                Pool.MailCenter.ApplySetting(New Pool.XMLFunc(String.Empty))
                Dim Mail As New Pool.XMLFunc(String.Empty)
                Mail.WriteConfig("Email/SmtpServer", "127.0.0.1")
                Mail.WriteConfig("Email/SmtpPort", CStr(StandIn.FreePort))
                Mail.WriteConfig("Email/From", "estate@example.com")
                Module1.DBStore.AddSysPara(New SysPara With {.Flag = Para.SysParaType.EmailNotify, .Data = Mail.ToByteArray})
                Client.Send(Frame(CloudServer.Dfn.CommandType.SetSysPara, "<para_flag>" & CInt(Para.SysParaType.EmailNotify) & "</para_flag>"))
                Dim Err As String = Nothing
                Assert.True(Gate.WaitUntil(Function() Not Pool.MailCenter.Send("owner@example.com", "测试", Err) AndAlso Err <> "没有设置邮件服务器"), Err)
            End Using
        Finally
            RemoveHandler CurrentService.OnConnected, AddressOf Solledex.Terminal.Add
            RemoveHandler CurrentService.OnDisconnected, AddressOf Solledex.Terminal.SetOffLine
            CloudServer.Current.ShutDownAll()
            CloudServer.Current.Close()
            Pool.DBCommon.ExecuteNonQuery("delete from DoorLog where CardNo='24681357'")
            Pool.DBCommon.ExecuteNonQuery("delete from sysPara where Flag=5")
            Module1.DBStore.DeleteDoor(Door.DoorID)
            Module1.DBStore.DeleteTerminal(1)
            Module1.DBStore.DeleteTerminal(2)
            Module1.DBStore.DeleteUser(New List(Of String) From {"cloud"})
        End Try
    End Sub
End Class
