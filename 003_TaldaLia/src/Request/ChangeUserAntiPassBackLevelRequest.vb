Namespace Request
Public Class ChangeUserAntiPassBackLevelRequest
    Inherits IRequest
    Private _UserID As UInteger = 0
    Private _Level As Integer = 0

    Public Sub New(ByVal TerminalID As Integer, ByVal UserID As UInteger, ByVal NewAPBLevel As Integer)
        Me.TerminalID = TerminalID
        _UserID = UserID
        _Level = NewAPBLevel
    End Sub

    ''' <summary>
    ''' Builds a 16-byte frame: command at 8, user ID from offset 9, level at 13, checksum at 14,
    ''' last byte 15.
    ''' </summary>
    Private Function GetByteData() As Byte()
        Dim result(0 To 15) As Byte
        ParentRequest.SetACK_STX_ETX(result)
        ParentRequest.SetLength(result)
        ParentRequest.SetTerminlID(result, CType(Me.TerminalID, UInt16))
        result(8) = CType(Me.CommandType, Byte)
        ' The level sits at 13, leaving offsets 9..12 for the 4-byte UInteger user ID.
        ParentRequest.SetUIntegerIntoBytes(result, 9, Me._UserID)
        ' Level must fit in one byte, 0..255.
        result(13) = CType(_Level, Byte)
        result(result.Length - 2) = CType(ParentRequest.GetCheckSum(result), Byte)
        Return result
    End Function

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.ChangeUserAntiPassBackLevel
        End Get
    End Property

End Class
End Namespace
