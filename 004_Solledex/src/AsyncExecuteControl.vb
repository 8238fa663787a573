' Runs a batch of terminal commands for one terminal, one command at a time, inside a docked
' Windows Forms control that shows a progress bar, an image or a result note. Placing the control
' in a container calls DoSend, which sends the command at _CurrentIndex and re-arms the timeout
' timer. Each matching reply comes back through HandleCommand or HandleEntityList, which call
' DoSend again until the list runs out. A user ID list reply swaps the batch for one GetUserData
' request per ID. Finish, error, timeout, stop and removal all go through DoRelease, and finish,
' error and timeout also raise AsyncExecuteHelp's finished event.
Option Strict On
Imports TaldaLia.Define

Public Class AsyncExecuteControl

#Region "Member"
    ''' <summary>
    ''' Only events whose TerminalID equals this value are handled; it also names the terminal in
    ''' the label, the log and the finished event.
    ''' </summary>
    Private _TerminalID As Integer
    ''' <summary>
    ''' The caller's list is stored by reference, so the Clear and Add in HandleCommand change the
    ''' caller's list object too.
    ''' </summary>
    Private _CmdList As List(Of TaldaLia.Service.ExecuteArgz)
    ''' <summary>
    ''' Type of the command most recently sent. The constructor seeds it from the first item, so the
    ''' first DoSend's choice between image and progress bar uses it.
    ''' </summary>
    Private _CmdType As CommandType
    ''' <summary>
    ''' -1 means nothing has been sent yet. DoSend increments before indexing, so the first send
    ''' uses item 0.
    ''' </summary>
    Private _CurrentIndex As Integer = -1
    ''' <summary>
    ''' Created on the first send and re-armed on each later send, so every command gets a full
    ''' _intTimeout before CheckTimeOut fires.
    ''' </summary>
    Private CheckTimer As System.Threading.Timer
    ''' <summary>
    ''' Read on every DoSend, so a change through TimeoutMinisecond takes effect from the next send.
    ''' </summary>
    Private _intTimeout As Integer = Pool.PubDefine.CommandTimeout
    ''' <summary>
    ''' SetSaveProgress compares its source to this list by reference, so replacing or clearing it
    ''' changes which progress reports are shown.
    ''' </summary>
    Private _EntityList As New List(Of TaldaLia.IEntity)
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Only sets up the layout. The public constructor chains here before it stores the batch.
    ''' </summary>
    Private Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        lbl_Note.Dock = DockStyle.Fill
        lbl_Note.Visible = False
        pro_Status.Dock = DockStyle.Fill
        pro_Status.Minimum = 0
        Me.Dock = DockStyle.Top
    End Sub

    Public Sub New(ByVal CommandList As List(Of TaldaLia.Service.ExecuteArgz), ByVal TerminalID As Integer)
        Me.New()
        _CmdList = CommandList
        ' With an empty list _CmdType keeps its default, and the first DoSend goes straight to
        ' DoFinished with the success note.
        If _CmdList.Count > 0 Then
            _CmdType = _CmdList(0).CommandType
        End If

        _TerminalID = TerminalID
        ' One progress step per command. A user ID list reply resets this later through
        ' SetProgressMaxValue.
        pro_Status.Maximum = _CmdList.Count
        lbl_Terminal.Text = "[" & TerminalID.ToString & "]:" & Solledex.Terminal.GetTerminalName(TerminalID)
        Me.DoRelease()
        ' A stop from the command form only detaches handlers and the timer. No note is shown and
        ' no finished event is raised.
        AddHandler frm_AsyncExecuteCommand.OnStopWorkEvent, AddressOf Me.DoRelease

        '注册事件
        AddHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf Me.HandleEntityList
        ' Send errors and data arrivals share HandleCommand, which tells them apart by
        ' IsCompleted.
        AddHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf Me.HandleCommand
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleCommand
        AddHandler Pool.StatusBar.OnValueChanged, AddressOf Me.SetSaveProgress
    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' Advances to the next command and sends it, or finishes when none is left. The progress value
    ''' is the number of commands sent so far. With 3 commands, the first call shows 1 and the call
    ''' after the third reply asks for 4, which SetProgress clamps to the maximum of 3.
    ''' </summary>
    Public Sub DoSend(Optional ByVal result As String = "")
        _CurrentIndex += 1
        ' Tests the previous command's type, because _CmdType is only updated below. Download
        ' commands show the image instead of the bar.
        If Para.DownloadCommandList.Contains(_CmdType) Then
            SetImageVisible(Nothing, Nothing)
        Else
            InvokeProgressValue(_CurrentIndex + 1, Nothing)
        End If
        If _CurrentIndex <= (_CmdList.Count - 1) Then
            _CmdType = _CmdList(_CurrentIndex).CommandType
            '发送消息
            TaldaLia.Service.SendingQueue.Send(_CmdList(_CurrentIndex))

            '执行定时器
            If IsNothing(CheckTimer) Then
                ' Due time and period are both _intTimeout, so the timer keeps firing every period
                ' until DoRelease disposes it.
                Me.CheckTimer = New System.Threading.Timer(AddressOf CheckTimeOut, Nothing, _intTimeout, _intTimeout)
            Else
                CheckTimer.Change(Me._intTimeout, Me._intTimeout)
            End If
        Else
            ' For a user data batch, the note reports how many user requests ran and ignores the
            ' passed result.
            Select Case _CmdType
                Case CommandType.GetUserData
                    result = "Amount:" & _CmdList.Count.ToString
            End Select
            If String.IsNullOrEmpty(result) Then
                DoFinished("执行成功")
            Else
                DoFinished("执行成功." & result)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the reply to the command in flight, or its send error. A completed reply moves on
    ''' through DoSend with the entity's text as the result, and an error stops the batch.
    ''' </summary>
    Public Sub HandleCommand(ByVal exec As TaldaLia.Service.ExecuteArgz)
        Try
            If exec.TerminalID <> _TerminalID Then Exit Sub
            ' Replies to other commands from the same terminal are ignored, and only the command
            ' currently in flight counts; before the first is sent and after the last one (e.g. the
            ' reply to the download's confirmation) there is none.
            If _CurrentIndex < 0 OrElse _CurrentIndex >= _CmdList.Count OrElse exec.CommandType <> _CmdList(_CurrentIndex).CommandType Then Exit Sub
            ' A failed reply ends the whole batch, and the remaining commands are never sent.
            If Not exec.IsCompleted Then
                '错误直接显示
                DoFinished("Error:" & exec.ErrorMessage)
            ElseIf exec.IsCompleted = True Then
                Select Case exec.CommandType
                    ' The ID list turns into a fresh batch. With IDs 5 and 9 the list becomes two
                    ' GetUserData requests, the index goes back to -1 so that DoSend starts at 0,
                    ' and the maximum becomes 2. An empty ID list makes DoSend finish at once with
                    ' Amount:0.
                    Case CommandType.RetrievingUserIDList
                        '生成新的List消息,添加用户信息
                        _CmdList.Clear()
                        _CurrentIndex = -1
                        _CmdType = CommandType.GetUserData
                        '发送消息
                        Dim CurrentChannelId As String = Terminal.GetChannelID(_TerminalID)
                        ' The exception is caught below and finishes the batch with an error note.
                        If String.IsNullOrEmpty(CurrentChannelId) Then Throw New Exception("Not Connected!")
                        Dim ul As TaldaLia.Entity.RetrievingUserIDListEntity = CType(exec.CallbackEntity, TaldaLia.Entity.RetrievingUserIDListEntity)
                        For Each key As UInt32 In ul.Items
                            Dim Userdata As New TaldaLia.Request.GetUserDataRequest(_TerminalID, key)
                            Dim Ear As New TaldaLia.Service.ExecuteArgz(CurrentChannelId, Userdata)
                            _CmdList.Add(Ear)
                        Next key
                        ' Passed as text because SetProgressMaxValue only accepts values that pass
                        ' IsNumeric.
                        SetProgressMaxValue(_CmdList.Count.ToString, Nothing)
                        _EntityList.Clear()
                    Case CommandType.GetUserData
                        ' Collects each user's entity. The list was emptied when the ID list
                        ' arrived.
                        _EntityList.Add(exec.CallbackEntity)
                End Select
                '发送消息
                DoSend(exec.CallbackEntity.ToMyString)
            End If
        Catch ex As Exception
            DoFinished("Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles a reply that carries a whole entity list. It only accepts the reply when the list's
    ''' command type matches the command in flight for this terminal.
    ''' </summary>
    Public Sub HandleEntityList(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Ea.TerminalID <> _TerminalID Then Exit Sub
            If Ea.CommandType <> _CmdType Then Exit Sub
            If Not MyBase.IsHandleCreated Then Exit Sub
            If IsNothing(Ea.EntityList) Then Exit Sub
            '如果是终端上传操作，更新本地缓存信息
            _EntityList = Ea.EntityList
            Select Case Ea.CommandType
                ' For the four log downloads, the progress bar is rescaled to the log count, then
                ' the logs are passed on, saved to the database and logged.
                Case CommandType.RetrievingAllEntryExitLog, CommandType.RetrievingAllLatestLogsOnTheDORTAVO, _
                    CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO, CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO
                    SetProgressMaxValue(_EntityList.Count.ToString, Nothing)
                    Solledex.WelsarexEventCenter.UpdateLogInfo(_EntityList)
                    '写到数据库
                    Module1.DBStore.SaveDoorLog(Ea)
                    Pool.Func.WriteLog("Download Logs From Terminal", "Success.TerminalID:" & _TerminalID.ToString & ",Amount:" & _EntityList.Count)
                    Select Case _CmdType
                        Case CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO
                            ' Logs that were fetched as not yet retrieved are then deleted on the
                            ' terminal. A separate one-shot command does this outside the batch,
                            ' and it is skipped when no logs arrived or the terminal has no
                            ' channel.
                            If _EntityList.Count > 0 Then
                                Dim CurrentChannelId As String = Terminal.GetChannelID(_TerminalID)
                                If String.IsNullOrEmpty(CurrentChannelId) Then Exit Select
                                Dim req As New TaldaLia.Request.CommonRequest(_TerminalID, CommandType.DeleteAllNoneRetrievedLogsOnTheDORTAVO)
                                Dim ear As New TaldaLia.Service.ExecuteArgz(CurrentChannelId, req)
                                Dim _Proxy As New ExecuteOneCommand(ear)
                                _Proxy.Send()
                            End If
                        Case Else

                    End Select

            End Select
            '发送消息
            DoSend("Amount:" & Ea.EntityList.Count.ToString)
        Catch ex As Exception
            DoFinished("Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the note, detaches everything and raises the finished event. The log line names the
    ''' first command in the list, which after an ID list reply is GetUserData. An empty list writes
    ''' no log.
    ''' </summary>
    Public Sub DoFinished(ByVal str As String)
        InvokeNoteString(str, Nothing)
        DoRelease()
        InvokeFinished(Nothing, Nothing)
        If _CmdList.Count > 0 Then
            Pool.Func.WriteLog("Execute Command", "Finished.Command:" & _CmdList(0).CommandType.ToString & ",TerminalID:" & _TerminalID.ToString & "," & str)
        End If
    End Sub

#Region "Invoke and Delegate"
    ''' <summary>
    ''' Marshals to the UI thread, then raises the shared finished event with this terminal's ID.
    ''' </summary>
    Public Sub InvokeFinished(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired = True Then
            Me.BeginInvoke(New System.EventHandler(AddressOf InvokeFinished), Nothing, EventArgs.Empty)
        Else
            AsyncExecuteHelp.Raise_ExecuteFinished(_TerminalID)
        End If
    End Sub
    ''' <summary>
    ''' Callers pass the text as sender. It must not be Nothing, because ToString is called on it on
    ''' both paths.
    ''' </summary>
    Public Sub InvokeNoteString(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired = True Then
            ' The text goes as the sender, with both arguments given: Mono's Windows Forms drops an
            ' EventHandler call that carries a single argument or Nothing.
            Me.BeginInvoke(New System.EventHandler(AddressOf InvokeNoteString), sender.ToString, EventArgs.Empty)
        Else
            SetNoteString(sender.ToString)
        End If
    End Sub

    Public Sub SetNoteString(ByVal str As String)
        Try
            lbl_Note.Text = str
            lbl_Note.Visible = True
            pro_Status.Visible = False
            pic_Image.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The value travels as text and CInt turns it back into an Integer on the UI thread.
    ''' </summary>
    Public Sub InvokeProgressValue(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired = True Then
            Me.BeginInvoke(New System.EventHandler(AddressOf InvokeProgressValue), sender.ToString, EventArgs.Empty)
        Else
            SetProgress(CInt(sender))
        End If
    End Sub

    ''' <summary>
    ''' Only reports whose source is this control's current entity list move its bar.
    ''' </summary>
    Public Sub SetSaveProgress(ByVal Value As Integer, ByVal srcObject As Object)
        If srcObject Is _EntityList Then
            InvokeProgressValue(Value, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' 设置执行的值
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub SetProgress(ByVal value As Integer)
        ' Values above Maximum are clamped. With Maximum 3, a value of 4 shows 3.
        Try
            If Me.pro_Status.Maximum >= CInt(value) Then
                pro_Status.Value = CInt(value)
            Else
                pro_Status.Value = pro_Status.Maximum
            End If
            ' Bringing the bar back hides the note and the image, since one view is shown at a
            ' time.
            If pro_Status.Visible = False Then
                pro_Status.Visible = True
                lbl_Note.Visible = False
                pic_Image.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Used instead of the progress bar while a download command is running.
    ''' </summary>
    Public Sub SetImageVisible(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired = True Then
            Me.BeginInvoke(New System.EventHandler(AddressOf SetImageVisible), Nothing, EventArgs.Empty)
        Else
            pic_Image.Visible = True
            pro_Status.Visible = False
            lbl_Note.Visible = False
        End If
    End Sub

    Public Sub SetProgressMaxValue(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired = True Then
            Me.BeginInvoke(New System.EventHandler(AddressOf SetProgressMaxValue), sender, EventArgs.Empty)
        Else
            ' Text that is not numeric is ignored and the old maximum stays.
            Dim intValue As String = sender.ToString()
            If IsNumeric(intValue) Then
                pro_Status.Maximum = CInt(intValue)
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Runs on a thread-pool thread, which is why it uses the Invoke helpers. Unlike DoFinished, it
    ''' writes no log line.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        InvokeNoteString("Error:Request timeout!", Nothing)
        DoRelease()
        InvokeFinished(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Can be called more than once. The timer is set to Nothing after disposal, and removing a
    ''' handler that is not attached does nothing.
    ''' </summary>
    Public Sub DoRelease()
        If Not IsNothing(CheckTimer) Then
            CheckTimer.Dispose()
            CheckTimer = Nothing
        End If
        RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf Me.HandleEntityList
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleCommand
        RemoveHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf Me.HandleCommand
        RemoveHandler frm_AsyncExecuteCommand.OnStopWorkEvent, AddressOf Me.DoRelease
        '保存卡户资料
        RemoveHandler Pool.StatusBar.OnValueChanged, AddressOf Me.SetSaveProgress
    End Sub

#End Region

    Private Sub AsyncExecuteControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Not IsNothing(Me.Parent) Then
            ' Placing the control in a container starts the batch, and removing it detaches events
            ' and stops the timer. The handle is made first: the container makes it only after this
            ' event, and a reply that came back before would be dropped by HandleEntityList.
            Me.CreateControl()
            DoSend()
        Else
            DoRelease()
        End If
    End Sub

#Region "Public Property"
    ''' <summary>
    ''' In milliseconds. It must be set before the control gets a parent for the first command to
    ''' use it.
    ''' </summary>
    Public Property TimeoutMinisecond As Integer
        Get
            Return Me._intTimeout
        End Get
        Set(ByVal value As Integer)
            Me._intTimeout = value
        End Set
    End Property
#End Region

End Class
