' Static facade over ServiceModel and Events. The StartListen overloads store an optional IP, port
' (default 2000) and error handler in shared fields, then DoListen wires handlers once and opens
' the listener with whatever values are stored. Connection, realtime and camera notifications from
' the lower layers are re-raised unchanged as this class's shared events, so callers subscribe
' here instead. The query members (model type, liveness, port, IP, door states) and ShutDown
' forward directly to ServiceModel.
Imports TaldaLia.Entity

Namespace Service
    Public Class CurrentService
        ''' <summary>
        ''' Hàm này kích hoạt sau khi một kết nối TCP được thiết lập giữa thiết bị và server
        ''' </summary>
        Public Shared Event OnConnected(ByVal En As TerminalEntity)
        ''' <summary>
        ''' Hàm này được kích hoạt sau khi kết nối của thiết bị và server bị ngắt
        ''' </summary>
        Public Shared Event OnDisconnected(ByVal En As TerminalEntity)

        Public Shared Event OnRealtimeTransaction(ByVal Ea As ExecuteArgz)

        Public Shared Event OnIPCameraCapturedInJpeg(ByVal Ea As ExecuteArgz)

        ''' <summary>
        ''' Empty until an overload taking an IP is called. Stored values persist across calls, so a
        ''' later StartListen() reuses the last IP and port given.
        ''' </summary>
        Private Shared _IP As String = String.Empty
        Private Shared _Port As UInt16 = 2000

        ''' <summary>
        ''' When the five-argument overload receives Nothing, the handler from an earlier call is
        ''' kept, so once set it is never cleared here.
        ''' </summary>
        Private Shared _ErrorHandler As Define.ErrorHandler = Nothing

        ''' <summary>
        ''' Guards the handler wiring so that repeated StartListen calls only reopen the listener
        ''' and do not subscribe again.
        ''' </summary>
        Private Shared IsRegistered As Boolean = False


        Public Shared Sub StartListen()
            DoListen()
        End Sub


        Public Shared Sub StartListen(ByVal IP As String)
            _IP = IP
            DoListen()
        End Sub


        Public Shared Sub StartListen(ByVal Port As UInt16)
            _Port = Port
            DoListen()
        End Sub


        Public Shared Sub StartListen(ByVal IP As String, ByVal Port As UInt16)
            _IP = IP
            _Port = Port
            DoListen()
        End Sub


        Public Shared Sub StartListen(ByVal IP As String, ByVal Port As UInt16, ByVal ErrorFunction As Define.ErrorHandler)
            _IP = IP
            _Port = Port
            If Not IsNothing(ErrorFunction) Then
                _ErrorHandler = ErrorFunction
            End If
            DoListen()
        End Sub


        Public Shared Sub StopListen()
            ServiceModel.StopListen()
        End Sub

        Private Shared Sub DoListen()
            ' Each RemoveHandler before its AddHandler keeps a handler from being attached twice.
            ' Together with IsRegistered, this means each lower-level event is forwarded once per
            ' occurrence by this class.
            If Not IsRegistered Then
                IsRegistered = True
                RemoveHandler ServiceModel.OnConnectedEvent, AddressOf _OnConnected
                RemoveHandler ServiceModel.OnDisconnectedEvent, AddressOf _OnDisConnected

                AddHandler ServiceModel.OnConnectedEvent, AddressOf _OnConnected
                AddHandler ServiceModel.OnDisconnectedEvent, AddressOf _OnDisConnected

                RemoveHandler Events.OnRealtimeTransactionEvent, AddressOf HandleRealtime
                AddHandler Events.OnRealtimeTransactionEvent, AddressOf HandleRealtime

                RemoveHandler Events.OnIPCameraCapturedInJpegEvent, AddressOf HandleIPCameraCapturedInJPEG
                AddHandler Events.OnIPCameraCapturedInJpegEvent, AddressOf HandleIPCameraCapturedInJPEG
            End If
            ' Runs on every StartListen, including after StopListen, using the currently stored
            ' IP, port and handler.
            ServiceModel.Open(_IP, _Port, _ErrorHandler)
        End Sub


        Private Shared Sub _OnConnected(ByVal En As TerminalEntity)
            RaiseEvent OnConnected(En)
        End Sub

        Private Shared Sub _OnDisConnected(ByVal En As TerminalEntity)
            RaiseEvent OnDisconnected(En)
        End Sub


        Public Shared ReadOnly Property GetModelType(ByVal ChannelID As String) As Define.ModelType
            Get
                Return ServiceModel.GetModelType(ChannelID)
            End Get
        End Property

        Public Shared ReadOnly Property IsAlive(ByVal ChannelID As String) As Boolean
            Get
                Return ServiceModel.IsOnline(ChannelID)
            End Get
        End Property


        ''' <summary>
        ''' Reports ServiceModel's values, not the _IP/_Port fields stored in this class.
        ''' </summary>
        Public Shared ReadOnly Property Port() As UInt16
            Get
                Return ServiceModel.Port
            End Get
        End Property

        Public Shared ReadOnly Property IP() As String
            Get
                Return ServiceModel.IP
            End Get
        End Property

        ''' <summary>
        ''' The door states a terminal reported last (keep-alive and door frames), one per door;
        ''' empty while the terminal is not connected.
        ''' </summary>
        Public Shared Function GetDoorStatusList(ByVal TerminalID As Integer) As List(Of DoorStatusEntity)
            ' The copy is taken while holding the lock on the shared dictionary, and a new list is
            ' returned so callers can change it without altering the stored states.
            SyncLock ServiceModel.doorCollection
                If ServiceModel.doorCollection.ContainsKey(TerminalID) Then Return New List(Of DoorStatusEntity)(ServiceModel.doorCollection(TerminalID))
            End SyncLock
            ' An unknown terminal ID yields a fresh empty list rather than Nothing.
            Return New List(Of DoorStatusEntity)
        End Function

        Public Shared Sub ShutDown(ByVal ChannelID As String)
            ServiceModel.ShutDown(ChannelID)
        End Sub


        Private Shared Sub HandleRealtime(ByVal Ea As ExecuteArgz)
            RaiseEvent OnRealtimeTransaction(Ea)
        End Sub

        Private Shared Sub HandleIPCameraCapturedInJPEG(ByVal Ea As ExecuteArgz)
            RaiseEvent OnIPCameraCapturedInJpeg(Ea)
        End Sub
    End Class
End Namespace
