Imports System.Net
Imports System.Net.Sockets
Imports CloudServer

''' <summary>
''' A client of the cloud link in the test itself, in CloudServer's own framing (Func).
''' </summary>
Friend Module CloudLink
    ''' <summary>
    ''' Wraps Body in a lists root, turns the XML into a frame and stamps the command on it before
    ''' the checksum is set, so a checksum taken over the frame covers the command byte.
    ''' </summary>
    Public Function Frame(ByVal Cmd As Dfn.CommandType, ByVal Body As String) As Byte()
        Dim Doc As New Xml.XmlDocument
        Doc.LoadXml("<lists>" & Body & "</lists>")
        Dim B As Byte() = Func.GenerateBytesByXML(Doc)
        Func.SetCommand(B, Cmd)
        Func.SetCheckSum(B)
        Return B
    End Function

    ''' <summary>
    ''' Reads one whole frame: it first fills a 6-byte header, then grows the buffer to the length
    ''' Func.GetDefinedLength finds there and keeps receiving until that many bytes are in. For a
    ''' 13-byte status frame, 6 bytes come first, B becomes 13 long and 7 more are read.
    ''' </summary>
    Public Function ReadFrame(ByVal Sck As Socket) As Byte()
        Dim B As Byte() = New Byte(5) {}
        Dim Got As Integer = 0
        Do While Got < B.Length
            Dim N As Integer = Sck.Receive(B, Got, B.Length - Got, SocketFlags.None)
            ' Receive returns 0 only when the peer has closed, so this turns a close in mid-frame
            ' into an exception instead of an endless loop.
            If N = 0 Then Throw New SocketException(SocketError.ConnectionReset)
            Got += N
            ' B.Length = 6 makes the resize happen once, on the header only; after it the loop
            ' just fills the rest.
            If Got = 6 AndAlso B.Length = 6 Then ReDim Preserve B(Func.GetDefinedLength(B) - 1)
        Loop
        Return B
    End Function

    ''' <summary>
    ''' The text of a node of a frame's XML body.
    ''' </summary>
    Public Function Node(ByVal B As Byte(), ByVal Path As String) As String
        ' SelectSingleNode returns Nothing for a missing path, so a missing node fails the test
        ' here through InnerText.
        Return Func.GetXMLDocument(B).SelectSingleNode("lists/" & Path).InnerText
    End Function

    ''' <summary>
    ''' Connects (the listener binds on its own thread) and sends the first frame.
    ''' </summary>
    Public Function Connect(ByVal Port As Integer, ByVal First As Byte()) As Socket
        ' The 5-second receive timeout makes ReadFrame and IsClosed throw instead of hanging when
        ' the server sends nothing.
        Dim Sck As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {.ReceiveTimeout = 5000}
        ' Up to 50 tries 100 ms apart, about five seconds, give the listener time to bind; if all
        ' fail, the Send below throws on the unconnected socket.
        For i As Integer = 1 To 50
            Try
                Sck.Connect("127.0.0.1", Port)
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Sck.Send(First)
        Return Sck
    End Function

    ''' <summary>
    ''' Logs in with the password 密码 and the options in Body; returns once the server holds the
    ''' session.
    ''' </summary>
    Public Function Login(ByVal Port As Integer, ByVal Account As String, Optional ByVal Body As String = "") As Socket
        ' The password goes out as plain text with type 0; Host's IsAccountPasswordMatch only
        ' accepts its encrypted form, so the login succeeds only if the server encrypts it before
        ' asking the host.
        Dim Sck As Socket = Connect(Port, Frame(Dfn.CommandType.Login, "<account>" & Account & "</account><password>密码</password><password_type>0</password_type>" & Body))
        ' The login reply must carry a keepalive_interval node of 60.
        Assert.Equal("60", Node(ReadFrame(Sck), "keepalive_interval"))
        ' The reply alone is not taken as proof, so this polls until Current reports the account
        ' as logged in, and the test that follows acts on a registered session.
        Assert.True(Gate.WaitUntil(Function() Current.IsAccountLogin(Account)))
        Return Sck
    End Function

    ''' <summary>
    ''' True when the other side has closed the connection.
    ''' </summary>
    Public Function IsClosed(ByVal Sck As Socket) As Boolean
        Try
            ' A receive of 0 bytes means an orderly close; any bytes that arrive are consumed and
            ' count as still open.
            Return Sck.Receive(New Byte(99) {}) = 0
        Catch ex As SocketException
            ' A timeout or would-block only means nothing came within the receive timeout, so the
            ' connection is still open; any other socket error, such as a reset, counts as closed.
            Return ex.SocketErrorCode <> SocketError.TimedOut AndAlso ex.SocketErrorCode <> SocketError.WouldBlock
        End Try
    End Function
End Module

''' <summary>
''' CloudServer's own listener (127.0.0.1) with a host of the test's own: a client logs in, then its
''' frames reach the server joined, split or damaged; sessions and pushes. In the SqlServer
''' collection: Current is one listener for the process, which ProgramDataTests and LibraryTests open
''' with the program's CloudHelper.
''' </summary>
<Collection("SqlServer")>
Public Class CloudServerTests
    ''' <summary>
    ''' The shared initializer runs before the class is first used, so the listener is open before
    ''' any test in the class runs.
    ''' </summary>
    Private Shared ReadOnly Port As UInt16 = OpenListener()

    ''' <summary>
    ''' Binding a listener to port 0 lets the system pick a free port, which is read and released,
    ''' then given to Current. Current is closed first because it is one listener for the whole
    ''' process and other test classes may already have opened it with another host.
    ''' </summary>
    Private Shared Function OpenListener() As UInt16
        Dim Free As New TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Dim P As UInt16 = CType(Free.LocalEndpoint, IPEndPoint).Port
        Free.Stop()
        Current.Close()
        Current.Initialize(New Host)
        Current.Open("127.0.0.1", P)
        Return P
    End Function

    ''' <summary>
    ''' The host side (004's CloudHelper later): the password of every account is 密码, stored the
    ''' way 004 stores it; opening door N answers N; one terminal.
    ''' </summary>
    Private Class Host
        Implements iFunction
        ''' <summary>
        ''' The account and password type are ignored: every account matches the one encrypted
        ''' password.
        ''' </summary>
        Public Function IsAccountPasswordMatch(Account As String, Password As String, PasswordType As Integer) As Boolean Implements iFunction.IsAccountPasswordMatch
            Return Password = Pool.Encrypt.EncryptString("密码")
        End Function
        Public Function OpenOneDoor(DoorID As Integer) As Integer Implements iFunction.OpenOneDoor
            ' Echoing the door ID lets a test recognise the host's answer in byte 8 of the reply,
            ' for example 7 for door 7.
            Return DoorID
        End Function
        Public Function GetTerminalList() As List(Of iEntity) Implements iFunction.GetTerminalList
            Return New List(Of iEntity) From {New Entity.Terminal With {.TerminalID = 5, .TerminalName = "大门"}}
        End Function
        Public Function IsAccountLogIn(Account As String) As Boolean Implements iFunction.IsAccountLogIn
            ' The host never reports an account as logged in, so any refusal of a second session
            ' must come from Current's own session table.
            Return False
        End Function
        Public Function ExecuteTerminalCommand(En As Entity.TerminalDataContainer) As Entity.TerminalDataContainer Implements iFunction.ExecuteTerminalCommand
            Return En
        End Function
        Public Function GetDatabaseInfo() As Entity.DatabaseInfo Implements iFunction.GetDatabaseInfo
            Return New Entity.DatabaseInfo
        End Function
        Public Sub ReloadTerminalInfoFromDatabase() Implements iFunction.ReloadTerminalInfoFromDatabase
        End Sub
        Public Function GetDoorList() As List(Of iEntity) Implements iFunction.GetDoorList
            Return New List(Of iEntity)
        End Function
        Public Sub SetSysPara(iPara As Integer) Implements iFunction.SetSysPara
        End Sub
        Public Function QueryEntryLog(SqlWhere As String) As List(Of iEntity) Implements iFunction.QueryEntryLog
            Return New List(Of iEntity)
        End Function
        Public Function QueryUserFirstInLastOutLog(SqlWhere As String) As List(Of iEntity) Implements iFunction.QueryUserFirstInLastOutLog
            Return New List(Of iEntity)
        End Function
    End Class

    Private Shared Function Login(ByVal Account As String, Optional ByVal Body As String = "") As Socket
        Return CloudLink.Login(Port, Account, Body)
    End Function

    ''' <summary>
    ''' The result of a login that the server refuses with a 13-byte error frame.
    ''' </summary>
    Private Shared Function Refused(ByVal First As Byte()) As Integer
        ' The socket is disposed after one reply. The reply must be 13 bytes with command byte 9
        ' equal to 1, and byte 8, the error code, is returned.
        Using Sck As Socket = Connect(Port, First)
            Dim Reply As Byte() = ReadFrame(Sck)
            Assert.Equal({13, 1}, {Reply.Length, CInt(Reply(9))})
            Return Reply(8)
        End Using
    End Function

    <Fact>
    Public Sub Frames_JoinedInOneSegmentOrSplitAcrossTwo_EachIsAnswered()
        Using Sck As Socket = Login("joined")
            ' Both frames go in a single Send, so the server can receive them joined in one
            ' segment; the replies are keyed by command because their order is not fixed.
            Sck.Send(GetBuffer.GetReturnByte_Success(Dfn.CommandType.KeepAliveCheck).Concat(Frame(Dfn.CommandType.GetTerminalList, "")).ToArray)
            Dim Replies As New Dictionary(Of Dfn.CommandType, Byte())
            For i As Integer = 1 To 2
                Dim R As Byte() = ReadFrame(Sck)
                Replies(Func.GetCommandType(R)) = R
            Next
            Assert.Equal(13, Replies(Dfn.CommandType.KeepAliveCheck).Length)
            Assert.Equal("大门", Node(Replies(Dfn.CommandType.GetTerminalList), "terminal/terminalname"))

            Dim Door As Byte() = Frame(Dfn.CommandType.OpenOneDoor, "<doorid>7</doorid>")
            ' Three bytes are short of the 6 that hold the length, and the 200 ms pause lets the
            ' server read this partial header before the rest arrives.
            Sck.Send(Door.Take(3).ToArray) ' not even the length yet
            Threading.Thread.Sleep(200)
            Sck.Send(Door.Skip(3).ToArray)
            Dim Reply As Byte() = ReadFrame(Sck)
            Assert.Equal({&H42, 7}, {CInt(Reply(9)), CInt(Reply(8))}) ' OpenOneDoor, the host's answer
        End Using
    End Sub

    <Fact>
    Public Sub Frames_BadChecksumIsDropped_StatusFramesAre13BytesWithResultAndChecksum()
        Using Sck As Socket = Login("checksum")
            Dim Bad As Byte() = Frame(Dfn.CommandType.GetTerminalList, "")
            ' Flipping the low bit of the byte before the terminator breaks only the checksum.
            Bad(Bad.Length - 2) = Bad(Bad.Length - 2) Xor CByte(1)
            Sck.Send(Bad)
            Threading.Thread.Sleep(200)
            ' The first reply read must then belong to this valid frame, which shows the damaged
            ' frame got no answer.
            Sck.Send(Frame(Dfn.CommandType.OpenOneDoor, "<doorid>8</doorid>"))

            Dim Reply As Byte() = ReadFrame(Sck)
            Assert.Equal(13, Reply.Length)
            Assert.Equal(13, Func.GetDefinedLength(Reply))
            Assert.Equal({Func.ACK, Func.STX, &H42, 8, Func.ETX}, {Reply(0), Reply(1), Reply(9), Reply(8), Reply(12)})
            Assert.True(Func.CheckSum(Reply))
            ' After 300 ms nothing more may be waiting, not even a late answer to the damaged
            ' frame.
            Threading.Thread.Sleep(300)
            Assert.Equal(0, Sck.Available)
        End Using
    End Sub

    ' ServerAccount (the account logged on at the PC) and an account already in a session are
    ' refused, and so is a login without its XML; Message tells of each session, which
    ' Current.ShutDown(ChannelID) or a Logout ends, leaving IsAccountLogin false.
    <Fact>
    Public Sub Login_RefusesTheServerAccountAndASecondSession_ShutDownAndLogoutEndIt()
        ' Concurrent queues hold the event arguments because the handlers may be called from the
        ' server's own threads.
        Dim Sessions As New Concurrent.ConcurrentQueue(Of Entity.ClientInfo), Ended As New Concurrent.ConcurrentQueue(Of String)
        Dim OnConnected As Message.OnClientConnectedEventHandler = Sub(En) Sessions.Enqueue(En)
        Dim OnDisconnected As Message.OnClientDisconnectedEventHandler = Sub(Id) Ended.Enqueue(Id)
        AddHandler Message.OnClientConnected, OnConnected
        AddHandler Message.OnClientDisconnected, OnDisconnected
        Current.ServerAccount = "本机"
        Try
            Dim LoginOf As Func(Of String, Byte()) = Function(A) Frame(Dfn.CommandType.Login, "<account>" & A & "</account><password>密码</password><password_type>0</password_type>")
            Assert.Equal(CInt(Dfn.ErrorCode.AccountAlreadyLogin), Refused(LoginOf("本机")))
            ' A success frame for Login has no XML body, which the server must refuse as wrong
            ' XML.
            Assert.Equal(CInt(Dfn.ErrorCode.WrongXMLData), Refused(GetBuffer.GetReturnByte_Success(Dfn.CommandType.Login)))
            Using First As Socket = Login("一次")
                Assert.Equal(CInt(Dfn.ErrorCode.AccountAlreadyLogin), Refused(LoginOf("一次")))
                ' Single requires exactly one connected session for this account, so the refused
                ' second login must not raise OnClientConnected.
                Dim Session As Entity.ClientInfo = Sessions.Single(Function(S) S.Account = "一次")
                Current.ShutDown(Session.ChannelID)
                Assert.True(IsClosed(First))
                Assert.Contains(Session.ChannelID, Ended)
                Assert.False(Current.IsAccountLogin("一次"))
            End Using
            ' After the shutdown the same account can log in again.
            Using Again As Socket = Login("一次")
                Again.Send(Frame(Dfn.CommandType.Logout, ""))
                Assert.True(Gate.WaitUntil(Function() Not Current.IsAccountLogin("一次")))
            End Using
        Finally
            ' Current and Message are shared with the other tests of the collection, so the server
            ' account and the handlers are restored even when an assertion fails.
            Current.ServerAccount = String.Empty
            RemoveHandler Message.OnClientConnected, OnConnected
            RemoveHandler Message.OnClientDisconnected, OnDisconnected
        End Try
    End Sub

    ' Each Tools push reaches the clients that asked for it at login, door logs and images only for
    ' the events of their filter, which SetParameters changes; SysParaChanged reaches every client.
    <Fact>
    Public Sub Tools_EachPushReachesTheClientsThatAskedForIt_WithinTheirEventFilter()
        Using Client As Socket = Login("订阅", "<receive_realtimelog>1</receive_realtimelog><receive_realtime_capturedimage>1</receive_realtime_capturedimage>" &
                                              "<receive_terminalconnection_notification>1</receive_terminalconnection_notification>" &
                                              "<receive_door_statuschanged_notification>1</receive_door_statuschanged_notification><realtimelog_eventfilter>6</realtimelog_eventfilter>"),
              Quiet As Socket = Login("不订阅")
            ' Event 7 is outside this client's filter of 6 and must not arrive.
            Tools.SentToAll_RealtimeDoorLog(New Entity.TerminalLog With {.EventID = 7, .DoorName = "西门"})
            Tools.SentToAll_RealtimeDoorLog(New Entity.TerminalLog With {.EventID = 6, .DoorName = "东门", .DateTime = Now})
            Tools.SentToAll_RealtimeImageLog(New Entity.ImageLog With {.EventID = 6, .CapturedImageBytes = {&HFF, &HD8}, .EntryDate = Now})
            Tools.SendToAll_TerminalConnected(New Entity.Terminal With {.TerminalID = 5, .TerminalName = "大门"})
            Tools.SendToAll_TerminalDisconnected(New Entity.Terminal With {.TerminalID = 5, .TerminalName = "大门"})
            Tools.SendToAll_DoorStatusChanged(New Entity.Door With {.DoorID = 3, .IsOnline = True, .DoorSensorStatus = 2, .DoorSecurityStatus = 1})
            Tools.SendToAll_SysParaChanged()
            Dim Got As New Dictionary(Of Dfn.CommandType, Byte())
            ' Six frames are expected, one for each push that passes the filter; Got.Add throws on
            ' a second frame of the same command, such as a log for event 7.
            For i As Integer = 1 To 6
                Dim F As Byte() = ReadFrame(Client)
                Got.Add(Func.GetCommandType(F), F)
            Next
            Assert.Equal("东门", Node(Got(Dfn.CommandType.RealtimeLogTransaction), "doorname"))
            Assert.Equal("FFD8", Node(Got(Dfn.CommandType.RealtimeCapturedImageTransaction), "capturedimagebytes"))
            Assert.Equal("大门", Node(Got(Dfn.CommandType.TerminalConnected), "terminalname"))
            Assert.Equal("5", Node(Got(Dfn.CommandType.TerminalDisconnected), "terminalid"))
            ' IsOnline True must come out as onlinestatus 1.
            Assert.Equal({"3", "1", "2", "1"}, {"doorid", "onlinestatus", "door_sensor_status", "door_security_status"}.Select(Function(N) Node(Got(Dfn.CommandType.DoorStatusChanged), N)))
            ' SysParaChanged is a 13-byte status frame with no XML body.
            Assert.Equal(13, Got(Dfn.CommandType.SysParaChanged).Length)
            ' The first frame the unsubscribed client sees must be SysParaChanged, so none of the
            ' earlier pushes reached it.
            Assert.Equal(Dfn.CommandType.SysParaChanged, Func.GetCommandType(ReadFrame(Quiet)))

            Client.Send(Frame(Dfn.CommandType.SetParameters, "<update_realtimelog_eventfilter>1</update_realtimelog_eventfilter><realtimelog_eventfilter>7</realtimelog_eventfilter>"))
            Dim Ack As Byte() = ReadFrame(Client)
            ' Byte 9 is the command (4, SetParameters) and byte 8 the result (0, success).
            Assert.Equal({&H4, 0}, {CInt(Ack(9)), CInt(Ack(8))}) ' SetParameters, success
            Tools.SentToAll_RealtimeDoorLog(New Entity.TerminalLog With {.EventID = 7, .DoorName = "西门"})
            Assert.Equal("西门", Node(ReadFrame(Client), "doorname"))
            Threading.Thread.Sleep(300)
            ' After 300 ms neither socket may hold any other frame.
            Assert.Equal(0, Quiet.Available + Client.Available)
        End Using
    End Sub
End Class
