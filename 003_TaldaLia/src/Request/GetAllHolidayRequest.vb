' Builds the fixed 11-byte frame that asks a terminal for all holidays. It has no payload, only
' the header, the command byte and the checksum.
Namespace Request
Public Class GetAllHolidayRequest
    Inherits IRequest

    Public Sub New(ByVal TerminalID As Integer)
        Me.TerminalID = TerminalID
    End Sub

    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 1 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        ' The command byte is the literal 47 here, not the value of the CommandType property.
        MessageBuffers(8) = 47
        ' Index 9 is the second-to-last byte of this 11-byte frame, the position other requests
        ' reach with Length - 2.
        MessageBuffers(9) = ParentRequest.GetCheckSum(MessageBuffers)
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
            Return Define.CommandType.GetAllHoliday
        End Get
    End Property
#End Region

End Class
End Namespace
