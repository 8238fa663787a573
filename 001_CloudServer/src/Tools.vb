Partial Public Class Tools

    ''' <summary>
    ''' The event ID travels beside the encoded bytes so handlers can filter without decoding the
    ''' buffer.
    ''' </summary>
    Friend Delegate Sub OnRealtimeDoorLogEventHandler(ByVal B() As Byte, ByVal EventID As Int32)
    ''' <summary>
    ''' A shared event holds a reference to every subscribed handler, so a Worker stays reachable
    ''' and keeps sending until its Dispose removes the handlers.
    ''' </summary>
    Friend Shared Event OnRealtimeDoorLog As OnRealtimeDoorLogEventHandler

    Friend Delegate Sub OnRealtimeImageLogEventHandler(ByVal B() As Byte, ByVal EventID As Int32)
    Friend Shared Event OnRealtimeImageLog As OnRealtimeImageLogEventHandler

    Friend Delegate Sub OnTerminalConnectedEventHandler(ByVal B() As Byte)
    Friend Shared Event OnTerminalConnected As OnTerminalConnectedEventHandler

    Friend Delegate Sub OnTerminalDisconnectedEventHandler(ByVal B() As Byte)
    Friend Shared Event OnTerminalDisconnected As OnTerminalDisconnectedEventHandler


    Friend Delegate Sub OnDoorStatusChangedEventHandler(ByVal B() As Byte)
    Friend Shared Event OnDoorStatusChanged As OnDoorStatusChangedEventHandler


    ''' <summary>
    ''' Used for broadcasts that Worker.OnCommonMust passes on with no per-client check.
    ''' </summary>
    Friend Delegate Sub OnCommonMustSendEventHandler(ByVal B() As Byte)
    Friend Shared Event OnCommonMustSend As OnCommonMustSendEventHandler

End Class
