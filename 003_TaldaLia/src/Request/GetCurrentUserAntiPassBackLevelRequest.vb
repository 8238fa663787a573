Namespace Request
''' <summary>
''' Asks for one user's anti-passback level. The user ID fills bytes 9..12 of a 15-byte frame, and
''' the checksum goes at byte 13.
''' </summary>
Public Class GetCurrentUserAntiPassBackLevelRequest
    Inherits IRequest

    Private _UserID As UInteger = 0

    Public Sub New(ByVal TerminalID As Integer, ByVal UserID As UInteger)
        Me.TerminalID = TerminalID
        _UserID = UserID
    End Sub

    Private Function GetByteData() As Byte()
        ' Visual Basic array bounds are inclusive, so subtracting one yields exactly 15 bytes.
        Dim MessageBuffers((9 + 5 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        ' The command code comes from the CommandType property below, so this frame always carries
        ' GetCurrentUserAntiPassBackLevel.
        MessageBuffers(8) = CommandType
        ParentRequest.SetUIntegerIntoBytes(MessageBuffers, 9, _UserID)
        ' The checksum is computed only after every other field is written, so it covers the final
        ' contents; Length - 2 is index 13 here.
        MessageBuffers(MessageBuffers.Length - 2) = ParentRequest.GetCheckSum(MessageBuffers)
        Return MessageBuffers
    End Function

#Region "IRequest"
    ''' <summary>
    ''' Each read builds and returns a new array, not a cached one.
    ''' </summary>
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.GetCurrentUserAntiPassBackLevel
        End Get
    End Property
#End Region

End Class
End Namespace
