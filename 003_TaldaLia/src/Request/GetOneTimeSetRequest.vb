' Builds a 12-byte frame that requests one time set by its index. The index goes in byte 9 and the
' checksum in the byte after it.
Namespace Request
Public Class GetOneTimeSetRequest
    Inherits IRequest

    Private _Index As UShort = 0

    Public Sub New(ByVal TerminalID As Integer, ByVal TimeSetIndex As UShort)
        Me.TerminalID = TerminalID
        ' The index is kept as a UShort, but the frame gives it one byte, so only 0 to 255 can be
        ' sent.
        _Index = TimeSetIndex
    End Sub
    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        MessageBuffers(9) = _Index
        ' Length - 2 is 10 here, the byte directly after the index, and it is filled last so the
        ' checksum covers the index.
        MessageBuffers(MessageBuffers.Length - 2) = ParentRequest.GetCheckSum(MessageBuffers)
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
            Return Define.CommandType.GetOneTimeSet
        End Get
    End Property
#End Region

End Class
End Namespace
