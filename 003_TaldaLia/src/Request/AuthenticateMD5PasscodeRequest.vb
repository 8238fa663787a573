' Builds the two frames of a challenge exchange with a terminal. ByteData sends the four challenge
' bytes under command 104. GetHashBytes sends a 16-byte MD5 digest of the same bytes under code
' 105. Both use one layout: ParentRequest helpers fill the frame markers, the length and the
' terminal ID, byte 8 holds the code, the payload starts at byte 9, and the checksum is computed
' last and stored in the second-to-last byte.
Namespace Request
Friend Class AuthenticateMD5PasscodeRequest
    Inherits IRequest


    Private _Key(3) As Byte

    Public Sub New(ByVal TerminalID As Integer, ByVal ChallengeKey() As Byte)
        Me.TerminalID = TerminalID
        ' The caller's array replaces the four-byte default. It needs at least four elements, or
        ' GetByteData throws IndexOutOfRangeException.
        _Key = ChallengeKey
    End Sub

    Private Function GetByteData() As Byte()
        ' The frame is 15 bytes: header 0-8, key 9-12, checksum 13 and final byte 14.
        Dim MessageBuffers((9 + 4 + 1 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        MessageBuffers(9) = _Key(0)
        MessageBuffers(10) = _Key(1)
        MessageBuffers(11) = _Key(2)
        MessageBuffers(12) = _Key(3)
        MessageBuffers(MessageBuffers.Length - 2) = ParentRequest.GetCheckSum(MessageBuffers)
        Return MessageBuffers
    End Function

    Public Function GetHashBytes() As Byte()
        ' The frame is 27 bytes: digest 9-24 and checksum 25. Exit For stops the copy after 16
        ' bytes, and bytes past a shorter digest stay zero.
        Dim MessageBuffers((9 + 16 + 1 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = 105
        Dim MD5Bytes() As Byte
        Dim MD5 As New Entity.AuthenticateMD5PasscodeEntity
        MD5Bytes = MD5.GetMD5HashBytes(_Key)
        For i As Integer = 0 To MD5Bytes.Length - 1
            MessageBuffers(9 + i) = MD5Bytes(i)
            If i = 15 Then Exit For
        Next
        MD5 = Nothing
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
            Return CType(104, Define.CommandType)
        End Get
    End Property
#End Region

End Class
End Namespace
