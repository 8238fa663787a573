Partial Public Class Tools

    ''' <summary>
    ''' Serializes the log entry once and raises OnRealtimeDoorLog with its EventID, so each
    ''' subscribed Worker can apply its own event filter to the same bytes.
    ''' </summary>
    Public Shared Sub SentToAll_RealtimeDoorLog(ByVal En As Entity.TerminalLog)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.RealtimeLogTransaction, 0)
        RaiseEvent OnRealtimeDoorLog(B, En.EventID)
    End Sub

    Public Shared Sub SentToAll_RealtimeImageLog(ByVal En As Entity.ImageLog)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.RealtimeCapturedImageTransaction, 0)
        RaiseEvent OnRealtimeImageLog(B, En.EventID)
    End Sub

    ''' <summary>
    ''' Connection and disconnection notices carry no event ID; Worker only checks whether its
    ''' client asked for connection notifications.
    ''' </summary>
    Public Shared Sub SendToAll_TerminalConnected(ByVal En As Entity.Terminal)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.TerminalConnected, 0)
        RaiseEvent OnTerminalConnected(B)
    End Sub

    Public Shared Sub SendToAll_TerminalDisconnected(ByVal En As Entity.Terminal)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.TerminalDisconnected, 0)
        RaiseEvent OnTerminalDisconnected(B)
    End Sub

    Public Shared Sub SendToAll_DoorStatusChanged(ByVal En As Entity.Door)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.DoorStatusChanged, 0)
        RaiseEvent OnDoorStatusChanged(B)
    End Sub

    ''' <summary>
    ''' No entity is serialized here: subscribers get a plain success reply for SysParaChanged,
    ''' which Worker forwards to its client without checking any setting.
    ''' </summary>
    Public Shared Sub SendToAll_SysParaChanged()
        Dim B() As Byte = GetBuffer.GetReturnByte_Success(Dfn.CommandType.SysParaChanged)
        RaiseEvent OnCommonMustSend(B)
    End Sub

End Class
