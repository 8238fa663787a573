' Builds a 12-byte frame that asks a terminal for one door's settings. The command goes at byte 8,
' the door number at byte 9 and the checksum at byte 10.
Namespace Request
Public Class GetDoorSettingForBFRequest
    Inherits IRequest

    Private _DoorNo As Integer = 0

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Byte)
        Me.TerminalID = TerminalID
        ' DoorNo arrives as a Byte, so the stored value is always 0 to 255 and fits byte 9 without
        ' loss.
        _DoorNo = DoorNo
    End Sub
    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        MessageBuffers(9) = _DoorNo
        ' Byte 10 is Length - 2 of the 12-byte frame, and it is filled only after the door byte is
        ' in place.
        MessageBuffers(10) = ParentRequest.GetCheckSum(MessageBuffers)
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
            Return Define.CommandType.GetDoorSettingForBF
        End Get
    End Property
#End Region

End Class
End Namespace
