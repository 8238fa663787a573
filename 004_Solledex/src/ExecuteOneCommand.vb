' Runs one ExecuteArgz command against its terminal and reports the reply, either through an event
' (Send) or by blocking until it arrives (SendAndReceive). Both entry points attach
' HanleReceiveEntity to the shared data-arrival and send-error events, start a one-shot timeout
' timer, then queue the command. Whichever comes first, a matching reply or the timer, runs
' CheckTimeOut. CheckTimeOut stops the timer and detaches the handlers. On a timeout it also
' produces a failed result marked "TimeOut". IsFinished and _Ea are the state the blocking caller
' waits on.
Option Strict On
Option Explicit On
Public Class ExecuteOneCommand
    Public Delegate Sub OnExecuteArgzArrivalEventHandler(ByVal Exec As TaldaLia.Service.ExecuteArgz)
    Public Event OnExecuteArgzArrival As OnExecuteArgzArrivalEventHandler
    Private _Ea As TaldaLia.Service.ExecuteArgz
    Private CheckTimer As System.Threading.Timer
    Private Tid As Integer = 0

    Private IsAsync As Boolean = True
    Private IsFinished As Boolean = False

    ''' <summary>
    ''' Rejects Nothing and keeps the terminal ID so later replies can be matched against it.
    ''' </summary>
    Public Sub New(ByVal Exe As TaldaLia.Service.ExecuteArgz)
        MyBase.New()
        If Exe Is Nothing Then
            Throw New ArgumentNullException
        End If
        Me._Ea = Exe
        Me.Tid = Exe.TerminalID
    End Sub
    Public Sub Send()
        Me.IsAsync = True
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, New TaldaLia.Service.Events.OnEntityDataArrivalEventEventHandler(AddressOf Me.HanleReceiveEntity)
        AddHandler TaldaLia.Service.Events.OnSendErrorEvent, New TaldaLia.Service.Events.OnSendErrorEventEventHandler(AddressOf Me.HanleReceiveEntity)
        If Not IsNothing(Me.CheckTimer) Then
            Me.CheckTimer.Dispose()
            Me.CheckTimer = Nothing
        End If
        ' The due time is Pool.PubDefine.CommandTimeout and the period is -1, so CheckTimeOut
        ' fires at most once, with a Nothing state that marks it as a timeout.
        Me.CheckTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf Me.CheckTimeOut), Nothing, Pool.PubDefine.CommandTimeout, -1)
        ' Queues the command only after the handlers and timer are in place, so a fast reply is
        ' not missed.
        TaldaLia.Service.SendingQueue.Send(Me._Ea)
    End Sub
    Public Function SendAndReceive() As TaldaLia.Service.ExecuteArgz
        Me.IsAsync = False
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, New TaldaLia.Service.Events.OnEntityDataArrivalEventEventHandler(AddressOf Me.HanleReceiveEntity)
        AddHandler TaldaLia.Service.Events.OnSendErrorEvent, New TaldaLia.Service.Events.OnSendErrorEventEventHandler(AddressOf Me.HanleReceiveEntity)
        If Not IsNothing(Me.CheckTimer) Then
            Me.CheckTimer.Dispose()
            Me.CheckTimer = Nothing
        End If
        Me.CheckTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf Me.CheckTimeOut), Nothing, Pool.PubDefine.CommandTimeout, -1)
        TaldaLia.Service.SendingQueue.Send(Me._Ea)
        ' Polls every 50 ms on the calling thread. If neither a reply nor the timer ever sets
        ' IsFinished, this never returns.
        While Not Me.IsFinished
            System.Threading.Thread.Sleep(50)
        End While
        Return Me._Ea
    End Function
    Private Sub HanleReceiveEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        ' The events are shared by every instance, so replies for other command types or other
        ' terminals are ignored here.
        If Ea.CommandType <> Me._Ea.CommandType Then Return
        If Ea.TerminalID <> Me.Tid Then Return
        ' Passing a non-Nothing state makes CheckTimeOut only stop the timer and detach the
        ' handlers, without building a timeout result.
        CheckTimeOut("OK")
        If (Not Me.IsAsync) Then
            Me._Ea = Ea
        Else
            RaiseEvent OnExecuteArgzArrival(Ea)
        End If
        Me.IsFinished = True
    End Sub
    Private Sub CheckTimeOut(ByVal obj As Object)
        If Not IsNothing(Me.CheckTimer) Then
            Me.CheckTimer.Dispose()
            Me.CheckTimer = Nothing
        End If
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, New TaldaLia.Service.Events.OnEntityDataArrivalEventEventHandler(AddressOf Me.HanleReceiveEntity)
        RemoveHandler TaldaLia.Service.Events.OnSendErrorEvent, New TaldaLia.Service.Events.OnSendErrorEventEventHandler(AddressOf Me.HanleReceiveEntity)
        ' Nothing arrives only from the timer callback, which was created with a Nothing state.
        If IsNothing(obj) Then
            ' The failure result keeps the original request so the receiver can tell which command
            ' timed out.
            Dim Ea As New TaldaLia.Service.ExecuteArgz("", Me._Ea.Request)
            Ea.IsCompleted = False
            Ea.ErrorMessage = "TimeOut"
            If Not Me.IsAsync Then
                Me._Ea = Ea
                Me.IsFinished = True
            Else
                RaiseEvent OnExecuteArgzArrival(Ea)
            End If
        End If
        Me.IsFinished = True
    End Sub
End Class
