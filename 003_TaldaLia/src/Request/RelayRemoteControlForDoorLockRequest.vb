' Builds a 13-byte frame that sets the lock relay of one door to a LockState. The door goes at
' byte 9, the state at byte 10 and the checksum at byte 11.
Namespace Request
Public Class RelayRemoteControlForDoorLockRequest
    Inherits IRequest

    Public Enum LockState
        ''' <summary>
        ''' The frame sends each member's position, 0 to 3, so reordering the members changes the
        ''' byte the terminal receives.
        ''' </summary>
        ForceOpen
        ForceClose
        Normal
        NotUsed
    End Enum

    Private _DoorNo As Integer = 0
    Private _Lockstate As LockState

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Byte, ByVal LockStateType As LockState)
        Me.TerminalID = TerminalID
        _DoorNo = DoorNo
        _Lockstate = LockStateType
    End Sub
    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 3 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        ' The door number passes through GetOneDoorNoOfBit instead of being sent as given, as the
        ' door query requests send it.
        MessageBuffers(9) = ParentRequest.GetOneDoorNoOfBit(_DoorNo)
        MessageBuffers(10) = _Lockstate
        ' Index 11 is Length - 2 of the 13-byte frame.
        MessageBuffers(11) = ParentRequest.GetCheckSum(MessageBuffers)
        Return MessageBuffers
    End Function

#Region "IRequest"
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.RelayRemoteControlForDoorLock
        End Get
    End Property
#End Region

End Class
End Namespace
