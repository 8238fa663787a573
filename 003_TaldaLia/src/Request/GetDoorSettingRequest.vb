' Builds a 12-byte frame that asks a terminal for the settings of one door. The frame holds the
' header, the command at byte 8, the door number at byte 9 and the checksum at byte 10.
Namespace Request
Public Class GetDoorSettingRequest
    Inherits IRequest

    Private _DoorNo As Integer = 0

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Byte)
        Me.TerminalID = TerminalID
        ' Taking the door as a Byte keeps the stored value in the 0-255 range that byte 9 can
        ' hold.
        _DoorNo = DoorNo
    End Sub
    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        MessageBuffers(9) = _DoorNo
        ' The checksum is computed after the door byte is written, so its input includes it.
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
            Return Define.CommandType.GetDoorSetting
        End Get
    End Property
#End Region

End Class
End Namespace
