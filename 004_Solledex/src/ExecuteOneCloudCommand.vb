' Sends one pre-encoded cloud request to a terminal and blocks the caller until its raw reply or a
' one-shot timeout. SendAndReceive subscribes to byte-data events, arms the timer, sends the bytes
' and polls IsFinished every 50 ms. HandleByteData copies a matching reply into the container.
' checktimeout runs from both the handler and the timer, disposes the timer, detaches the handler
' and sets IsFinished. The caller gets back the container it passed in, carrying the outcome and
' the reply bytes.
Option Strict On
Option Explicit On
Imports CloudServer
Imports TaldaLia.Define

Public Class ExecuteOneCloudCommand
    Public Event OnExecuteArgzArrival(ByVal Exec As TaldaLia.Service.ExecuteArgz)
    Private CheckTimer As System.Threading.Timer
    Private Tid As Integer = 0
    Private _En As CloudServer.Entity.TerminalDataContainer = Nothing
    Private CmdType As CommandType = CType(0, CommandType)
    ''' <summary>
    ''' Set by the event thread or the timer thread, and polled by the loop in SendAndReceive.
    ''' </summary>
    Private IsFinished As Boolean = False

    Public Sub New(ByVal En As CloudServer.Entity.TerminalDataContainer)
        If En Is Nothing Then Throw New ArgumentNullException
        _En = En
        Tid = En.TerminalID
        ' The container's numeric command is read as a CommandType so that replies can be matched
        ' by type.
        CmdType = CType(En.TerminalCommand, CommandType)
    End Sub

    Public Function SendAndReceive() As CloudServer.Entity.TerminalDataContainer
        Try
            AddHandler TaldaLia.Service.Events.OnBytesDataArrival, AddressOf Me.HandleByteData
            If Not IsNothing(CheckTimer) Then
                CheckTimer.Dispose()
                CheckTimer = Nothing
            End If
            Select Case CmdType
                Case CommandType.RetrievingAllEntryExitLog, CommandType.RetrievingAllLatestLogsOnTheDORTAVO, _
                CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO, CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO
                    ' The four log downloads use the standard timeout, and
                    ' every other command waits 12 minutes (720,000 ms). Both timers fire
                    ' once.
                    Me.CheckTimer = New System.Threading.Timer(AddressOf checktimeout, Nothing, Pool.PubDefine.CommandTimeout, System.Threading.Timeout.Infinite)
                Case Else
                    '12分钟
                    Me.CheckTimer = New System.Threading.Timer(AddressOf checktimeout, Nothing, 12 * 60 * 1000, System.Threading.Timeout.Infinite)
            End Select
            '发送请求
            TaldaLia.Service.SendingQueue.SendBytesData(_En.BytesData, _En.ChannelID)
            ' This is the only way out of the wait. It ends when a matching reply arrives or when
            ' the timer fires.
            While Not Me.IsFinished
                System.Threading.Thread.Sleep(50)
            End While
        Catch ex As Exception
            _En.IsExecuteSuccess = False
            _En.ErrorMessage = ex.Message
        End Try
        Return _En
    End Function

    Private Sub HandleByteData(ByVal B() As Byte, ByVal TerminalID As Integer, ByVal CMD As CommandType)
        ' Replies are accepted only when both the terminal and the command type match this
        ' request.
        If TerminalID <> Tid Then
            Exit Sub
        ElseIf CMD <> Me.CmdType Then
            Exit Sub
        Else
            '成功返回结果
            ReDim _En.BytesData(B.Length - 1)
            Array.Copy(B, 0, _En.BytesData, 0, B.Length)
            _En.IsExecuteSuccess = True
            ' A non-Nothing argument tells checktimeout that this is not a timeout, so the success
            ' flag stays set.
            checktimeout("OK")
            Me.IsFinished = True
        End If
    End Sub
    Private Sub checktimeout(ByVal obj As Object)
        Try
            If Not IsNothing(CheckTimer) Then
                CheckTimer.Dispose()
                CheckTimer = Nothing
            End If
            RemoveHandler TaldaLia.Service.Events.OnBytesDataArrival, AddressOf Me.HandleByteData
            ' The timer was created with Nothing as its state, so Nothing here means the timeout
            ' fired.
            If IsNothing(obj) Then
                _En.IsExecuteSuccess = False
                _En.ErrorMessage = "Timeout"
            End If
        Catch ex As Exception
            _En.IsExecuteSuccess = False
            _En.ErrorMessage = ex.Message
        End Try
        Me.IsFinished = True
    End Sub
End Class
