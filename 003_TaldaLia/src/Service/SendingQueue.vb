' Sends requests to connected terminals and matches their replies. An ExecuteArgz carries the
' channel, request, result and error text. SendingQueue.Send validates it and queues a thread-pool
' worker, which picks the byte payload by command and terminal model, writes it to the channel's
' socket, and reports failures through Events.RaiseCommonEvent. Actor wraps one ExecuteArgz: it
' subscribes to the reply and send-error events, arms a one-shot timer, sends, and takes whichever
' of reply, error or timeout comes first. It then either raises OnEntityDataArrival or, in
' SendAndReceive, returns the result to the waiting caller.
Imports TaldaLia.Entity
Imports System.Threading
Imports TaldaLia.Define
Imports System.Net
Imports System.Net.Sockets
Imports TaldaLia.TerminalRepository
Imports TaldaLia.Func
Imports TaldaLia.[Interface]
Imports TaldaLia.Request

Namespace Service
    Public Class Actor
        Public Delegate Sub OnEntityDataArrivalEventHandler(ByVal Exec As ExecuteArgz)
        Public Event OnEntityDataArrival As OnEntityDataArrivalEventHandler
        Private _Ea As ExecuteArgz = Nothing
        ''' <summary>
        ''' Timeout in milliseconds, 10000 (10 s) by default. It is read only when Send or
        ''' SendAndReceive arms the timer, so a change affects the next call.
        ''' </summary>
        Private intTimeOut As UInt32 = 10000
        Private myTimer As Timer = Nothing
        Private IsAsync As Boolean = True
        Private IsReturned As Boolean = False
        ''' <summary>
        ''' Completion flag, 0 while waiting. The two reply handlers and CheckTimeOut each try to
        ''' switch it from 0 to 1 with CompareExchange, so only the first of them finishes the
        ''' exchange.
        ''' </summary>
        Private intDone As Integer = 0
        Public Sub New(ByVal ExecuteObject As ExecuteArgz)
            _Ea = ExecuteObject

        End Sub
        Public Sub Send()
            Try
                intDone = 0
                ' Removing before adding keeps a reused Actor from holding duplicate subscriptions
                ' on the shared Events.
                RemoveHandler Events.OnEntityDataArrivalEvent, AddressOf HandleEntityArrival
                RemoveHandler Events.OnEntityListArrivalEvent, AddressOf HandleEntityListArrival
                ' Send errors go to the same handler as single replies, so an error carrying this
                ' command type and terminal ends the wait just like a reply does.
                RemoveHandler Events.OnSendErrorEvent, AddressOf HandleEntityArrival

                AddHandler Events.OnEntityDataArrivalEvent, AddressOf HandleEntityArrival
                AddHandler Events.OnEntityListArrivalEvent, AddressOf HandleEntityListArrival
                AddHandler Events.OnSendErrorEvent, AddressOf HandleEntityArrival

                IsAsync = True
                If IsNothing(myTimer) Then
                    ' One-shot timer: it fires once after intTimeOut ms, and the period of -1
                    ' disables repeats. Dispose sets myTimer to Nothing, so a reused Actor gets a
                    ' new timer here.
                    myTimer = New Timer(AddressOf CheckTimeOut, Nothing, intTimeOut, -1)
                Else
                    myTimer.Change(intTimeOut, -1)
                End If

                ' Subscriptions and the timer are set up before sending, so a fast reply cannot
                ' arrive before this Actor is listening.
                SendingQueue.Send(_Ea)
            Catch ex As Exception
                ' A synchronous failure is routed through the normal completion path, so
                ' OnEntityDataArrival still fires once, carrying the error.
                _Ea.IsCompleted = False
                _Ea.ErrorMessage = ex.Message
                HandleEntityArrival(_Ea)
            End Try
        End Sub
        Public Function SendAndReceive() As ExecuteArgz
            Try
                intDone = 0
                RemoveHandler Events.OnEntityDataArrivalEvent, AddressOf HandleEntityArrival
                RemoveHandler Events.OnEntityListArrivalEvent, AddressOf HandleEntityListArrival
                RemoveHandler Events.OnSendErrorEvent, AddressOf HandleEntityArrival

                AddHandler Events.OnEntityDataArrivalEvent, AddressOf HandleEntityArrival
                AddHandler Events.OnEntityListArrivalEvent, AddressOf HandleEntityListArrival
                AddHandler Events.OnSendErrorEvent, AddressOf HandleEntityArrival

                ' IsReturned is reset because the loop below polls it; a matching reply or
                ' CheckTimeOut sets it again.
                IsAsync = False
                IsReturned = False
                If IsNothing(myTimer) Then
                    myTimer = New Timer(AddressOf CheckTimeOut, Nothing, intTimeOut, -1)
                Else
                    myTimer.Change(intTimeOut, -1)
                End If


                SendingQueue.Send(_Ea)

                ' Polls every 100 ms and pumps Windows Forms messages so a UI thread keeps
                ' processing while it waits. The loop ends when a handler stores the reply or the
                ' timer expires.
                While Not IsReturned
                    Thread.Sleep(100)
                    System.Windows.Forms.Application.DoEvents()
                End While
            Catch ex As Exception
                _Ea.IsCompleted = False
                _Ea.ErrorMessage = ex.Message
            End Try
            ' Returns either the reply object, which has replaced _Ea, or the original object with
            ' IsCompleted False and an error message.
            Return _Ea
        End Function

        Private Sub HandleEntityArrival(ByVal Ea As ExecuteArgz)
            ' The events are shared by all Actors, so each one filters on command type and
            ' terminal ID. Two Actors waiting on the same pair each accept the same first matching
            ' reply.
            If Not Ea.CommandType = _Ea.CommandType Then Exit Sub
            If Not Ea.TerminalID = _Ea.TerminalID Then Exit Sub
            If Interlocked.CompareExchange(intDone, 1, 0) <> 0 Then Exit Sub
            ' Gives the reply the channel the request was sent on, so the caller sees the same
            ' ChannelID it used.
            Ea.ChannelID = _Ea.ChannelID
            ' Unsubscribes and stops the timer before passing the result on, so no later reply or
            ' timeout reaches this Actor.
            Me.Dispose()

            If IsAsync Then
                RaiseEvent OnEntityDataArrival(Ea)
            Else
                ' In the synchronous case, the reply replaces the object that SendAndReceive
                ' returns.
                _Ea = Ea
                IsReturned = True
            End If

        End Sub


        ''' <summary>
        ''' Uses the same matching and one-time completion as HandleEntityArrival, for replies
        ''' delivered as an entity list.
        ''' </summary>
        Private Sub HandleEntityListArrival(ByVal Ea As ExecuteArgz)
            If Not Ea.CommandType = _Ea.CommandType Then Exit Sub
            If Not Ea.TerminalID = _Ea.TerminalID Then Exit Sub
            If Interlocked.CompareExchange(intDone, 1, 0) <> 0 Then Exit Sub
            Ea.ChannelID = _Ea.ChannelID
            Me.Dispose()

            If IsAsync Then
                RaiseEvent OnEntityDataArrival(Ea)
            Else
                _Ea = Ea
                IsReturned = True
            End If
        End Sub


        ''' <summary>
        ''' Runs on a timer thread. If the CompareExchange fails, a reply has already won and
        ''' nothing is changed.
        ''' </summary>
        Private Sub CheckTimeOut(ByVal obj As Object)
            If Interlocked.CompareExchange(intDone, 1, 0) <> 0 Then Exit Sub
            _Ea.IsCompleted = False
            _Ea.ErrorMessage = "Time Out!"
            If IsAsync Then
                RaiseEvent OnEntityDataArrival(_Ea)
            End If
            ' Set in both modes, but only SendAndReceive's wait loop reads it.
            IsReturned = True
            Me.Dispose()
        End Sub

        ''' <summary>
        ''' A second call only repeats removals of handlers that are no longer attached, and myTimer
        ''' is already Nothing after the first call.
        ''' </summary>
        Public Sub Dispose()
            RemoveHandler Events.OnEntityDataArrivalEvent, AddressOf HandleEntityArrival
            RemoveHandler Events.OnEntityListArrivalEvent, AddressOf HandleEntityListArrival
            RemoveHandler Events.OnSendErrorEvent, AddressOf HandleEntityArrival

            Try
                If Not IsNothing(myTimer) Then
                    myTimer.Dispose()
                    myTimer = Nothing
                End If
            Catch ex As Exception

            End Try
        End Sub

        Public Property TimeoutMinisecond() As UInt32
            Get
                TimeoutMinisecond = intTimeOut
            End Get
            Set(ByVal value As UInt32)
                intTimeOut = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Carries one command from request to result. ExecuteID is a new Guid string for each instance
    ''' and is the key SendingQueue uses in _collection.
    ''' </summary>
    Public Class ExecuteArgz
        ''' <summary>
        ''' Duy nhất là một Guid truyền vào khi gửi lệnh
        ''' </summary>
        Public ReadOnly ExecuteID As String = System.Guid.NewGuid.ToString
        ''' <summary>
        ''' Usage = AREA-BUILDING-MAC
        ''' </summary>
        Public ChannelID As String = String.Empty


        ''' <summary>
        ''' Thời điểm gửi
        ''' </summary>
        Friend TimeSend As Date

        ''' <summary>
        ''' Usage = Var result = ea.CallbackEntity as TimeSheetEntity
        ''' </summary>
        Public CallbackEntity As IEntity = Nothing

        ''' <summary>
        ''' Danh sách kết quả convert được từ Data trả về
        ''' </summary>
        Public EntityList As List(Of IEntity) = Nothing

        ''' <summary>
        ''' IP/Port được trả về từ thiết bị
        ''' </summary>
        Friend RemoteIPEndPoint As System.Net.IPEndPoint = Nothing

        Public Request As IRequest = Nothing
        Public MacAddress As String = String.Empty

        ''' <summary>
        ''' Leaves Request Nothing and ChannelID empty, so CommandType and TerminalID come from the
        ''' stored fields.
        ''' </summary>
        Friend Sub New()
        End Sub
        Public Sub New(ByVal channelConnectionID As String, ByVal RequestObject As IRequest)
            MyClass.ChannelID = channelConnectionID
            ' A Nothing request leaves Request unset, and the property getters then fall back to
            ' their stored fields.
            If Not RequestObject Is Nothing Then
                Me.Request = RequestObject
            End If
        End Sub
        Private _CommandType As Define.CommandType
        ''' <summary>
        ''' When a request is attached its value always wins, so the setter only matters for objects
        ''' without a request.
        ''' </summary>
        Public Property CommandType() As Define.CommandType
            Get
                If Not Me.Request Is Nothing Then
                    Return Me.Request.CommandType
                End If
                Return _CommandType
            End Get
            Set(ByVal value As Define.CommandType)
                _CommandType = value
            End Set
        End Property
        ''' <summary>
        ''' Table_TerminalInfo.SqlID
        ''' </summary>
        Private _TerminalID As Integer = 0
        ''' <summary>
        ''' Follows the same rule as CommandType. This is the value Actor compares replies against.
        ''' </summary>
        Public Property TerminalID() As Int32
            Get
                If Not IsNothing(Me.Request) Then
                    Return Me.Request.TerminalID
                End If
                Return _TerminalID
            End Get
            Set(ByVal value As Int32)
                _TerminalID = value
            End Set
        End Property
        ''' <summary>
        ''' Hệ thống tự động gán
        ''' </summary>
        Public IsCompleted As Boolean = False

        ''' <summary>
        ''' Hệ thống tự động gán
        ''' </summary>
        Public ErrorMessage As String = String.Empty
    End Class
    Public Class SendingQueue
        ''' <summary>
        ''' Keyed by ExecuteID. The only action in this class is removing an entry after a socket
        ''' error, done under a lock on the dictionary itself.
        ''' </summary>
        Private Shared _collection As Dictionary(Of String, ExecuteArgz) = New Dictionary(Of String, ExecuteArgz)


        Public Shared Sub Send(ByVal Ea As ExecuteArgz)
            Try
                If Ea Is Nothing Then
                    Throw New ArgumentNullException()
                End If
                ' A missing request throws into the catch below, which reports it through
                ' Events.RaiseCommonEvent instead of to the caller.
                If Ea.Request Is Nothing Then
                    Throw New ArgumentNullException()
                End If


                ' An empty channel is answered at once with "Not connected", without using the
                ' thread pool.
                If String.IsNullOrEmpty(Ea.ChannelID) Then
                    Ea.IsCompleted = False
                    Ea.TimeSend = System.DateTime.Now
                    Ea.ErrorMessage = "Not connected"
                    Events.RaiseCommonEvent(Ea)
                    Exit Sub
                End If
                ' The write happens on a thread-pool thread, so Send returns before the bytes go
                ' out and any later failure arrives only as an event.
                ThreadPool.QueueUserWorkItem(AddressOf ToSend, Ea)
            Catch ex As Exception
                Ea.IsCompleted = False
                Ea.TimeSend = System.DateTime.Now
                Ea.ErrorMessage = ex.Message
                Events.RaiseCommonEvent(Ea)
            End Try
        End Sub
        Private Shared Sub ToSend(ByVal ob As Object)
            Dim _Ea As ExecuteArgz = Nothing

            Try
                Dim myEa As ExecuteArgz = CType(ob, ExecuteArgz)
                _Ea = myEa
                ' The channel is looked up again on the worker thread, at the moment the write
                ' happens.
                If ServiceModel.channelCollection.ContainsKey(myEa.ChannelID) Then
                    Dim ModelType As Define.ModelType = ServiceModel.channelCollection(myEa.ChannelID).ModelType

                    myEa.TimeSend = DateAndTime.Now
                    Dim socket As Socket = ServiceModel.channelCollection(myEa.ChannelID).WorkSocket
                    Dim ByteData() As Byte = Nothing

                    ' Only RegisterModifyUserData has model-specific encodings; every other
                    ' command sends the request's own ByteData.
                    Select Case myEa.CommandType
                        Case Define.CommandType.RegisterModifyUserData ' sua thong tin user
                            Select Case ModelType
                                ' WebPass follows the same DORTAVOHasFP setting as DORTAVO.
                                Case Define.ModelType.DORTAVO, Define.ModelType.WebPass
                                    ' nếu có vân tay thì đẩy cả EmployeeID (12 byes) vào, nếu không thì gửi 
                                    If Settings.DORTAVOHasFP Then

                                        Dim request As TaldaLia.Request.RegisterModifyUserDataRequest
                                        ' These casts require a RegisterModifyUserData command to
                                        ' carry a RegisterModifyUserDataRequest; any other type
                                        ' throws InvalidCastException, which the general catch
                                        ' below reports.
                                        request = CType(myEa.Request, TaldaLia.Request.RegisterModifyUserDataRequest)
                                        ByteData = request.GetBytesDataWithEmployeeID
                                    Else
                                        ByteData = myEa.Request.ByteData
                                    End If

                                Case Define.ModelType.AC
                                    Dim request As TaldaLia.Request.RegisterModifyUserDataRequest
                                    request = CType(myEa.Request, TaldaLia.Request.RegisterModifyUserDataRequest)
                                    ByteData = request.GetBytesDataOfAC
                                Case Define.ModelType.TA
                                    Dim request As TaldaLia.Request.RegisterModifyUserDataRequest
                                    request = CType(myEa.Request, TaldaLia.Request.RegisterModifyUserDataRequest)
                                    ByteData = request.GetBytesDataOfTA

                                Case Define.ModelType.BF870W, Define.ModelType.BFMiniW, Define.ModelType.BF630W, Define.ModelType.BF670W, Define.ModelType.Biosense
                                    Dim request As TaldaLia.Request.RegisterModifyUserDataRequest
                                    request = CType(myEa.Request, TaldaLia.Request.RegisterModifyUserDataRequest)
                                    ByteData = request.GetBytesDataWithEmployeeID
                                ' Unlisted models get the same employee-ID encoding as the BF and
                                ' Biosense models.
                                Case Else
                                    Dim request As TaldaLia.Request.RegisterModifyUserDataRequest
                                    request = CType(myEa.Request, TaldaLia.Request.RegisterModifyUserDataRequest)
                                    ByteData = request.GetBytesDataWithEmployeeID
                            End Select
                        Case Else
                            ByteData = myEa.Request.ByteData
                    End Select
                    ' A blocking send of the whole buffer. No reply is awaited here; replies come
                    ' back through Events to any waiting Actor.
                    socket.Send(ByteData, ByteData.Length, SocketFlags.None)
                Else
                    myEa.IsCompleted = False
                    myEa.TimeSend = System.DateTime.Now
                    myEa.ErrorMessage = "Not connected"
                    Events.RaiseCommonEvent(myEa)
                End If
            Catch ex As SocketException
                If Not _Ea Is Nothing Then
                    _Ea.IsCompleted = False
                    _Ea.TimeSend = System.DateTime.Now
                    _Ea.ErrorMessage = ex.Message
                    Events.RaiseCommonEvent(_Ea)
                    SyncLock _collection
                        If _collection.ContainsKey(_Ea.ExecuteID) Then
                            _collection.Remove(_Ea.ExecuteID)
                        End If
                    End SyncLock
                    ServiceModel.ShutDown(_Ea.ChannelID)
                End If
            Catch ex As Exception
                ' Other errors are logged and reported but do not shut the channel down.
                WriteLog("SendingQueue.ToSend", ex.Message)
                _Ea.IsCompleted = False
                _Ea.TimeSend = System.DateTime.Now
                _Ea.ErrorMessage = ex.Message
                Events.RaiseCommonEvent(_Ea)

            Finally
            End Try
        End Sub

        Private Shared Sub SendCallback(ByVal ar As IAsyncResult)
            Try
                Dim handler As Socket = CType(ar.AsyncState, Socket)
                Dim bytesSent As Integer = handler.EndSend(ar)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Writes raw bytes straight to the channel's socket on the caller's thread, with no
        ''' ExecuteArgz, timeout or reply matching. An unknown channel throws to the caller instead
        ''' of raising an event.
        ''' </summary>
        Public Shared Sub SendBytesData(ByVal B() As Byte, ByVal ChannelID As String)
            If ServiceModel.channelCollection.ContainsKey(ChannelID) Then
                Dim socket As Socket = ServiceModel.channelCollection(ChannelID).WorkSocket
                socket.Send(B, B.Length, SocketFlags.None)
            Else
                Throw New Exception("Terminal not connected")
            End If
        End Sub
    End Class
End Namespace
