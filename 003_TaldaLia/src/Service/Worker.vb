Imports System.Net.Sockets
Imports TaldaLia.Request
Imports TaldaLia.Entity
Imports System.Net

Namespace Service
	''' <summary>
	''' Runs one controller connection: it receives bytes from the socket, puts together complete
	''' frames, checks them, and turns each frame into events and replies. ReadCallback keeps one
	''' receive pending at a time. It splits or joins chunks using _RecBytes, _RecAmount and
	''' _SendLength, which it shares with SplitData, and hands each valid frame to GenerateEntity on
	''' the thread pool. GenerateEntity builds an ExecuteArgz, raises the events for its command
	''' type, sends replies through Send, and passes door updates to the nested DoorControllerClass,
	''' which keeps the shared ServiceModel.doorCollection for this terminal current. A timer calls
	''' CheckConnection, which shuts the channel down when no bytes arrive within
	''' Settings.TimeOutOfKeepAlive seconds.
	''' </summary>
	Friend Class Worker
		Private _ChannelID As String = String.Empty
		''' <summary>
		''' Used for replies in Send and for the remote endpoint in GenerateEntity; Dispose closes
		''' it and sets it to Nothing.
		''' </summary>
		Public WorkSocket As Socket = Nothing
		Private _TerminalID As Integer = 0
		''' <summary>
		''' Updated on every non-empty receive, not only keep-alive frames, so any traffic keeps the
		''' channel open.
		''' </summary>
		Private LastArrivalTime As DateTime
		Private CheckTimer As Threading.Timer
		''' <summary>
		''' Cached by the KeepAliveCheckRequest property after its first read.
		''' </summary>
		Private _KeepAliveCheckRequest As KeepAliveCheckRequest = Nothing
		''' <summary>
		''' Chooses which keep-alive request variant the KeepAliveCheckRequest property builds.
		''' </summary>
		Private _KeepAliveCommand As Define.CommandType = Define.CommandType.KeepAliveCheck
		Private _DoorController As DoorControllerClass
		Friend ModelType As Define.ModelType = Define.ModelType.Unkown
		''' <summary>
		''' The timer first fires after 3000 ms and then every 3000 ms, so a dead link is noticed at
		''' most about three seconds after the timeout passes.
		''' </summary>
		Public Sub New(ByVal KeepAlive As Define.CommandType)
			'Initialize timer
			If CheckTimer Is Nothing Then CheckTimer = New Threading.Timer(AddressOf CheckConnection, "", 3000, 3000)
			LastArrivalTime = Now
			_KeepAliveCommand = KeepAlive
		End Sub
		Public Sub ReadCallback(ByVal ar As IAsyncResult)
			Try
				Dim state As StateObject = DirectCast(ar.AsyncState, StateObject)
				Dim handler As Socket = state.workSocket
				' EndReceive returns 0 when the remote side has closed, which sends control to the
				' shutdown branch at the bottom.
				Dim bytesReaded As Integer = handler.EndReceive(ar)
				If bytesReaded > 0 Then
					LastArrivalTime = Now
					Try
						'construct a byte array with actual length
						Dim L As Integer
						' Fast path for a chunk that starts a new frame: bytes 0 and 1 must be 9
						' and 3, bytes 2 to 5 hold the total frame length, and the last byte of
						' the frame must be 4.
						If bytesReaded > 10 AndAlso state.Buffer(0) = 9 AndAlso state.Buffer(1) = 3 Then
							L = Func.GetInt32FromBytes(state.Buffer, 2, 4)
							' A chunk that is exactly one frame and passes the trailer and
							' checksum tests is dispatched, and GoTo skips the reassembly logic.
							' If it fails either test, it falls through and is examined again
							' below, where it is dropped.
							If bytesReaded = L Then
								If state.Buffer(L - 1) = 4 Then
									Dim Bytes(L - 1) As Byte
									System.Array.Copy(state.Buffer, 0, Bytes, 0, L)
									If Func.CheckSum(Bytes) Then
										' Parsing runs on the thread pool so the receive loop is
										' not held up. Frames from one burst may therefore be
										' handled in parallel and in no fixed order.
										Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf GenerateEntity), Bytes)
										GoTo Out
									End If
								End If
							Else
								' Several frames arrived together. SplitData dispatches the
								' complete ones and leaves only the trailing partial bytes in B,
								' or Nothing when nothing is left over.
								If bytesReaded > L Then
									Dim B(bytesReaded - 1) As Byte
									System.Array.Copy(state.Buffer, 0, B, 0, bytesReaded)
									SplitData(B)
									If B Is Nothing Then GoTo Out
									' The leftover is copied back to the start of the buffer so
									' the reassembly code below treats it as a fresh chunk. For
									' example, 30 bytes whose header says 20 leave 10 bytes here.
									bytesReaded = B.Length
									System.Array.Copy(B, 0, state.Buffer, 0, bytesReaded)
								End If
							End If
						End If
						' No partial frame is pending, so this chunk must start one.
						If _RecAmount = 0 Then
							' At least 6 bytes are needed to read the length field in bytes 2 to
							' 5.
							If bytesReaded >= 6 Then
								If state.Buffer(0) = 9 AndAlso state.Buffer(1) = 3 Then
									_SendLength = Func.GetInt32FromBytes(state.Buffer, 2, 4)
									' The chunk is one whole frame: check the trailer byte and the
									' checksum, then dispatch.
									If _SendLength = bytesReaded Then
										If state.Buffer(_SendLength - 1) = 4 Then
											Dim T(_SendLength - 1) As Byte
											System.Array.Copy(state.Buffer, 0, T, 0, _SendLength)
											If Func.CheckSum(T) Then Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf GenerateEntity), T)
										End If
									Else
										' The header promises more bytes than arrived, so store
										' what came and wait. In the 10-of-20 example, _RecAmount
										' becomes 10.
										If _SendLength > bytesReaded Then
											ReDim _RecBytes(bytesReaded - 1)
											System.Array.Copy(state.Buffer, 0, _RecBytes, _RecAmount, bytesReaded)
											_RecAmount = bytesReaded
										Else
											' More bytes than one frame: dispatch the complete
											' frames and keep the remainder as the pending partial
											' frame.
											Dim T(bytesReaded - 1) As Byte
											System.Array.Copy(state.Buffer, 0, T, 0, bytesReaded)
											SplitData(T)
											If T Is Nothing Then GoTo Out
											_RecAmount = T.Length
											ReDim _RecBytes(_RecAmount - 1)
											System.Array.Copy(state.Buffer, 0, _RecBytes, 0, _RecAmount)
										End If
									End If
								End If
							Else
								' Fewer than 6 bytes, so the length is unknown yet. The bytes are
								' stored, and _SendLength is read once enough bytes have arrived.
								ReDim _RecBytes(bytesReaded - 1)
								System.Array.Copy(state.Buffer, 0, _RecBytes, 0, bytesReaded)
								_RecAmount = bytesReaded
							End If
						Else
							' A partial frame is pending: append this chunk and grow _RecBytes
							' when it is too small.
							Dim NewLength As Integer = _RecAmount + bytesReaded
							If _RecBytes.Length < NewLength Then ReDim Preserve _RecBytes(NewLength - 1)
							System.Array.Copy(state.Buffer, 0, _RecBytes, _RecAmount, bytesReaded)
							' The length field becomes readable only once the stored bytes reach
							' 6. For example, 4 stored bytes plus 5 new ones make 9, so
							' _SendLength is read now.
							If _RecAmount < 6 Then
								_RecAmount += bytesReaded
								If _RecAmount >= 6 Then
									_SendLength = Func.GetInt32FromBytes(_RecBytes, 2, 4)
								End If
							Else
								_RecAmount += bytesReaded
							End If
							' In the 10-of-20 example, a further 10 bytes bring _RecAmount to 20,
							' which equals _SendLength, so the frame is complete and the counter
							' is reset before dispatch.
							If _RecAmount = _SendLength Then
								_RecAmount = 0
								If _RecBytes(_SendLength - 1) = 4 Then
									Dim T(_SendLength - 1) As Byte
									System.Array.Copy(_RecBytes, 0, T, 0, _SendLength)
									If Func.CheckSum(T) Then Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf GenerateEntity), T)
								End If
							ElseIf _RecAmount > _SendLength Then
								Dim T(_RecBytes.Length - 1) As Byte
								_RecBytes.CopyTo(T, 0)
								SplitData(T)
								If T Is Nothing Then
									_RecAmount = 0
								Else
									_RecAmount = T.Length
									ReDim _RecBytes(_RecAmount)
									T.CopyTo(_RecBytes, 0)
								End If
							Else
								'waiting all bytes arrived
							End If
						End If
					Catch ex As Exception
						' Any parsing error throws away the pending partial frame, and the next
						' chunk is treated as the start of a new frame.
						_RecAmount = 0
					End Try
Out:
					' The receive buffer is zeroed before the next receive is posted. Because only
					' one receive is outstanding, the reassembly state is never touched by two
					' receives at once.
					Array.Clear(state.Buffer, 0, state.Buffer.Length)
					handler.BeginReceive(state.Buffer, 0, state.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReadCallback), state)
				Else
					' A zero-byte read means the peer closed the connection, so the channel is
					' shut down.
					ServiceModel.ShutDown(ChannelID)
				End If
			Catch ex As Exception
				' Any socket failure ends the channel through ServiceModel.ShutDown.
				ServiceModel.ShutDown(ChannelID)
			End Try
		End Sub
		''' <summary>
		''' Reassembly state shared by ReadCallback and SplitData: _RecBytes holds the bytes of the
		''' pending frame, _RecAmount counts how many are valid (0 means none pending), and
		''' _SendLength is the frame length taken from the header.
		''' </summary>
		Private _RecBytes() As Byte
		Private _RecAmount As Integer = 0
		Private _SendLength As Integer = 0
		''' <summary>
		''' Cuts complete frames off the front of B one at a time, dispatching each one whose
		''' trailer and checksum pass, and recursing on the rest. On return, B is Nothing when
		''' nothing is left, or the leftover partial bytes. When the leftover has at least 6 bytes,
		''' _SendLength is set from its header.
		''' </summary>
		Private Sub SplitData(ByRef B() As Byte)
			If B.Length >= 6 AndAlso B(0) = 9 AndAlso B(1) = 3 Then
				Dim Length As Integer = Func.GetInt32FromBytes(B, 2, 4)
				If B.Length >= Length Then
					Dim T(Length - 1) As Byte
					System.Array.Copy(B, 0, T, 0, Length)
					If T(T.Length - 1) = 4 Then
						If Func.CheckSum(T) Then Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf GenerateEntity), T)
					End If
					' Extra bytes follow this frame. For example, B of 30 bytes with a length of
					' 20 leaves a 10-byte A to split again.
					If B.Length > Length Then
						Dim NewAmount As Integer = B.Length - Length
						Dim A(NewAmount - 1) As Byte
						System.Array.Copy(B, Length, A, 0, NewAmount)
						B = A
						SplitData(B)
					Else
						B = Nothing
						Exit Sub
					End If
				Else
					' The header is present but the frame is not complete yet: record its length
					' so the caller can keep collecting.
					If B.Length >= 6 Then
						_SendLength = Func.GetInt32FromBytes(B, 2, 4)
					End If
				End If
			Else
				' The bytes do not start with the frame marker. The length is still taken from
				' bytes 2 to 5 whenever at least 6 bytes are present.
				If B.Length >= 6 Then
					_SendLength = Func.GetInt32FromBytes(B, 2, 4)
				End If
			End If
		End Sub
		''' <summary>
		''' Turns one checked frame into an ExecuteArgz and raises the event that fits its command
		''' type. Runs on a thread-pool thread.
		''' </summary>
		Private Sub GenerateEntity(ByVal obj As System.Object)
			Try
				Dim TotalBytes() As Byte = DirectCast(obj, Byte())
				'Verification of length, for improving the speed, we check the bytes length firstly
				If TotalBytes.Length < 18 Then
					Func.WriteLog("Worker.GenerateEntity", "Too short bytes to generate! Bytes length:" & TotalBytes.Length.ToString)
					TotalBytes = Nothing
					Exit Sub
				End If
				Dim Result As New ExecuteArgz With {.ChannelID = ChannelID, _
								  .RemoteIPEndPoint = CType(WorkSocket.RemoteEndPoint, IPEndPoint), _
								  .TerminalID = Func.GetTerminalIDFromBytes(TotalBytes), _
								  .MacAddress = Func.GetMacAddressFromBytes(TotalBytes), _
								  .CommandType = Func.GetCommandType(TotalBytes)}
				' Byte 8 is the result code: 0 means success, and any other value is looked up as
				' an error message.
				If TotalBytes(8) = 0 Then
					Result.IsCompleted = True
				Else
					Result.IsCompleted = False
					'If not success,we look up the string from Define.
					Result.ErrorMessage = Define.GetResultString(TotalBytes(8))
				End If
				Try
					'Raise bytes data event for the developer can handle some special case. If they handled it, they will throw exception
					Events.RaiseBytesDataEvent(TotalBytes, Result.TerminalID, Result.CommandType)
				Catch ex As Exception
					Exit Sub
				End Try
				'If the command already complete all jobs. The IsCompleted property should be set signal to True here
				'Some command, such as KeepAlive, does not make database destory and should be executed as many as possible
				'So the IsCompleted property should be set to False indicating this command doesn't execute success.
				Select Case Result.CommandType
					' This Select overrides the result byte: these commands are always reported as
					' completed, whatever byte 8 held.
					Case Define.CommandType.QueryThatAUserIDIsAlreadyAssigned
						'This means no UserID assignation
						Result.IsCompleted = True
					Case Define.CommandType.QueryThatACardNoIsAlreadyAssigned
						Result.IsCompleted = True
					Case Define.CommandType.RealtimeTransaction, Define.CommandType.IPCameraCapturedinJPEG
						Result.IsCompleted = True
				End Select
				'Do some extra functions before constructing the EntityList or Entity
				Select Case Result.CommandType
					' Relay and door-sensor replies update the shared door table but do not exit,
					' so they also go on to the general entity path and the common event below.
					Case Define.CommandType.GetRelayStatusForDoorLock
						DoorController.DoUpdateRelayStatus(TotalBytes)
					Case Define.CommandType.GetDoorSensorStatus
						DoorController.DoUpdateDoorSensor(TotalBytes)
					' Each keep-alive is answered with the cached keep-alive request, then
					' refreshes this terminal's door table. No common event is raised for it.
					Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2
						Send(KeepAliveCheckRequest)
						DoorController.DoUpdateOfKeepAlive(TotalBytes)
						Exit Sub 'Directly exit because it executes very frequentlly
					' These commands carry a list of records. A parse failure is reported inside
					' the event arguments, and the event is still raised.
					Case Define.CommandType.GetAllHoliday, Define.CommandType.RetrievingAllEntryExitLog, Define.CommandType.RetrievingAllLatestLogsOnTheDORTAVO, Define.CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO, Define.CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO
						'deal with these commands which will generate a list
						Try
							Result.EntityList = GetEntity.GetEntityList(TotalBytes)
						Catch ex As Exception
							Result.IsCompleted = False
							Result.EntityList = Nothing
							Result.ErrorMessage = ex.Message
						End Try
						Events.RaiseEntityListEvent(Result)
						Exit Sub
					Case Define.CommandType.RealtimeTransaction
						'Deal with realtime transaction. When we get one of them, we should send ack to controller
						'for getting next transaction
						Try
							Result.EntityList = GetEntity.GetEntityList(TotalBytes)
						Catch ex As Exception
							Result.IsCompleted = False
							Result.EntityList = Nothing
							Result.ErrorMessage = ex.Message
						End Try
						Events.RaiseRealtimeEvents(Result)
						' Each parsed log is acknowledged with its TerminalID and LogIndex, with a
						' 10 ms pause between sends. The entries are cast to DoorLogEntity, so
						' this list must hold only that type.
						If Result.IsCompleted Then
							DoorController.DoUpdateRealtime(Result.EntityList)
							If Not IsNothing(Result.EntityList) Then
								For i As Integer = 0 To Result.EntityList.Count - 1
									Dim DoorLog As DoorLogEntity = DirectCast(Result.EntityList(i), DoorLogEntity)
									Dim RTRequest As New RealtimeTransactionRequest(DoorLog.TerminalID, DoorLog.LogIndex)
									Send(RTRequest)
									Threading.Thread.Sleep(10)
								Next
							End If
						End If
						Exit Sub
					Case Define.CommandType.IPCameraCapturedinJPEG
						Try
							Result.CallbackEntity = GetEntity.GetIPCameraCapturedInJPEGEntity(TotalBytes, ModelType)
						Catch ex As Exception
							Result.CallbackEntity = Nothing
							Result.IsCompleted = False
							Result.ErrorMessage = ex.Message
						End Try
						Events.RaiseIPCameraCapturedInJPEGEvent(Result)
						Exit Sub
				End Select
				'Deal with general entity
				If Result.IsCompleted Then
					Try
						'For those commands need to get special entity.Here figure out the special ways.
						Select Case Result.CommandType
							Case Define.CommandType.GetUserData
								' For user data, the parser is chosen by ModelType: TA and AC have
								' their own layouts, and any other model uses the generic parser.
								Select Case ModelType
									Case Define.ModelType.TA
										Result.CallbackEntity = GetEntity.GetUserDataOfTA(TotalBytes)
									Case Define.ModelType.AC
										Result.CallbackEntity = GetEntity.GetUserDataOfAC(TotalBytes)
									Case Else
										Result.CallbackEntity = GetEntity.GetOneEntity(TotalBytes)
								End Select
							Case Else
								Result.CallbackEntity = GetEntity.GetOneEntity(TotalBytes)
						End Select
					Catch ex As Exception
						Result.CallbackEntity = Nothing
						Result.IsCompleted = False
						Result.ErrorMessage = ex.Message
					End Try
				End If
				Events.RaiseCommonEvent(Result)
				Select Case Result.CommandType
					' A completed reboot command closes this channel, because the controller will
					' drop the link anyway.
					Case Define.CommandType.RebootSystem
						If Result.IsCompleted Then ServiceModel.ShutDown(ChannelID)
				End Select
			Catch ex As Exception
				Func.WriteLog("Worker.GenerateEntity", ex.Message)
			End Try
		End Sub
		''' <summary>
		''' A null request throws to the caller, because the check comes before the Try. A failure
		''' while starting the send shuts the channel down instead.
		''' </summary>
		Private Sub Send(ByVal RequestObject As IRequest)
			If RequestObject Is Nothing Then Throw New ArgumentNullException
			Try
				' The socket is passed as state so SendCallback can call EndSend on it.
				WorkSocket.BeginSend(RequestObject.ByteData, 0, RequestObject.ByteData.Length, SocketFlags.None, New AsyncCallback(AddressOf SendCallback), WorkSocket)
			Catch ex As Exception
				ServiceModel.ShutDown(ChannelID)
			End Try
		End Sub
		''' <summary>
		''' Completes the asynchronous send. Any error, such as a closed socket, ends the channel.
		''' </summary>
		Private Sub SendCallback(ByVal ar As IAsyncResult)
			Try
				Dim handler As Socket = DirectCast(ar.AsyncState, Socket)
				'Get the number of bytes sended at this time
				Dim bytesSend As Integer = handler.EndSend(ar)
			Catch ex As Exception
				ServiceModel.ShutDown(ChannelID)
			End Try
		End Sub
		Private Sub CheckConnection(ByVal ob As Object)
			'We must to check the connection of door controllers periodically for avoiding the abnormal situation happened.
			'In the normal situation, we will receive the KeepAlive request every 90 secs
			If DateDiff(DateInterval.Second, LastArrivalTime, Now) > Settings.TimeOutOfKeepAlive Then
				ServiceModel.ShutDown(ChannelID)
			End If
		End Sub
		''' <summary>
		''' Each cleanup step has its own Try, so a failed socket shutdown does not stop the close,
		''' the timer disposal or the release of the door controller.
		''' </summary>
		Public Sub Dispose()
			Try
				WorkSocket.Shutdown(SocketShutdown.Both)
			Catch ex As Exception
				Func.WriteLog("Worker.Dispose", ex.Message)
			End Try
			Try
				WorkSocket.Close()
				WorkSocket = Nothing
			Catch ex As Exception
				Func.WriteLog("Worker.Dispose", ex.Message)
			End Try
			If CheckTimer IsNot Nothing Then
				Try
					' Disposing the timer stops further CheckConnection calls for this worker.
					CheckTimer.Dispose()
				Catch ex As Exception

				End Try
				CheckTimer = Nothing
			End If
			If _DoorController IsNot Nothing Then
				_DoorController = Nothing
			End If
		End Sub
		Public Function GetDoorStatusList(ByVal B() As Byte) As List(Of DoorStatusEntity)
			' Uses the DoorController property, so calling this creates the door controller if
			' none exists yet.
			Return DoorController.GetDoorStatusListFromKeepAlive(B)
		End Function
		Public Property TerminalID() As Integer
			Get
				Return _TerminalID
			End Get
			Set(ByVal value As Integer)
				' Keeps the nested door controller's TerminalID in step with this worker, creating
				' the controller if needed.
				_TerminalID = value
				If Not IsNothing(_DoorController) Then
					_DoorController.TerminalID = _TerminalID
				Else
					_DoorController = New DoorControllerClass
					_DoorController.TerminalID = _TerminalID
				End If
			End Set
		End Property
		Public Property ChannelID() As String
			Get
				Return _ChannelID
			End Get
			Set(ByVal value As String)
				_ChannelID = value
				' Reading through the property creates the door controller on demand, so this
				' setter works before TerminalID is set.
				DoorController.ChannelID = _ChannelID
			End Set
		End Property
		Public ReadOnly Property KeepAliveCheckRequest() As KeepAliveCheckRequest
			Get
				' Built once and reused. It takes TerminalID as it is at first read, so later
				' changes to TerminalID do not reach the cached request.
				If _KeepAliveCheckRequest Is Nothing Then
					Select Case _KeepAliveCommand
						' Only the two keep-alive command types are passed through. Any other
						' value uses the constructor overload without a command type.
						Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2
							_KeepAliveCheckRequest = New KeepAliveCheckRequest(TerminalID, _KeepAliveCommand)
						Case Else
							_KeepAliveCheckRequest = New KeepAliveCheckRequest(TerminalID)
					End Select
				End If
				Return _KeepAliveCheckRequest
			End Get
		End Property
		''' <summary>
		''' Lazy accessor that creates the controller with the current TerminalID on first use.
		''' </summary>
		Private ReadOnly Property DoorController() As DoorControllerClass
			Get
				If _DoorController Is Nothing Then
					_DoorController = New DoorControllerClass
					_DoorController.TerminalID = TerminalID
				End If
				Return _DoorController
			End Get
		End Property
		''' <summary>
		''' Per-terminal door logic: it decodes door status from controller frames, writes it into
		''' the shared ServiceModel.doorCollection under a lock on that collection, raises door
		''' status events, and queues follow-up door-sensor queries.
		''' </summary>
		Private Class DoorControllerClass
			Public TerminalID As Integer
			Public ChannelID As String = String.Empty
			''' <summary>
			''' Returns an empty list for frames shorter than 80 bytes, and otherwise exactly 8
			''' entries. For door number i+1, the sensor state is read from byte 44+i, the security
			''' state from 52+i and the alive state from 60+i. For example, door 3 uses bytes 46, 54
			''' and 62.
			''' </summary>
			Friend Function GetDoorStatusListFromKeepAlive(ByVal B() As Byte) As List(Of DoorStatusEntity)
				Dim DoorList As New List(Of DoorStatusEntity)
				If B.Length < 80 Then Return DoorList
				For i As Integer = 0 To 7
					Dim DoorStatus As New DoorStatusEntity
					DoorStatus.TerminalID = TerminalID
					DoorStatus.DoorNo = i + 1
					DoorStatus.DoorSensorStatus = CType(B(44 + i), DoorStatusEntity.DoorSensorType)
					DoorStatus.DoorSensorStatusString = Define.GetDoorSensorStatusString(DoorStatus.DoorSensorStatus)
					DoorStatus.SecurityStatus = CType(B(52 + i), DoorStatusEntity.SecurityType)
					DoorStatus.SecurityStatusString = Define.GetSecurityStatusString(DoorStatus.SecurityStatus)
					' A door whose sensor gives no response is marked as having no response for
					' its alive state too, whatever byte 60+i holds.
					If DoorStatus.DoorSensorStatus = DoorStatusEntity.DoorSensorType.NoResponse Then
						DoorStatus.BF50AliveStatus = DoorStatusEntity.BF50AliveType.NoResponse
					Else
						DoorStatus.BF50AliveStatus = CType(B(60 + i), DoorStatusEntity.BF50AliveType)
					End If
					DoorStatus.BF50AliveStatusString = Define.GetBF50AliveStatusString(DoorStatus.BF50AliveStatus)
					'To match the product type for checking the BF50AliveStatus
					Select Case B(16)
						Case 0, 1, 2, 10, 11, 12, 13, 34, 35
							Select Case DoorStatus.DoorNo
								' For these types, doors 1 and 2 count as online unless they give
								' no response. A reply that is not found only marks doors 3 to 8
								' offline.
								Case 1, 2
									'This kind of door controller has BF-50 card reader for two doors only
									Select Case DoorStatus.BF50AliveStatus
										Case DoorStatusEntity.BF50AliveType.NoResponse
											DoorStatus.Alive = DoorStatusEntity.AliveStatus.NoResponse
										Case Else
											DoorStatus.Alive = DoorStatusEntity.AliveStatus.OnLine
									End Select
								Case Else
									Select Case DoorStatus.BF50AliveStatus
										Case DoorStatusEntity.BF50AliveType.NotFound
											DoorStatus.Alive = DoorStatusEntity.AliveStatus.OffLine
										Case DoorStatusEntity.BF50AliveType.NoResponse
											DoorStatus.Alive = DoorStatusEntity.AliveStatus.NoResponse
										Case Else
											DoorStatus.Alive = DoorStatusEntity.AliveStatus.OnLine
									End Select
							End Select
						Case 15
							'WEB-E1 V1.00
							Select Case DoorStatus.DoorNo
								Case 1, 2
									'This kind of door controller has two doors
									DoorStatus.Alive = DoorStatusEntity.AliveStatus.OnLine
								Case Else
									DoorStatus.Alive = DoorStatusEntity.AliveStatus.OffLine
							End Select
						Case 16
							'WEB-E1 V2.00
							Select Case DoorStatus.DoorNo
								Case 1, 2, 3, 4
									'This kind of door controller has four doors
									DoorStatus.Alive = DoorStatusEntity.AliveStatus.OnLine
								Case Else
									DoorStatus.Alive = DoorStatusEntity.AliveStatus.OffLine
							End Select
						Case Else
							' For any other type, only door 1 is marked online and its alive
							' status is replaced. Doors 2 to 8 get no Alive value here.
							If i = 0 Then
								DoorStatus.Alive = DoorStatusEntity.AliveStatus.OnLine
								DoorStatus.BF50AliveStatus = DoorStatusEntity.BF50AliveType.WebpassAlive
							End If
					End Select
					DoorList.Add(DoorStatus)
				Next
				Return DoorList
			End Function
			Public Sub DoUpdateOfKeepAlive(ByVal B() As Byte)
				Dim DoorList As List(Of DoorStatusEntity)
				Dim IsChanged As Boolean = False
				' The list is decoded outside the lock, and the shared table is then changed under
				' it.
				DoorList = GetDoorStatusListFromKeepAlive(B)
				SyncLock ServiceModel.doorCollection
				' The first keep-alive for a terminal stores the whole list, and later ones
				' replace only the entries that differ.
				If Not ServiceModel.doorCollection.ContainsKey(TerminalID) Then
					SyncLock ServiceModel.doorCollection
						ServiceModel.doorCollection.Add(TerminalID, DoorList)
					End SyncLock
					IsChanged = True
				Else
					Dim Door As DoorStatusEntity
					For i As Integer = 0 To DoorList.Count - 1
						Door = DoorList(i)
						' Entries are compared by position, so the stored list and the new list
						' must keep the same door order.
						If Not Door.EqualTo(ServiceModel.doorCollection(TerminalID)(i)) Then
							SyncLock ServiceModel.doorCollection
								ServiceModel.doorCollection(TerminalID)(i) = DoorList(i)
							End SyncLock
							IsChanged = True
						End If
					Next
				End If
				End SyncLock
				' The event fires once per keep-alive, and only when at least one entry was added
				' or changed.
				If IsChanged Then Events.RaiseDoorStatusEvents(TerminalID)
			End Sub
			Public Sub DoUpdateRelayStatus(ByVal B() As Byte)
				' The frame length gives the layout. A 19-byte frame holds one security byte, for
				' door 1 at byte 16. A 26-byte frame holds bytes 16 to 23, one for each of doors 1
				' to 8; for example, door 5 reads byte 20. Other lengths are ignored.
				Select Case B.Length
					Case 19
						' Nothing is updated until a keep-alive has created this terminal's entry.
						If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
							SyncLock ServiceModel.doorCollection
								For Each door As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If door.DoorNo = 1 Then
										door.SecurityStatus = CType(B(16), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									End If
								Next
							End SyncLock
							Events.RaiseDoorStatusEvents(TerminalID)
							' After a relay change, the door-sensor state is queried again so the
							' table catches the result.
							SendDoorSensorRequest()
						End If
					Case 26
						If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
							SyncLock ServiceModel.doorCollection
								For Each door As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If door.DoorNo = 1 Then
										door.SecurityStatus = CType(B(16), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									ElseIf door.DoorNo = 2 Then
										door.SecurityStatus = CType(B(17), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									ElseIf door.DoorNo = 3 Then
										door.SecurityStatus = CType(B(18), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									ElseIf door.DoorNo = 4 Then
										door.SecurityStatus = CType(B(19), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									ElseIf door.DoorNo = 5 Then
										door.SecurityStatus = CType(B(20), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									ElseIf door.DoorNo = 6 Then
										door.SecurityStatus = CType(B(21), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									ElseIf door.DoorNo = 7 Then
										door.SecurityStatus = CType(B(22), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									ElseIf door.DoorNo = 8 Then
										door.SecurityStatus = CType(B(23), DoorStatusEntity.SecurityType)
										door.SecurityStatusString = Define.GetSecurityStatusString(door.SecurityStatus)
									End If
								Next
							End SyncLock
							Events.RaiseDoorStatusEvents(TerminalID)
							SendDoorSensorRequest()
						End If
				End Select
			End Sub
			Public Sub DoUpdateDoorSensor(ByVal B() As Byte)
				' Same length rule as DoUpdateRelayStatus, applied to the sensor state. Door 5 in
				' a 26-byte frame reads byte 20.
				Select Case B.Length
					Case 19
						If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
							SyncLock ServiceModel.doorCollection
								For Each door As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If door.DoorNo = 1 Then
										door.DoorSensorStatus = CType(B(16), DoorStatusEntity.DoorSensorType)
										door.DoorSensorStatusString = Define.GetDoorSensorStatusString(door.DoorSensorStatus)
										Exit For
									End If
								Next
							End SyncLock
							Events.RaiseDoorStatusEvents(TerminalID)
						End If
					Case 26
						If ServiceModel.doorCollection.ContainsKey(TerminalID) Then
							SyncLock ServiceModel.doorCollection
								For Each door As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If door.DoorNo = 1 Then
										door.DoorSensorStatus = CType(B(16), DoorStatusEntity.DoorSensorType)
									ElseIf door.DoorNo = 2 Then
										door.DoorSensorStatus = CType(B(17), DoorStatusEntity.DoorSensorType)
									ElseIf door.DoorNo = 3 Then
										door.DoorSensorStatus = CType(B(18), DoorStatusEntity.DoorSensorType)
									ElseIf door.DoorNo = 4 Then
										door.DoorSensorStatus = CType(B(19), DoorStatusEntity.DoorSensorType)
									ElseIf door.DoorNo = 5 Then
										door.DoorSensorStatus = CType(B(20), DoorStatusEntity.DoorSensorType)
									ElseIf door.DoorNo = 6 Then
										door.DoorSensorStatus = CType(B(21), DoorStatusEntity.DoorSensorType)
									ElseIf door.DoorNo = 7 Then
										door.DoorSensorStatus = CType(B(22), DoorStatusEntity.DoorSensorType)
									ElseIf door.DoorNo = 8 Then
										door.DoorSensorStatus = CType(B(23), DoorStatusEntity.DoorSensorType)
									End If
									door.DoorSensorStatusString = Define.GetDoorSensorStatusString(door.DoorSensorStatus)
								Next
							End SyncLock
							Events.RaiseDoorStatusEvents(TerminalID)
						End If
				End Select
			End Sub
			''' <summary>
			''' Applies the alarm code of each realtime log to the stored door state. It does
			''' nothing when the list is Nothing or when no keep-alive has created this terminal's
			''' entry yet.
			''' </summary>
			Public Sub DoUpdateRealtime(ByVal DoorLogList As List(Of IEntity))
				If DoorLogList Is Nothing Then Exit Sub
				If Not ServiceModel.doorCollection.ContainsKey(TerminalID) Then Exit Sub
				For Each Entity As DoorLogEntity In DoorLogList
					' Assumed changed unless the code falls into one of the last two cases. The
					' event is raised even when no stored door matches DoorNo.
					Dim IsChanged As Boolean = True
					Select Case Entity.EventAlarmCodeInt32
						' Codes 3, 4 and 5 set the security state of the log's door to force-open,
						' force-close and normal.
						Case 3
							SyncLock ServiceModel.doorCollection
								For Each store As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If store.DoorNo = Entity.DoorNo Then
										store.SecurityStatus = DoorStatusEntity.SecurityType.ForceOpen
										store.SecurityStatusString = Define.GetSecurityStatusString(store.SecurityStatus)
										Exit For
									End If
								Next
							End SyncLock
						Case 4
							SyncLock ServiceModel.doorCollection
								For Each store As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If store.DoorNo = Entity.DoorNo Then
										store.SecurityStatus = DoorStatusEntity.SecurityType.ForceClose
										store.SecurityStatusString = Define.GetSecurityStatusString(store.SecurityStatus)
										Exit For
									End If
								Next
							End SyncLock
						Case 5
							SyncLock ServiceModel.doorCollection
								For Each store As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If store.DoorNo = Entity.DoorNo Then
										store.SecurityStatus = DoorStatusEntity.SecurityType.Normal
										store.SecurityStatusString = Define.GetSecurityStatusString(store.SecurityStatus)
										Exit For
									End If
								Next
							End SyncLock
						' Codes 29 and 30 mark the log's door as alive and online, or as giving no
						' response.
						Case 29
							SyncLock ServiceModel.doorCollection
								For Each store As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If store.DoorNo = Entity.DoorNo Then
										store.BF50AliveStatus = DoorStatusEntity.BF50AliveType.BF50Alive
										store.BF50AliveStatusString = Define.GetBF50AliveStatusString(store.BF50AliveStatus)
										store.Alive = DoorStatusEntity.AliveStatus.OnLine
										Exit For
									End If
								Next
							End SyncLock
						Case 30
							SyncLock ServiceModel.doorCollection
								For Each store As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									If store.DoorNo = Entity.DoorNo Then
										store.BF50AliveStatus = DoorStatusEntity.BF50AliveType.NoResponse
										store.BF50AliveStatusString = Define.GetBF50AliveStatusString(store.BF50AliveStatus)
										store.Alive = DoorStatusEntity.AliveStatus.NoResponse
										Exit For
									End If
								Next
							End SyncLock
						' Codes 35 and 36 apply force-open or force-close to every door of the
						' terminal, not only to the log's door.
						Case 35
							'webpass
							SyncLock ServiceModel.doorCollection
								For Each store As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									store.SecurityStatus = DoorStatusEntity.SecurityType.ForceOpen
									store.SecurityStatusString = Define.GetSecurityStatusString(store.SecurityStatus)
								Next
							End SyncLock
						Case 36
							'webpass
							SyncLock ServiceModel.doorCollection
								For Each store As DoorStatusEntity In ServiceModel.doorCollection(TerminalID)
									store.SecurityStatus = DoorStatusEntity.SecurityType.ForceClose
									store.SecurityStatusString = Define.GetSecurityStatusString(store.SecurityStatus)
								Next
							End SyncLock
						' These codes change nothing directly. Only a door-sensor query is queued,
						' and its reply updates the table later.
						Case 1, 2, 12, 15, 16, 31, 32, 39
							IsChanged = False
							SendDoorSensorRequest()
						Case Else
							IsChanged = False
					End Select
					If IsChanged Then
						Events.RaiseDoorStatusEvents(TerminalID)
						SendDoorSensorRequest()
					End If
				Next
			End Sub
			''' <summary>
			''' The query goes through SendingQueue rather than this worker's socket. A
			''' GetDoorSensorStatus frame that reaches GenerateEntity is routed to
			''' DoUpdateDoorSensor.
			''' </summary>
			Private Sub SendDoorSensorRequest()
				Dim Request As New CommonRequest(TerminalID, Define.CommandType.GetDoorSensorStatus)
				Dim e As New ExecuteArgz(ChannelID, Request)
				SendingQueue.Send(e)
			End Sub
		End Class

	End Class
End Namespace
