Namespace Request
Public Class DeleteFunctionKeyTriggerRequest
    Inherits IRequest
    Private _FKeyID As Integer = 0
    Public Sub New(ByVal TerminalID As Integer, ByVal FKeyID As Integer)
        Me.TerminalID = TerminalID
        _FKeyID = FKeyID
    End Sub
    ''' <summary>
    ''' Same 13-byte layout as the definition delete, differing only in CommandType: command via
    ''' SetCommand, key ID from offset 9, checksum via SetChecksum.
    ''' </summary>
    Private Function GetByteData() As Byte()
        Dim result(0 To 12) As Byte
        ParentRequest.SetACK_STX_ETX(result)
        ParentRequest.SetLength(result)
        ParentRequest.SetTerminlID(result, CType(Me.TerminalID, UInt16))
        ParentRequest.SetCommand(result, Me.CommandType)
        ' A negative ID or one above 65535 fails the UInt16 conversion before the ID is written.
        ParentRequest.SetShortIntoBytes(result, 9, CType(CType(_FKeyID, UInt16), Short))
        ParentRequest.SetChecksum(result)
        Return result
    End Function
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.DeleteFunctionKeyTrigger
        End Get
    End Property
End Class
End Namespace
