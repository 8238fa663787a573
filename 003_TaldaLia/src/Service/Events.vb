Imports TaldaLia.Request
Imports TaldaLia.Func

Namespace Service
    ''' <summary>
    ''' These are Shared events, so subscriptions are process-wide and keep subscriber objects
    ''' referenced until they are removed.
    ''' </summary>
    Public Class Events
        ''' <summary>
        ''' Raw bytes come with the terminal ID and command type, unlike the other six events, which
        ''' each carry a single ExecuteArgz or an Integer.
        ''' </summary>
        Public Shared Event OnBytesDataArrival(ByVal ByteData As Byte(), ByVal TerminalID As Integer, ByVal CMD As Define.CommandType)
        ''' <summary>
        ''' Raised through RaiseCommonEvent, not through a method named after it.
        ''' </summary>
        Public Shared Event OnEntityDataArrivalEvent(ByVal Exec As ExecuteArgz)
        Public Shared Event OnSendErrorEvent(ByVal Exec As ExecuteArgz)
        ''' <summary>
        ''' Carries only the terminal ID; RaiseDoorStatusEvents passes its Value argument in that
        ''' slot.
        ''' </summary>
        Public Shared Event OnDoorStatusChangedEvent(ByVal TerminalID As Integer)
        Public Shared Event OnRealtimeTransactionEvent(ByVal Ea As ExecuteArgz)
        Public Shared Event OnIPCameraCapturedInJpegEvent(ByVal Ea As ExecuteArgz)
        Public Shared Event OnEntityListArrivalEvent(ByVal Ea As ExecuteArgz)

        ''' <summary>
        ''' Each raise is wrapped so that an exception from a handler is logged, message only,
        ''' instead of reaching the caller. A throwing handler still stops the handlers after it
        ''' for that raise.
        ''' </summary>
        Friend Shared Sub RaiseCommonEvent(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnEntityDataArrivalEvent(Ea)
            Catch ex As Exception
                WriteLog("Events.RaiseCommonEvent", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Follows the same try, raise and log pattern as RaiseCommonEvent. The log source string
        ''' names this method, so a failed raise can be told apart in the log.
        ''' </summary>
        Friend Shared Sub RaiseRealtimeEvents(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnRealtimeTransactionEvent(Ea)
            Catch ex As Exception
                WriteLog("Events.RaiseRealtimeEvents", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' RaiseEvent with no subscribers does nothing, so this is harmless to call when no handler
        ''' is attached.
        ''' </summary>
        Friend Shared Sub RaiseSendErrorEvents(ByVal Exec As ExecuteArgz)
            Try
                RaiseEvent OnSendErrorEvent(Exec)
            Catch ex As Exception
                WriteLog("Events.RaiseSendErrorEvents", ex.Message)
            End Try
        End Sub

        Friend Shared Sub RaiseEntityListEvent(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnEntityListArrivalEvent(Ea)
            Catch ex As Exception
                WriteLog("Events.RaiseEntityListEvent", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Being Friend, these raise methods let code in the same assembly fire the Shared events,
        ''' which outside code can only subscribe to.
        ''' </summary>
        Friend Shared Sub RaiseIPCameraCapturedInJPEGEvent(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnIPCameraCapturedInJpegEvent(Ea)
            Catch ex As Exception
                WriteLog("Events.RaiseIPCameraCapturedInJPEGEvent", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' A terminal ID of zero or less is passed through unchecked.
        ''' </summary>
        Friend Shared Sub RaiseDoorStatusEvents(ByVal Value As Integer)
            Try
                RaiseEvent OnDoorStatusChangedEvent(Value)
            Catch ex As Exception
                WriteLog("Events.RaiseDoorStatusEvents", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The byte array reference goes to handlers as is, so a handler that changes it changes it
        ''' for every handler after it.
        ''' </summary>
        Friend Shared Sub RaiseBytesDataEvent(ByVal B As Byte(), ByVal TerminalID As Integer, ByVal CMD As Define.CommandType)
            Try
                RaiseEvent OnBytesDataArrival(B, TerminalID, CMD)
            Catch ex As Exception
                WriteLog("Events.RaiseBytesDataEvent", ex.Message)
            End Try
        End Sub

    End Class
End Namespace
