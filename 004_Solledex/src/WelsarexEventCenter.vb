Imports System.Threading
Imports Pool
Imports TaldaLia
Imports TaldaLia.Entity
Imports CloudServer
Imports CloudServer.Entity
''' <summary>
''' 事件处理定义集中处理中心
''' </summary>
''' <remarks></remarks>
Public Class WelsarexEventCenter
#Region " DECLARE & ININIAL EVENTHANDLER "
    ''' <summary>
    ''' 刷卡交易记录实时上传事件
    ''' </summary>
    ''' <param name="Ea"></param>
    ''' <remarks></remarks>
    Public Shared Event OnRealtimeTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz)
    ''' <summary>
    ''' 得到摄像头的抓拍图片后的事件回调
    ''' </summary>
    ''' <param name="Ea"></param>
    ''' <remarks></remarks>
    Public Shared Event OnIPCameraCapturedInIPEG(ByVal Ea As TaldaLia.Service.ExecuteArgz)

    ''' <summary>
    ''' Loads the terminals into memory before any handler is attached, then subscribes this class
    ''' and DBStore to the shared event center and to the terminal service's connection events.
    ''' </summary>
    Public Shared Sub ini()
        '先从终端机表中把所有终端机对象读到内存
        Terminal.IniTerminalTable()
        '事件处理函数，重复的话会多次处理一个事件
        RemoveHandler Pool.EventCenter.OnRealtimeTransaction, AddressOf HandleRealtimeTransaction
        ' RemoveHandler on a handler that is not attached does nothing. Removing first and then
        ' adding therefore leaves exactly one subscription, even when ini runs again.
        RemoveHandler Pool.EventCenter.OnIPCameraCapturedInIPEG, AddressOf HandleCapturedImageTransaction
        AddHandler Pool.EventCenter.OnRealtimeTransaction, AddressOf HandleRealtimeTransaction
        AddHandler Pool.EventCenter.OnIPCameraCapturedInIPEG, AddressOf HandleCapturedImageTransaction
        '数据库操作
        RemoveHandler Pool.EventCenter.OnRealtimeTransaction, AddressOf Module1.DBStore.SaveDoorLogRealtimeTransaction
        RemoveHandler Pool.EventCenter.OnIPCameraCapturedInIPEG, AddressOf Module1.DBStore.SaveRealtimeCapturedImageData
        AddHandler Pool.EventCenter.OnRealtimeTransaction, AddressOf Module1.DBStore.SaveDoorLogRealtimeTransaction
        AddHandler Pool.EventCenter.OnIPCameraCapturedInIPEG, AddressOf Module1.DBStore.SaveRealtimeCapturedImageData
        '连接状态
        AddHandler TaldaLia.Service.CurrentService.OnConnected, AddressOf Terminal.Add
        AddHandler TaldaLia.Service.CurrentService.OnDisconnected, AddressOf Terminal.SetOffLine
    End Sub

    ''' <summary>
    ''' For each batch of realtime logs, the slow work is queued to the thread pool so this handler
    ''' returns quickly. The batch is then re-raised to this class's own subscribers.
    ''' </summary>
    Private Shared Sub HandleRealtimeTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            ' A batch without an entity list is still re-raised below; only the per-log work is
            ' skipped.
            If Not IsNothing(Ea.EntityList) Then
                For Each Log As DoorLogEntity In Ea.EntityList
                    ' Every log triggers a capture attempt, and DoGetCapturedImage decides from
                    ' the direction and event code whether a camera is used.
                    If True Then
                        '取监控图片保存
                        ThreadPool.QueueUserWorkItem(AddressOf DoGetCapturedImage, Log)
                    End If
                    '推送到云服务器
                    If True Then
                        ' The device log is copied field by field into the cloud's TerminalLog
                        ' shape, with the numeric event code becoming EventID.
                        Dim Ld As New TerminalLog
                        With Ld
                            .LogID = Log.LogIndex
                            .DateTime = Log.EntryDate
                            .UserName = Log.UserName
                            .UserID = Log.UserID
                            .EmployeeID = Log.EmployeeID
                            .CardNo = Log.CardNo
                            .Department = Log.Department
                            .TerminalID = Log.TerminalID
                            .DoorNo = Log.DoorNo
                            .DoorID = Log.DoorID
                            .DoorName = Log.DoorName
                            .InOutIndication = Log.InOutIndication
                            .EventDescription = Log.EventAlarmCode
                            .Verification = Log.VerificationSource
                            .FunctionKey = Log.FunctionKey
                            .EventID = Log.EventAlarmCodeInt32
                        End With
                        ' Each push runs on its own pool thread, so logs may reach the cloud in a
                        ' different order from the batch.
                        ThreadPool.QueueUserWorkItem(AddressOf SendToCloud_DoorLog, Ld)
                    End If
                Next
            End If
            ' Raised after the queuing whether or not the list was present; an exception in the
            ' loop skips it and is only logged.
            RaiseEvent OnRealtimeTransaction(Ea)
        Catch ex As Exception
            Pool.Func.WriteLog("EventCenter.HandleRealtimeTransaction", ex.Message)
        End Try
    End Sub

    Private Shared Sub SendToCloud_DoorLog(ByVal obj As Object)
        ' The pool passes the state as Object; the cast restores the TerminalLog queued above.
        Dim En As TerminalLog = obj
        CloudServer.Tools.SentToAll_RealtimeDoorLog(En)
    End Sub

    Private Shared Sub HandleCapturedImageTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            ' Only an argument with a callback entity is pushed to the cloud; the event is
            ' forwarded either way.
            If Not IsNothing(Ea.CallbackEntity) Then
                Dim Ig As IPCameraCapturedInJPEGEntity = Ea.CallbackEntity
                '推送到云服务器
                Dim Img As New ImageLog
                Img.UserName = Ig.UserName
                Img.UserID = Ig.UserID
                Img.Department = Ig.Department
                Img.EmployeeID = Ig.EmployeeID
                Img.CardNo = Ig.CardNo
                Img.DoorName = Ig.DoorName
                Img.DoorNo = Ig.DoorNo
                Img.DoorID = Ig.DoorID
                Img.LogIndex = Ig.LogIndex
                Img.EntryDate = Ig.EntryDate
                If Not IsNothing(Ig.CapturedImageBytes) Then
                    ' The byte arrays are cloned so the ImageLog pushed on another thread holds
                    ' its own copies rather than the arrays the event argument still refers to.
                    Img.CapturedImageBytes = Ig.CapturedImageBytes.Clone
                Else
                    Img.CapturedImageBytes = Nothing
                End If
                If Not IsNothing(Ig.PhotoBytes) Then
                    Img.PhotoBytes = Ig.PhotoBytes.Clone
                End If
                Img.InOutIndication = Ig.InOutIndication
                Img.InOutID = Ig.InOutIndicationInt32
                Img.Verification = Ig.VerificationSource
                Img.EventDescription = Ig.EventAlarmCode
                Img.EventID = Ig.EventAlarmCodeInt32
                Img.TerminalID = Ig.TerminalID
                ThreadPool.QueueUserWorkItem(AddressOf SendToCloud_ImageLog, Img)
            End If
            ' 转发事件
            RaiseEvent OnIPCameraCapturedInIPEG(Ea)
        Catch ex As Exception
            Pool.Func.WriteLog("EventCenter.HandleCapturedImageTransaction", ex.Message)
        End Try
    End Sub

    Private Shared Sub SendToCloud_ImageLog(ByVal obj As Object)
        Dim En As ImageLog = obj
        CloudServer.Tools.SentToAll_RealtimeImageLog(En)
    End Sub

    ''' <summary>
    ''' 得到摄像头要抓拍的图片
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Private Shared Sub DoGetCapturedImage(ByVal obj As Object)
        Try
            Dim En As DoorLogEntity = obj
            Dim CameraIP As String = String.Empty
            ' The camera is chosen by direction: an in code uses the door's in camera and an out
            ' code its out camera. Any other log uses the door's default camera only for event
            ' codes 47 and 12, and otherwise nothing is captured.
            If Pool.PubDefine.InDirectionList.Contains(En.InOutIndicationInt32) Then
                CameraIP = Module1.DBStore.GetCameraIPByDoorID(En.DoorID, True)
            ElseIf Pool.PubDefine.OutDirectionList.Contains(En.InOutIndicationInt32) Then
                CameraIP = Module1.DBStore.GetCameraIPByDoorID(En.DoorID, False)
            Else
                Select Case En.EventAlarmCodeInt32
                    Case 47, 12
                        CameraIP = Module1.DBStore.GetCameraDefaultIPByDoorID(En.DoorID)
                    Case Else
                        Exit Sub
                End Select
            End If

            ' With no camera configured for that door and direction, no capture is made.
            If String.IsNullOrEmpty(CameraIP) Then Exit Sub

            Dim Para As New NetDVR.Para
            With Para
                .IP = CameraIP
                ' Port 8000 is fixed; only the address comes from the door.
                .Port = 8000
                ' The door cameras' account from the settings file; unset, the cameras' factory account.
                .UserName = Pool.Func.GetNodeValue("Devices/IPCameraUserName")
                .Password = Pool.Func.GetNodeValue("Devices/IPCameraPassword")
                ' An empty user name replaces both fields, even when a password is set.
                If String.IsNullOrEmpty(.UserName) Then .UserName = "admin" : .Password = "12345"
            End With
            Dim CapturedImage As Image = Nothing
            Dim Reason As String = String.Empty
            Dim Buffer() As Byte = Nothing
            ' CapturePicture fills Buffer and returns True on success; on failure Reason is logged
            ' and nothing is raised.
            If NetDVR.Current.CapturePicture(Para, Buffer, Reason) Then
                ' The capture copies LogIndex and the person, door and event fields of the log
                ' that triggered it.
                Dim CapturedEntity As New IPCameraCapturedInJPEGEntity
                CapturedEntity.CapturedImage = CapturedImage
                CapturedEntity.CapturedImageBytes = Buffer
                CapturedEntity.EntryDate = En.EntryDate
                CapturedEntity.TerminalID = En.TerminalID
                CapturedEntity.DoorNo = En.DoorNo
                CapturedEntity.DoorID = En.DoorID
                CapturedEntity.DoorName = En.DoorName
                CapturedEntity.UserName = En.UserName
                CapturedEntity.Department = En.Department
                CapturedEntity.LogIndex = En.LogIndex
                CapturedEntity.UserID = En.UserID
                CapturedEntity.CardNo = En.CardNo
                CapturedEntity.EmployeeID = En.EmployeeID
                CapturedEntity.EventAlarmCode = En.EventAlarmCode
                CapturedEntity.EventAlarmCodeInt32 = En.EventAlarmCodeInt32
                CapturedEntity.InOutIndication = En.InOutIndication
                CapturedEntity.InOutIndicationInt32 = En.InOutIndicationInt32
                CapturedEntity.VerificationSource = En.VerificationSource
                CapturedEntity.VerificationSourceInt32 = En.VerificationSourceInt32

                ' The result is wrapped as a completed IPCameraCapturedinJPEG argument with an
                ' empty channel and no request, then handed to
                ' TaldaLia.Tools.RaiseIPCameraCaptured.
                Dim Ea As New TaldaLia.Service.ExecuteArgz(String.Empty, Nothing)
                Ea.CallbackEntity = CapturedEntity
                Ea.CommandType = TaldaLia.Define.CommandType.IPCameraCapturedinJPEG
                Ea.IsCompleted = True
                TaldaLia.Tools.RaiseIPCameraCaptured(Ea)
            Else
                Pool.Func.WriteLog("Capture Image", Reason)
            End If
        Catch ex As Exception
            Pool.Func.WriteLog("Capture Image", ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' 实时记录的当事人信息加载
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub UpdateLogInfo(ByVal EntityList As List(Of TaldaLia.IEntity))
        Dim RecordCount As Integer
        Try
            ' All owner rows are loaded once, as a single page of Integer.MaxValue rows, and then
            ' searched linearly for each log; the first row with a matching UserID wins.
            Dim Dt As DataTable = Module1.DBStore.LoadOwnerPage(1, Integer.MaxValue, String.Empty, RecordCount, Nothing)
            For Each Item As DoorLogEntity In EntityList
                ' Logs with a UserID of zero or less skip the lookup but still get their text
                ' fields below.
                If Item.UserID > 0 Then
                    Dim DtRow As DataRow = Nothing
                    For i = 0 To Dt.Rows.Count - 1
                        If Dt.Rows(i).Item("UserID") = Item.UserID Then
                            DtRow = Dt.Rows(i)
                            Exit For
                        End If
                    Next
                    If Not IsNothing(DtRow) Then
                        Item.EmployeeID = DtRow.Item("EmployeeID")
                        Item.Department = DtRow.Item("Department")
                        ' A card number already on the log is kept; only an empty one is taken
                        ' from the owner row.
                        If String.IsNullOrEmpty(Item.CardNo) Then Item.CardNo = DtRow.Item("CardNo")
                        Item.UserName = DtRow.Item("Name")
                    End If
                End If

                ' The numeric codes are turned into display strings for every log, whether or not
                ' an owner was found.
                Item.InOutIndication = Pool.DortavoDefine.GetInOutIndicationString(Item.InOutIndicationInt32)
                Item.EventAlarmCode = Pool.DortavoDefine.GetEventAlarmCodeString(Item.EventAlarmCodeInt32)
                Item.VerificationSource = Pool.DortavoDefine.GetVerificationSourceString(Item.VerificationSourceInt32)
            Next
        Catch ex As Exception
            ' Any exception stops the remaining logs from being filled; it is logged and not
            ' thrown.
            Pool.Func.WriteLog("EventCenter.UpdateLogInfo", ex.Message)
        End Try
    End Sub
End Class
