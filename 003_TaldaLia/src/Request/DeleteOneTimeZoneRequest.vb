Namespace Request
Public Class DeleteOneTimeZoneRequest
    Inherits IRequest
    Private _Index As Integer = 0
    Public Sub New(ByVal TerminalID As Integer, ByVal TimeZoneID As UInt16)
        Me.TerminalID = TerminalID
        _Index = TimeZoneID
    End Sub
    ''' <summary>
    ''' Builds a 12-byte frame: command at 8, time zone ID at 9, checksum at 10; byte 11 is not set
    ''' here.
    ''' </summary>
    Private Function GetByteData() As Byte()
        Dim result(0 To 11) As Byte
        ParentRequest.SetACK_STX_ETX(result)
        ParentRequest.SetLength(result)
        ParentRequest.SetTerminlID(result, CType(Me.TerminalID, UInt16))
        result(8) = CType(Me.CommandType, Byte)
        ' One byte carries the ID, so despite the UInt16 parameter it must be 0..255.
        result(9) = CType(_Index, Byte)
        ' The checksum goes at index 10, the second-last byte.
        result(10) = CType(ParentRequest.GetCheckSum(result), Byte)
        Return result
    End Function
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.DeleteOneTimeZone
        End Get
    End Property

End Class
End Namespace
