Imports System.Net
Imports System.Threading
Imports TaldaLia.Entity
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports TaldaLia.Define
Imports TaldaLia.Func

Namespace Service
    ''' <summary>
    ''' All members are Shared, so the process keeps one server state: the listening sockets, one
    ''' Worker per connected channel and the latest door status list per terminal. Open starts
    ''' listening, OnSocketAccepted passes each connection to HandleAccepted for the handshake, and
    ''' ShutDown removes a channel and raises OnDisconnectedEvent.
    ''' </summary>
    Class ServiceModel
        Private Shared ListenSocket As Socket = Nothing
        Private Shared listenThread As Thread = Nothing
        ''' <summary>
        ''' Keyed by ChannelID, and each Worker holds its connection's socket. Within this class
        ''' every read or change is made inside SyncLock channelCollection.
        ''' </summary>
        Friend Shared channelCollection As New Dictionary(Of String, Worker)
        ''' <summary>
        ''' Keyed by TerminalID. A terminal's list is replaced on each successful handshake and
        ''' removed when its channel is shut down.
        ''' </summary>
        Public Shared doorCollection As New Dictionary(Of Integer, List(Of DoorStatusEntity))
        ''' <summary>
        ''' Default port, also used by OpenListen when the port passed in is 0.
        ''' </summary>
        Private Shared _listenPort As Integer = 2000
        Private Shared _IPAddress As String = String.Empty
        ''' <summary>
        ''' Set before Patch runs, so the PatchReader step in BeginTo runs only on the first listen
        ''' of the process, even if it throws.
        ''' </summary>
        Private Shared IsPasscodeChecked As Boolean = False

        ''' <summary>
        ''' Each socket that BeginTo binds, kept so that DisposeListen can close all of them.
        ''' </summary>
        Private Shared ListenSCKList As New List(Of Socket)
        ''' <summary>
        ''' Challenge keys sent to terminals that have not yet answered. Handshakes run on several
        ''' accept callbacks at once, so the set is locked on itself.
        ''' </summary>
        Private Shared PendingChallenges As New HashSet(Of Integer)

        Private Shared _ErrorHandler As ErrorHandler = Nothing

        ''' <summary>
        ''' A Nothing ErrorFunction keeps the handler set earlier, so a later call cannot clear it.
        ''' </summary>
        Public Shared Sub Open(ByVal ListenIP As String, ByVal ListenPort As UInt16, ByVal ErrorFunction As ErrorHandler)
            If (Not IsNothing(ErrorFunction)) Then
                _ErrorHandler = ErrorFunction
            End If
            OpenListen(ListenIP, ListenPort)
        End Sub
        Private Shared Sub OpenListen(ByVal ListenIP As String, ByVal ListenPort As UInt16)
            Dim iPEndP As IPEndPoint = Nothing

            ' ListenPort is UInt16, so only 0 can meet this test, and it becomes 2000.
            If (ListenPort <= 0 OrElse ListenPort > 65535) Then ListenPort = 2000
            ' When no address is given, the first IPv4 address of the local host entry is used,
            ' with loopback as the fallback when there is none.
            If (String.IsNullOrEmpty(ListenIP)) Then
                Dim IPHE As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry("")
                For Each IPA As System.Net.IPAddress In IPHE.AddressList
                    If (IPA.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork) Then
                        ListenIP = IPA.ToString()
                        Exit For
                    End If
                Next
                If (String.IsNullOrEmpty(ListenIP)) Then
                    ListenIP = "127.0.0.1"
                End If
            End If

            _IPAddress = ListenIP
            _listenPort = ListenPort
            ' A malformed ListenIP makes IPAddress.Parse throw here, before BeginTo's error
            ' handling applies.
            iPEndP = New IPEndPoint(IPAddress.Parse(ListenIP), ListenPort)

            BeginTo(iPEndP)
        End Sub
        ''' <summary>
        ''' Takes an Object, casts it to IPEndPoint, binds and starts the accept loop. Failures go
        ''' to the registered ErrorHandler. If that handler throws, they go to the log, and if no
        ''' handler is set, to a message box.
        ''' </summary>
        Private Shared Sub BeginTo(ByVal Ob As Object)
            Try
                If (IsPasscodeChecked = False) Then
                    IsPasscodeChecked = True
                    Dim PF As New PatchReader
                    PF.Patch()
                    PF = Nothing
                End If

                Dim iPEndP As IPEndPoint = Nothing
                iPEndP = CType(Ob, IPEndPoint)

                Dim workingSocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                workingSocket.Bind(iPEndP)
                ' Requests a backlog of 10000 pending connections.
                workingSocket.Listen(10000)
                ' Added before the first accept, so DisposeListen can close this socket even while
                ' an accept is pending.
                ListenSCKList.Add(workingSocket)
                RaiseEvent OnServiceStartedEvent(iPEndP)
                ' The listening socket is passed as state so that OnSocketAccepted can re-arm the
                ' same listener.
                workingSocket.BeginAccept(AddressOf OnSocketAccepted, workingSocket)
            Catch ex1 As Threading.ThreadAbortException

            Catch ex As Exception
                If Not IsNothing(_ErrorHandler) Then
                    Try
                        _ErrorHandler.Invoke(ex)
                    Catch exx As Exception
                        WriteLog("ServiceModel.BeginListen", ex.ToString)
                    End Try
                Else
                    MessageBox.Show(ex.Message, "ServiceModel.BeginListen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            End Try
        End Sub
        ''' <summary>
        ''' Each run of this accept callback re-arms BeginAccept, so the listener keeps accepting
        ''' until it is closed.
        ''' </summary>
        Private Shared Sub OnSocketAccepted(ByVal ia As IAsyncResult)
            Dim acceptedSocket As Socket = Nothing

            Try
                Dim ListenSocket As Socket = CType(ia.AsyncState, Socket)
                acceptedSocket = ListenSocket.EndAccept(ia)
                ' Re-armed before HandleAccepted runs. The handshake blocks on Receive for up to
                ' the configured timeout, and without this step one slow terminal would hold up
                ' all new accepts.
                ListenSocket.BeginAccept(AddressOf OnSocketAccepted, ListenSocket)

                HandleAccepted(acceptedSocket)
            Catch ex1 As Threading.ThreadAbortException

            Catch ex2 As SocketException
                ' After a socket error on accept, the listener is re-armed, so one failed
                ' connection does not end the loop.
                Try
                    Dim AcceptSocket As Socket = CType(ia.AsyncState, Socket)
                    If (IsNothing(AcceptSocket)) Then Return

                    AcceptSocket.BeginAccept(AddressOf OnSocketAccepted, AcceptSocket)
                Catch ex4 As Exception

                End Try

            Catch ex As Exception
                ' Any other failure closes the accepted socket, if one was obtained, and then
                ' re-arms. Once DisposeListen has closed the listener, EndAccept and BeginAccept
                ' both throw, the errors are swallowed and the loop stops.
                Try
                    If Not IsNothing(acceptedSocket) Then
                        acceptedSocket.Shutdown(SocketShutdown.Both)
                        acceptedSocket.Close()
                        acceptedSocket = Nothing
                    End If
                Catch exx As Exception

                End Try
                Try
                    Dim AcceptSocket As Socket = CType(ia.AsyncState, Socket)
                    If (IsNothing(AcceptSocket)) Then Return

                    AcceptSocket.BeginAccept(AddressOf OnSocketAccepted, AcceptSocket)
                Catch ex3 As Exception

                End Try

            End Try
        End Sub
        Public Shared Event OnServiceStartedEvent(ByVal LocalEP As IPEndPoint)
        Public Shared Event OnServiceClosedEvent(ByVal LocalEP As IPEndPoint)
        Public Shared Event OnConnectedEvent(ByVal En As TerminalEntity)
        Public Shared Event OnDisconnectedEvent(ByVal En As TerminalEntity)


        'Xác thực = mật khẩu, trên socket: trả lại byte = xâu băm(pas + byte ngẫu nhiên)
        Private Shared Sub HandleAccepted(ByVal sck As Socket)
            ' Runs synchronously on the accept callback thread. The steps are: read a first frame
            ' and answer it, verify an optional passcode challenge, check the MAC address,
            ' register a Worker, then hand reads to the Worker's ReadCallback. Each rejection
            ' closes the socket and returns. ChannelID is kept so the outer Catch can unregister a
            ' channel that failed after registration began.
            Dim ChannelID As String = String.Empty
            Try
                sck.ReceiveBufferSize = 32888
' The code jumps back here after answering a hash request, so a terminal can ask for a hash and
' then send its keep-alive on the same connection.
ReceiveRequest:
                ' New Byte(10000) takes an upper bound, so the buffer holds 10001 bytes.
                Dim byteData() As Byte = New Byte(10000) {}
                ' The setting is in seconds, so 30 gives a 30000 ms timeout. When it expires,
                ' Receive throws and the outer Catch closes the socket.
                sck.ReceiveTimeout = Settings.TimeOutOfConnection * 1000
                Dim bytesReceived As Integer = sck.Receive(byteData)

                ' Frames shorter than 22 bytes get no reply. The offsets 16 to 19 read below fall
                ' within this minimum.
                If (bytesReceived >= 22) Then
                    If byteData(0) <> &H9 OrElse byteData(1) <> &H3 Then  'Header = &H09 ,BT cu trong MIS la &H0
                        sck.Shutdown(SocketShutdown.Both)
                        sck.Close()
                        sck = Nothing
                        Return
                    End If
                    ' Trims the buffer to the bytes actually received, so an 80-byte frame becomes
                    ' 80 elements instead of 10001.
                    ReDim Preserve byteData(bytesReceived - 1)

                    Dim CM_TYPE As CommandType = CommandType.KeepAliveCheck

                    Dim ComdType As CommandType = GetCommandType(byteData)
                    Select Case ComdType
                        Case CommandType.AuthenticatePasscodeWithKeyMD5
                            ' The terminal supplies four random bytes at offsets 16 to 19, and the
                            ' reply is a hash computed over them.
                            Dim ByteRand(3) As Byte
                            ByteRand(0) = byteData(16)
                            ByteRand(1) = byteData(17)
                            ByteRand(2) = byteData(18)
                            ByteRand(3) = byteData(19)
                            Dim IsIssuedChallenge As Boolean
                            ' If those four bytes equal a challenge this server has sent and not
                            ' yet retired, the connection is dropped. This code therefore does not
                            ' produce the answer to one of its own pending challenges.
                            SyncLock PendingChallenges
                                IsIssuedChallenge = PendingChallenges.Contains(BitConverter.ToInt32(ByteRand, 0))
                            End SyncLock
                            If IsIssuedChallenge Then
                                sck.Shutdown(SocketShutdown.Both)
                                sck.Close()
                                sck = Nothing
                                Return
                            End If
                            Dim AMP As New Request.AuthenticateMD5PasscodeRequest(GetTerminalIDFromBytes(byteData), ByteRand)
                            sck.Send(AMP.GetHashBytes)
                            AMP = Nothing
                            ' After the hash is sent, the connection loops back for its next frame
                            ' with a fresh buffer and timeout.
                            GoTo ReceiveRequest
                            Return
                        Case CommandType.KeepAliveCheck, CommandType.KeepAliveCheckV2
                            ' Keep-alive frames must be at least 80 bytes long, and a shorter one
                            ' closes the connection.
                            If bytesReceived < 80 Then
                                sck.Close()
                                sck = Nothing
                                Return
                            Else
                                ' Stored so that the Worker is created for the same keep-alive
                                ' variant the terminal used.
                                CM_TYPE = ComdType
                                Dim TerID As Integer = GetTerminalIDFromBytes(byteData)
                                Dim req As New Request.KeepAliveCheckRequest(TerID, ComdType)
                                sck.Send(req.ByteData)
                                req = Nothing
                            End If
                        Case Else
                            ' Any other first command is refused.
                            sck.Shutdown(SocketShutdown.Both)
                            sck.Close()
                            sck = Nothing
                            Return
                    End Select

                    Dim te As TerminalEntity = GetEntity.GetTerminalEntity(byteData, sck.RemoteEndPoint)
                    If (Settings.IsTerminalPasscodeEnabled) Then
                        ' Draws a 4-byte random challenge that no other pending challenge shares.
                        ' HashSet.Add returns False for a duplicate, so the loop draws again until
                        ' the key is newly added.
                        Dim RandByte(3) As Byte
                        Dim ChallengeKey As Integer
                        Dim IsChallengeRegistered As Boolean = False
                        Using Rng As New RNGCryptoServiceProvider()
                            Do
                                Rng.GetBytes(RandByte)
                                ChallengeKey = BitConverter.ToInt32(RandByte, 0)
                                SyncLock PendingChallenges
                                    IsChallengeRegistered = PendingChallenges.Add(ChallengeKey)
                                End SyncLock
                            Loop Until IsChallengeRegistered
                        End Using

                        ' The Finally removes the challenge on every exit from this block, whether
                        ' success, rejection or exception, so PendingChallenges holds only
                        ' challenges still waiting for a reply.
                        Try
                            Dim AMP As New Request.AuthenticateMD5PasscodeRequest(te.TerminalID, RandByte)
                            sck.Send(AMP.ByteData)

                            Dim bytesBufferReceived(1000) As Byte
                            bytesReceived = sck.Receive(bytesBufferReceived)
                            ' Zero bytes received means the terminal closed its side.
                            If (bytesReceived = 0) Then
                                sck.Close()
                                sck = Nothing
                                Return
                            End If

                            ' IsSuccess looks at the full 1001-byte buffer. The buffer is trimmed
                            ' to the received length only after this test passes.
                            If (Not IsSuccess(bytesBufferReceived)) Then
                                sck.Close()
                                sck = Nothing
                                Return
                            Else
                                ReDim Preserve bytesBufferReceived(bytesReceived - 1)
                            End If
                            Dim RECE As AuthenticateMD5PasscodeEntity = CType(GetEntity.GetOneEntity(bytesBufferReceived), AuthenticateMD5PasscodeEntity)

                            ' The reply must match the challenge sent in RandByte, or the
                            ' connection is dropped.
                            If Not RECE.IsEquel(RandByte) Then
                                sck.Close()
                                sck = Nothing
                                Return
                            End If
                        Finally
                            SyncLock PendingChallenges
                                PendingChallenges.Remove(ChallengeKey)
                            End SyncLock
                        End Try
                    End If

                    ' With no allow list, every terminal is rejected. Otherwise the MAC address
                    ' parsed from the first frame must be on the list.
                    If IsNothing(Settings.MacAddressList) OrElse (Not Settings.MacAddressList.Contains(te.MacAddress)) Then
                        sck.Close()
                        sck = Nothing
                        Return
                    Else
                        te.ProtocolType = "TCP/IP"
                        Dim workerObject As New Worker(CM_TYPE)

                        workerObject.WorkSocket = sck
                        workerObject.TerminalID = te.TerminalID
                        workerObject.ChannelID = te.ChannelID
                        workerObject.ModelType = te.ModelType

                        ChannelID = te.ChannelID

                        Dim IsRecError As Boolean = False 'everything must be successful
                        ' Registration happens as one step under the channel lock, so no other
                        ' handshake or ShutDown sees a terminal half-registered.
                        SyncLock channelCollection
                            Try
                                'kiem tra cung mot Terminal
                                For Each P As KeyValuePair(Of String, Worker) In channelCollection
                                    ' ShutDown takes the same lock, which this thread can
                                    ' re-enter, and removes an entry from the dictionary being
                                    ' enumerated. Exit For right after that ends the enumeration
                                    ' before it can throw.
                                    If (P.Value.TerminalID = te.TerminalID) Then
                                        Dim OldChannelID As String = P.Key
                                        ShutDown(OldChannelID)
                                        Exit For
                                    End If
                                Next
                                ' Dictionary.Add throws if ChannelID is already registered, and
                                ' that exception lands in the Catch below.
                                channelCollection.Add(te.ChannelID, workerObject)

                                If (doorCollection.ContainsKey(te.TerminalID)) Then
                                    doorCollection.Remove(te.TerminalID)
                                End If
                                ' Door statuses are parsed from the first frame and replace any
                                ' earlier list for this terminal.
                                doorCollection.Add(te.TerminalID, workerObject.GetDoorStatusList(byteData))
                            Catch ex As Exception
                                IsRecError = True
                            End Try
                        End SyncLock

                        ' A failed registration becomes an exception, so the outer Catch shuts the
                        ' channel down by ChannelID and closes the socket.
                        If (IsRecError) Then
                            Throw New ArgumentNullException
                        End If

                        ' Raised outside the lock, and only after this terminal's door list has
                        ' been stored.
                        Events.RaiseDoorStatusEvents(te.TerminalID)

                        RaiseEvent OnConnectedEvent(te)

                        Dim StObj As New StateObject
                        StObj.workSocket = sck
                        ' From here, reads on this connection go through the Worker's
                        ' ReadCallback, and this method returns so the accept thread is free.
                        sck.BeginReceive(StObj.Buffer, 0, StObj.BufferSize, SocketFlags.None, AddressOf workerObject.ReadCallback, StObj)
                    End If

                Else
                    ' Reached for frames under 22 bytes, including 0 bytes when the peer
                    ' disconnects at once.
                    byteData = Nothing
                    sck.Shutdown(SocketShutdown.Both)
                    sck.Close()
                    sck = Nothing

                End If
            Catch ex As Exception
                ' On any failure, the channel is unregistered only if ChannelID had been set, and
                ' then the socket is closed. Errors during this cleanup are swallowed.
                Try
                    If Not String.IsNullOrEmpty(ChannelID) Then
                        ShutDown(ChannelID)
                    End If

                    If Not sck Is Nothing Then
                        sck.Shutdown(SocketShutdown.Both)
                        sck.Close()
                        sck = Nothing
                    End If
                Catch exx As Exception

                End Try
            End Try
        End Sub

        ''' <summary>
        ''' Closes every listening socket. Pending BeginAccept calls then fail inside
        ''' OnSocketAccepted and stop re-arming.
        ''' </summary>
        Private Shared Sub DisposeListen()
            For Each sck As Socket In ListenSCKList
                Try
                    sck.Close()
                    sck = Nothing
                Catch ex As Exception

                End Try
            Next
            ListenSCKList.Clear()
            Try
                If Not IsNothing(ListenSocket) Then
                    ListenSocket.Close()
                    ListenSocket = Nothing
                End If
            Catch exxxx As Exception

            End Try

            Try
                If Not listenThread Is Nothing Then
                    listenThread.Abort()
                    listenThread.Join()
                    listenThread = Nothing
                End If
            Catch ex1 As Exception

            End Try
        End Sub
        Public Shared Sub StopListen()
            DisposeListen()
        End Sub


        ''' <summary>
        ''' Removes and disposes the channel's worker, drops its door list and raises
        ''' OnDisconnectedEvent with an "Off Line" entity. An unknown ChannelID does nothing. The
        ''' event is raised while channelCollection is still locked, so handlers run under that
        ''' lock.
        ''' </summary>
        Public Shared Sub ShutDown(ByVal ChannelID As String)
            SyncLock channelCollection
                If channelCollection.ContainsKey(ChannelID) Then
                    Dim worker As Worker = channelCollection.Item(ChannelID)

                    Dim te As New TerminalEntity
                    te.TerminalID = worker.TerminalID

                    If Not IsNothing(worker.WorkSocket) Then
                        Try
                            ' Read before the Dispose below. A failure here only leaves IPAddress
                            ' unset.
                            te.IPAddress = channelCollection.Item(ChannelID).WorkSocket.RemoteEndPoint.ToString
                        Catch ex As Exception

                        End Try
                    End If
                    te.ChannelID = worker.ChannelID
                    te.Status = "Off Line"

                    channelCollection.Remove(ChannelID)

                    worker.Dispose()
                    SyncLock doorCollection
                        If (doorCollection.ContainsKey(te.TerminalID)) Then

                            doorCollection.Remove(te.TerminalID)
                        End If
                    End SyncLock

                    RaiseEvent OnDisconnectedEvent(te)
                End If
            End SyncLock

        End Sub
        ''' <summary>
        ''' Finds the first channel with this TerminalID and tears it down the same way as the
        ''' ChannelID overload, except that the entity has no IPAddress. If the terminal has no
        ''' channel, it returns without doing anything.
        ''' </summary>
        Public Shared Sub ShutDown(ByVal TerminalID As Integer)
            Dim ChannelID As String = String.Empty
            SyncLock channelCollection
                For Each pair As KeyValuePair(Of String, Worker) In channelCollection
                    If pair.Value.TerminalID = TerminalID Then
                        ChannelID = pair.Key
                        Exit For
                    End If
                Next

                If String.IsNullOrEmpty(ChannelID) Then Return

                If channelCollection.ContainsKey(ChannelID) Then
                    Dim te As New TerminalEntity
                    te.TerminalID = TerminalID
                    te.ChannelID = ChannelID
                    te.Status = "Off Line"

                    channelCollection.Item(ChannelID).Dispose()

                    channelCollection.Remove(ChannelID)
                    SyncLock doorCollection
                        If doorCollection.ContainsKey(te.TerminalID) Then
                            doorCollection.Remove(te.TerminalID)
                        End If
                    End SyncLock

                    RaiseEvent OnDisconnectedEvent(te)
                End If
            End SyncLock

        End Sub


        Public Shared ReadOnly Property Port() As Integer
            Get
                Return _listenPort
            End Get
        End Property
        Public Shared ReadOnly Property IP() As String
            Get
                Return _IPAddress
            End Get
        End Property
        ''' <summary>
        ''' Scans the channels linearly, under the same lock that registration uses.
        ''' </summary>
        Public Shared ReadOnly Property IsOnline(ByVal TerminalID As Integer) As Boolean
            Get
                SyncLock channelCollection
                    For Each pair As KeyValuePair(Of String, Worker) In channelCollection
                        If pair.Value.TerminalID = TerminalID Then
                            Return True
                        End If
                    Next
                    Return False
                End SyncLock
            End Get
        End Property
        Public Shared ReadOnly Property IsOnline(ByVal ChannelID As String) As Boolean
            Get
                SyncLock channelCollection
                    If channelCollection.ContainsKey(ChannelID) Then
                        Return True
                    End If
                    Return False
                End SyncLock
            End Get
        End Property
        ''' <summary>
        ''' An unknown channel reports ModelType.Unkown instead of throwing.
        ''' </summary>
        Friend Shared ReadOnly Property GetModelType(ByVal ChannelID As String) As ModelType
            Get
                SyncLock channelCollection
                    If channelCollection.ContainsKey(ChannelID) Then
                        Return channelCollection(ChannelID).ModelType
                    Else
                        Return ModelType.Unkown
                    End If
                End SyncLock
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Carried as the async state of the BeginReceive started in HandleAccepted, pairing the socket
    ''' with its receive buffer.
    ''' </summary>
    Class StateObject
        Public workSocket As Socket = Nothing      ' Client socket.
        Public BufferSize As Integer = 65555       ' Size of receive buffer.
        ''' <summary>
        ''' Declared with BufferSize as its upper bound, so it holds 65556 bytes, and BeginReceive
        ''' asks for one byte fewer than that.
        ''' </summary>
        Public Buffer(BufferSize) As Byte          ' Receive buffer.
        Public SB As New Text.StringBuilder        ' Received data string.
    End Class
End Namespace
