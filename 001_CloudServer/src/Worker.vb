Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Serves one client socket: ReadCallback reassembles frames from received chunks, GenerateEntity
''' answers each complete frame on a pool thread, the shared Tools events push broadcasts through
''' Send, and a timer closes the connection through Current.ShutDown when it falls silent.
''' </summary>
Class Worker

    ''' <summary>
    ''' Key passed to Current.ShutDown whenever this connection must be closed.
    ''' </summary>
    Public ChannelID As String = String.Empty
    Public WorkSocket As Socket = Nothing
    Private _TerminalID As Int32 = 0

    ''' <summary>
    ''' Refreshed on every non-empty receive and read by CheckConnection on a timer thread.
    ''' </summary>
    Private LastArrivalTime As Date
    Private CheckTimer As System.Threading.Timer = Nothing
    ''' <summary>
    ''' Idle limit in seconds, taken from Settings when the Worker is built; with the default 60 it
    ''' is 70, and a later change to KeepAliveInterval affects only Workers created afterwards.
    ''' </summary>
    Public WaitTime As Int32 = Settings.KeepAliveInterval + 10
    ''' <summary>
    ''' Period of the idle check in milliseconds, used for both the first tick and every later one.
    ''' </summary>
    Private TimerInterval As Int32 = 34000
    ''' <summary>
    ''' Per-client subscription flags and event filter, read by the event handlers and rewritten by
    ''' SetParameters.
    ''' </summary>
    Public MyInfo As Entity.ClientInfo = Nothing

    Public Sub New(ByVal Info As Entity.ClientInfo)
        ' The first tick comes only after one full interval and LastArrivalTime is set just below,
        ' so a new connection gets about WaitTime seconds before it can be closed as idle.
        If CheckTimer Is Nothing Then
            CheckTimer = New System.Threading.Timer(AddressOf CheckConnection, "", TimerInterval, TimerInterval)
        End If

        LastArrivalTime = Now()
        MyInfo = Info
        If IsNothing(Info) Then Throw New NullReferenceException

        ' Subscribes to all six shared Tools events; Dispose removes the same six handlers, and
        ' the two lists must stay matched or a disposed Worker keeps receiving broadcasts.
        AddHandler Tools.OnRealtimeDoorLog, AddressOf OnRealtimeDoorLog
        AddHandler Tools.OnRealtimeImageLog, AddressOf OnRealtimeImageLog
        AddHandler Tools.OnTerminalConnected, AddressOf OnTerminalConnected
        AddHandler Tools.OnTerminalDisconnected, AddressOf OnTerminalDisconnected
        AddHandler Tools.OnDoorStatusChanged, AddressOf OnDoorStatusChanged
        AddHandler Tools.OnCommonMustSend, AddressOf OnCommonMust

    End Sub

    ''' <summary>
    ''' Holds the bytes of an unfinished frame carried from one receive to the next; RecAmount
    ''' counts the valid bytes in it and zero means nothing is pending, while SendLength holds the
    ''' frame's defined length once six bytes are known.
    ''' </summary>
    Private RecBytes() As Byte
    Private RecAmount As Int32 = 0 '現在暫存的總數
    Private SendLength As UInt32 = 0 '現在需要確認的封包總數


    ''' <summary>
    ''' Completion handler for one asynchronous receive: it dispatches whole frames or stores the
    ''' partial tail, then clears the buffer and starts the next receive, so only one receive is
    ''' outstanding and chunks are examined in arrival order.
    ''' </summary>
    Public Sub ReadCallback(ByVal ar As IAsyncResult)

        Try
            Dim clientSocket As Socket
            Dim state As StateObject = ar.AsyncState
            clientSocket = state.workSocket

            Dim bytesRead As Int32 = clientSocket.EndReceive(ar)
            If bytesRead > 0 Then

                ' Any data, even a partial or invalid frame, counts as activity for the idle
                ' check.
                LastArrivalTime = Now()

                Try

                    ' Fast path for a chunk that begins with a frame header: an exactly sized,
                    ' valid frame is queued and the accumulation logic below is skipped.
                    If bytesRead > 10 AndAlso state.Buffer(0) = Func.ACK AndAlso state.Buffer(1) = Func.STX Then

                        Dim OneLength As Int32 = Func.GetDefinedLength(state.Buffer)
                        If bytesRead = OneLength Then
                            If state.Buffer(OneLength - 1) = Func.ETX Then

                                Dim x2(OneLength - 1) As Byte
                                Array.Copy(state.Buffer, 0, x2, 0, OneLength)
                                If Func.CheckSum(x2) Then
                                    ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, x2)
                                    Exit Try
                                End If

                            End If
                        ElseIf bytesRead > OneLength Then
                            ' Several frames arrived together: SplitData queues the complete ones
                            ' and leaves the unfinished tail in x2, or Nothing when every byte was
                            ' used.
                            Dim x2(bytesRead - 1) As Byte
                            Array.Copy(state.Buffer, 0, x2, 0, bytesRead)

                            SplitData(x2)
                            If IsNothing(x2) Then
                                Exit Try
                            End If
                            bytesRead = x2.Length

                            ' The tail is moved to the front of the buffer and bytesRead shrunk to
                            ' its length, so the code below treats it as a fresh chunk.
                            Array.Copy(x2, 0, state.Buffer, 0, bytesRead)

                        End If

                    End If


                    ' No partial frame is pending, so this chunk has to start a new one.
                    If RecAmount = 0 Then

                        If bytesRead >= 6 Then

                            If state.Buffer(0) = Func.ACK AndAlso state.Buffer(1) = Func.STX Then

                                ' RecBytes is sized to the chunk here so the partial case below
                                ' can store it.
                                SendLength = Func.GetDefinedLength(state.Buffer)
                                ReDim RecBytes(bytesRead - 1)
                                If SendLength = bytesRead Then

                                    If state.Buffer(SendLength - 1) = Func.ETX Then

                                        Dim D1() As Byte = Nothing
                                        ReDim D1(SendLength - 1)
                                        System.Array.Copy(state.Buffer, 0, D1, 0, SendLength)
                                        If Func.CheckSum(D1) Then
                                            ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, D1)

                                        End If


                                    End If

                                ElseIf SendLength > bytesRead Then

                                    ' The frame is longer than the chunk, so it is kept and the
                                    ' next receive continues it. Example: defined length 20 and a
                                    ' chunk of 8 bytes give RecAmount 8 and SendLength 20.
                                    System.Array.Copy(state.Buffer, 0, RecBytes, 0, bytesRead)
                                    RecAmount = bytesRead
                                Else

                                    ' More bytes than one frame: complete frames are queued and
                                    ' only the tail is kept as pending data.
                                    Dim x2(bytesRead - 1) As Byte
                                    Array.Copy(state.Buffer, 0, x2, 0, bytesRead)

                                    SplitData(x2)
                                    If IsNothing(x2) Then
                                        Exit Try
                                    End If
                                    RecAmount = x2.Length
                                    ReDim RecBytes(RecAmount - 1)
                                    Array.Copy(x2, 0, RecBytes, 0, RecAmount)



                                End If
                            End If
                        Else
                            ' Fewer than six bytes cannot reveal the length yet, so they are
                            ' stored whatever they contain and the length is read once the total
                            ' reaches six; a chunk of six or more bytes without the ACK STX header
                            ' is not kept.
                            ReDim RecBytes(bytesRead - 1)
                            System.Array.Copy(state.Buffer, 0, RecBytes, 0, bytesRead)
                            RecAmount = bytesRead

                        End If


                    Else
                        ' Continuation chunk: RecBytes grows only when the appended bytes would
                        ' not fit.
                        If RecBytes.Length < (RecAmount + bytesRead) Then ReDim Preserve RecBytes(RecAmount + bytesRead - 1)
                        System.Array.Copy(state.Buffer, 0, RecBytes, RecAmount, bytesRead)
                        ' The length is read only once, when the stored total first reaches six
                        ' bytes.
                        If RecAmount < 6 Then
                            RecAmount += bytesRead
                            If RecAmount >= 6 Then
                                SendLength = Func.GetDefinedLength(RecBytes)
                            End If
                        Else
                            RecAmount += bytesRead
                        End If


                        ' Continuing the example, a 12-byte second chunk brings RecAmount to 20,
                        ' which reaches SendLength 20, so SplitData queues the frame, returns
                        ' Nothing and RecAmount drops to 0.
                        If RecAmount >= SendLength Then

                            Dim xx(RecBytes.Length - 1) As Byte
                            RecBytes.CopyTo(xx, 0)
                            SplitData(xx)
                            If IsNothing(xx) Then
                                RecAmount = 0
                            Else
                                RecAmount = xx.Length
                                ReDim RecBytes(RecAmount)
                                xx.CopyTo(RecBytes, 0)
                            End If


                        ElseIf RecAmount < SendLength Then

                        End If


                    End If



                Catch ex As Exception
                    ' A parsing error drops any pending partial frame but keeps the connection
                    ' open and receiving.
                    RecAmount = 0
                End Try

            Else
                ' A zero-byte receive means the peer has closed, so the connection is shut down
                ' and no further receive is started.
                Current.ShutDown(ChannelID)
                Exit Sub
            End If
            ' Zeroing the buffer before reuse keeps leftover bytes of this chunk from being read
            ' as part of the next.
            System.Array.Clear(state.Buffer, 0, state.Buffer.Length)
            clientSocket.BeginReceive(state.Buffer, 0, state.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReadCallback), state)

        Catch ex As SocketException

            ' Socket errors and any other failure outside the inner parsing, such as from
            ' EndReceive or BeginReceive, close the connection without re-arming the receive.
            Current.ShutDown(ChannelID)
            Exit Sub
        Catch ex As Exception
            Current.ShutDown(ChannelID)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Consumes complete frames from the front of B, queuing each that ends in ETX and passes
    ''' CheckSum; a frame failing those checks is dropped but its bytes are still consumed. On
    ''' return B is Nothing when all bytes were used, otherwise the unconsumed tail, with SendLength
    ''' read from it when it has six bytes. Example: 30 bytes holding a 20-byte frame and 10 bytes
    ''' of a 16-byte frame leave B as those 10 bytes and SendLength 16.
    ''' </summary>
    Private Sub SplitData(ByRef B() As Byte)
        If B.Length >= 6 AndAlso B(0) = Func.ACK AndAlso B(1) = Func.STX Then
            Dim Len As Int32 = Func.GetDefinedLength(B)
            If B.Length >= Len Then
                ' 夠長
                Dim D1() As Byte = Nothing
                ReDim D1(Len - 1)
                System.Array.Copy(B, 0, D1, 0, Len)
                If D1(D1.Length - 1) = Func.ETX Then
                    If Func.CheckSum(D1) Then
                        ThreadPool.QueueUserWorkItem(AddressOf GenerateEntity, D1)

                    End If
                End If

                If B.Length > Len Then
                    Dim RemainLen As Int32 = B.Length - Len
                    Dim D2(RemainLen - 1) As Byte
                    Array.Copy(B, Len, D2, 0, RemainLen)

                    B = D2
                    ' Recursion handles the next frame, so the depth grows with the number of
                    ' frames in one buffer.
                    SplitData(B)
                Else
                    B = Nothing
                    Exit Sub
                End If
            Else
                ' 不夠長
                If B.Length >= 6 Then
                    ' The tail is an incomplete frame; its defined length is recorded so the
                    ' caller knows when enough bytes have arrived.
                    SendLength = Func.GetDefinedLength(B)
                End If
                Exit Sub
            End If
        Else
            ' Without the ACK STX header B is returned unchanged, though its length field is still
            ' read when it has six bytes.
            If B.Length >= 6 Then
                SendLength = Func.GetDefinedLength(B)
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread for one validated frame, so replies to frames sent close
    ''' together may go out in any order. Commands without a body are answered directly, and the
    ''' rest have their body parsed as XML first.
    ''' </summary>
    Private Sub GenerateEntity(ByVal obj As Object)

        Dim B() As Byte = Nothing
        Dim CmdType As Dfn.CommandType

        Try
            B = CType(obj, Byte())

            ' Anything shorter than ten bytes is ignored without a reply.
            If B.Length < 10 Then B = Nothing : Exit Sub
            CmdType = Func.GetCommandType(B)

            Select Case CmdType

                ' Login gets no reply here.
                Case Dfn.CommandType.Login

                ' The receive that carried this frame has already refreshed LastArrivalTime, so
                ' the reply only confirms liveness to the client.
                Case Dfn.CommandType.KeepAliveCheck

                    Send(GetBuffer.GetReturnByte_Success(Dfn.CommandType.KeepAliveCheck))

                Case Dfn.CommandType.Logout

                    ' BeginSend only starts the reply before the shutdown is requested.
                    Send(GetBuffer.GetReturnByte_Success(Dfn.CommandType.Logout))
                    Current.ShutDown(Me.ChannelID)

                Case Dfn.CommandType.GetTerminalList

                    Dim L As List(Of iEntity) = DBFunction.GetTerminalList()
                    Send(GetBuffer.GetOneByList(L, CmdType, 0))

                Case Dfn.CommandType.GetDoorList

                    Dim L As List(Of iEntity) = DBFunction.GetDoorList()
                    Send(GetBuffer.GetOneByList(L, CmdType, 0))

                Case Dfn.CommandType.GetDatabaseInfo

                    Dim En As Entity.DatabaseInfo = DBFunction.GetDatabaseInfo()
                    Send(GetBuffer.GetOne(En, CmdType, 0))

                Case Dfn.CommandType.TerminalChangedByClient
                    DBFunction.ReloadTerminalInfoFromDatabase()
                    Send(GetBuffer.GetReturnByte_Success(CmdType))

                Case Else

                    Dim xd As Xml.XmlDocument = Nothing

                    Try

                        ' A frame of exactly ten bytes carries no body, so xd stays Nothing and
                        ' any exception in the handlers below is reported as code 3.
                        If B.Length > 10 Then
                            xd = Func.GetXMLDocument(B)
                            If IsNothing(xd) Then
                                Send(GetBuffer.GetReturnByte_Error(CmdType, 3))
                                Exit Sub
                            End If
                        End If

                        Select Case CmdType

                            Case Dfn.CommandType.TerminalDataTransfer

                                Dim En As Entity.TerminalDataContainer = GetEntity.GetOne(xd, CmdType)
                                En = DBFunction.ExecuteTerminalCommand(En)
                                ' The result entity is sent back whether or not execution
                                ' succeeded.
                                Send(GetBuffer.GetOne(En, CmdType, 0))
                                If En.IsExecuteSuccess = False Then
                                Else
                                End If

                            Case Dfn.CommandType.SetParameters

                                Dim En As Entity.SetParameter = GetEntity.GetOne(xd, CmdType)
                                ' The filter is replaced only when UpdateEventFilter is set;
                                ' disabling it also empties the list, and an enabled but empty
                                ' list makes the realtime handlers forward nothing.
                                If En.UpdateEventFilter Then
                                    Me.MyInfo.IsEventFilterEnabled = En.IsEventFilterEnabled
                                    Me.MyInfo.LogEventFilter.Clear()

                                    If En.IsEventFilterEnabled Then
                                        For i As Int32 = 0 To En.LogEventFilter.Count - 1
                                            Me.MyInfo.LogEventFilter.Add(En.LogEventFilter(i))
                                        Next
                                    End If
                                End If
                                Send(GetBuffer.GetReturnByte_Success(CmdType))

                            Case Dfn.CommandType.SetSysPara
                                Dim iPara As Int32 = GetEntity.GetInteger(xd, CmdType)
                                ' No reply is sent for this command here.
                                DBFunction.SetSysPara(iPara)

                            Case Dfn.CommandType.QueryEntryLog
                                Dim L As List(Of iEntity) = DBFunction.QueryEntryLog(GetEntity.GetString(xd, CmdType))
                                Send(GetBuffer.GetOneByList(L, CmdType, 0))

                            Case Dfn.CommandType.QueryUserFirstInLastOutLog
                                Dim L As List(Of iEntity) = DBFunction.QueryUserFirstInLastOutLog(GetEntity.GetString(xd, CmdType))
                                Send(GetBuffer.GetOneByList(L, CmdType, 0))

                            Case Dfn.CommandType.OpenOneDoor
                                Dim DoorID As Int32 = GetEntity.GetInteger(xd, CmdType)

                                ' Zero means success; any other value goes back to the client as
                                ' the error code.
                                Dim i As Int32 = DBFunction.OpenOneDoor(DoorID)
                                If i = 0 Then
                                    Send(GetBuffer.GetReturnByte_Success(CmdType))
                                Else
                                    Send(GetBuffer.GetReturnByte_Error(CmdType, i))
                                End If

                            ' Unknown commands with a body get no reply.
                            Case Else

                        End Select

                    Catch ex As Exception
                        ' Code 3 when the body never became an XML document, code 4 when it did
                        ' and handling then failed.
                        If IsNothing(xd) Then
                            Send(GetBuffer.GetReturnByte_Error(CmdType, 3))
                        Else
                            Send(GetBuffer.GetReturnByte_Error(CmdType, 4))
                        End If
                        Func.WriteLog("AppWorker.GenerateEntity", ex.Message)
                        Exit Sub
                    End Try

            End Select

        Catch ex As Exception
            ' Failures outside the inner Try, such as a bad cast, GetCommandType or a database
            ' call in the first group of commands, are only logged, and the client gets no reply.
            Func.WriteLog("AppWorker.GenerateEntity", ex.Message)
        End Try

    End Sub

#Region " Send Entity Functions "

    Private Sub ChecktoSend(ByVal B() As Byte, ByVal ChannelID As String)
        If Not ChannelID = Me.ChannelID Then Exit Sub

    End Sub

    ''' <summary>
    ''' Lets other code push ready-made bytes to this client through the same Send path.
    ''' </summary>
    Public Sub SendDirectly(ByVal B() As Byte)
        Me.Send(B)
    End Sub

    Private Sub Send(ByVal B() As Byte)

        ' Nothing is rejected before the Try, so that exception reaches the caller; other
        ' failures, including a send after Dispose has set WorkSocket to Nothing, are swallowed
        ' and the bytes are dropped.
        If IsNothing(B) Then Throw New ArgumentNullException

        Try
            ' BeginSend only starts the send, so event handlers calling this are not held up by a
            ' slow client.
            WorkSocket.BeginSend(B, 0, B.Length, SocketFlags.None, New AsyncCallback(AddressOf SendCallback), WorkSocket)
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Completes the send; the byte count is not examined and errors are ignored, leaving dead
    ''' connections to be found by ReadCallback or CheckConnection.
    ''' </summary>
    Private Sub SendCallback(ByVal ar As IAsyncResult)

        Try
            Dim handler As Socket = CType(ar.AsyncState, Socket)
            Dim bytesSent As Int32 = handler.EndSend(ar)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckConnection(ByVal ob As Object)
        ' With the defaults WaitTime is 70 and a tick comes every 34 seconds, so a silent
        ' connection is shut down between 70 and about 104 seconds after its last data.
        If DateDiff(DateInterval.Second, LastArrivalTime, Now()) < WaitTime Then
            Exit Sub
        End If
        Current.ShutDown(Me.ChannelID)
    End Sub

    ''' <summary>
    ''' Each step has its own Try so one failure does not skip the rest: handlers are removed first
    ''' so later broadcasts no longer reach this Worker, then the socket is shut down and closed,
    ''' and finally the timer is stopped with Change(-1, -1) before being disposed.
    ''' </summary>
    Public Sub Dispose()
        Try
            RemoveHandler Tools.OnRealtimeImageLog, AddressOf OnRealtimeImageLog
            RemoveHandler Tools.OnRealtimeDoorLog, AddressOf OnRealtimeDoorLog
            RemoveHandler Tools.OnTerminalConnected, AddressOf OnTerminalConnected
            RemoveHandler Tools.OnTerminalDisconnected, AddressOf OnTerminalDisconnected
            RemoveHandler Tools.OnDoorStatusChanged, AddressOf OnDoorStatusChanged
            RemoveHandler Tools.OnCommonMustSend, AddressOf OnCommonMust
        Catch ex As Exception
        End Try

        Try
            WorkSocket.Shutdown(SocketShutdown.Both)
            WorkSocket.Close()
            WorkSocket = Nothing
        Catch ex As Exception
        End Try

        If Not CheckTimer Is Nothing Then
            Try
                CheckTimer.Change(-1, -1)
                CheckTimer.Dispose()
            Catch ex As Exception
            End Try

            CheckTimer = Nothing
        End If
    End Sub

#End Region

#Region " AutoProperty "

    Public Property TerminalID() As Int32
        Get
            Return _TerminalID
        End Get
        Set(ByVal value As Int32)
            _TerminalID = value
        End Set
    End Property
#End Region

#Region " Event Receive "

    ''' <summary>
    ''' Runs on the thread that raised the Tools event. With the filter enabled only listed event
    ''' IDs are forwarded: filter {3, 5} sends an event with ID 5 and skips one with ID 4.
    ''' </summary>
    Private Sub OnRealtimeDoorLog(ByVal B() As Byte, ByVal EventID As Int32)
        If Not Me.MyInfo.IsReceiveRealtimeDoorLog Then Exit Sub
        If Me.MyInfo.IsEventFilterEnabled Then
            If Me.MyInfo.LogEventFilter.Contains(EventID) Then
                Me.Send(B)
            End If
        Else
            Me.Send(B)
        End If
    End Sub

    ''' <summary>
    ''' Same filtering as door logs, gated by the captured-image flag instead.
    ''' </summary>
    Private Sub OnRealtimeImageLog(ByVal B() As Byte, ByVal EventID As Int32)
        If Not Me.MyInfo.IsReceiveRealtimeCapturedImageLog Then Exit Sub
        If Me.MyInfo.IsEventFilterEnabled Then
            If Me.MyInfo.LogEventFilter.Contains(EventID) Then
                Me.Send(B)
            End If
        Else
            Me.Send(B)
        End If
    End Sub

    Private Sub OnTerminalConnected(ByVal B() As Byte)
        If Not Me.MyInfo.IsReceiveTerminalConnectionNotification Then Exit Sub
        Me.Send(B)
    End Sub

    Private Sub OnTerminalDisconnected(ByVal B() As Byte)
        If Not Me.MyInfo.IsReceiveTerminalConnectionNotification Then Exit Sub
        Me.Send(B)
    End Sub

    Private Sub OnDoorStatusChanged(ByVal B() As Byte)
        If Not Me.MyInfo.IsReceiveDoorStatusChangedNofification Then Exit Sub
        Me.Send(B)
    End Sub

    ''' <summary>
    ''' Broadcasts on OnCommonMustSend reach every client whatever its MyInfo settings.
    ''' </summary>
    Private Sub OnCommonMust(ByVal B() As Byte)
        Me.Send(B)
    End Sub

#End Region


End Class
