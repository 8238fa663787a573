' Builds a 12-byte frame that requests one group by its ID. The ID goes in byte 9 and the checksum
' in byte 10, after the usual header and command byte.
Namespace Request
Public Class GetOneGroupRequest
    Inherits IRequest

    Private _Index As Integer = 0

    Public Sub New(ByVal TerminalID As Integer, ByVal GroupID As UShort)
        Me.TerminalID = TerminalID
        ' The ID is accepted as a UShort, but the frame has only one byte for it, so only IDs 0 to
        ' 255 fit.
        _Index = GroupID
    End Sub
    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        MessageBuffers(9) = _Index
        ' Index 10 is the second-to-last byte of this frame and is written after the ID.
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
            Return Define.CommandType.GetOneGroup
        End Get
    End Property
#End Region

End Class
End Namespace
