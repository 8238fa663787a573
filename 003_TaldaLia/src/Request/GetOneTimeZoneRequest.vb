' Builds a 12-byte frame that requests one time zone by ID. The ID goes in byte 9 and the checksum
' in byte 10.
Namespace Request
Public Class GetOneTimeZoneRequest
    Inherits IRequest

    Private _Index As Integer = 0

    Public Sub New(ByVal TerminalID As Integer, ByVal TimeZoneID As UShort)
        Me.TerminalID = TerminalID
        ' The ID is accepted as a UShort, but byte 9 can hold only 0 to 255, so larger IDs do not
        ' fit the frame.
        _Index = TimeZoneID
    End Sub
    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        MessageBuffers(9) = _Index
        ' Byte 10 is this frame's second-to-last byte, and it is filled after the ID.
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
            Return Define.CommandType.GetOneTimeZone
        End Get
    End Property
#End Region

End Class
End Namespace
