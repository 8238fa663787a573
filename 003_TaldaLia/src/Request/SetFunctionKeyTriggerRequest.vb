' Builds a 17-byte frame that sets the time window for one function key. The key ID takes two
' bytes at 9-10, followed by the start hour, start minute, end hour and end minute as single bytes
' at 11-14. The command and checksum are written through helpers rather than by index.
Namespace Request
Public Class SetFunctionKeyTriggerRequest
    Inherits IRequest


    Private _FKeyID As Integer = 0
    Private _StartHour As Integer
    Private _StartMinute As Integer
    Private _EndHour As Integer
    Private _EndMinute As Integer

    Public Sub New(ByVal TerminalID As Integer, ByVal FKeyID As Integer, ByVal StartHour As Integer, ByVal StartMinute As Integer, ByVal EndHour As Integer, ByVal EndMinute As Integer)
        Me.TerminalID = TerminalID
        ' The times are stored as given, with no clock-range check. Each must fit in a byte, 0 to
        ' 255, when the frame is built.
        _StartHour = StartHour
        _StartMinute = StartMinute
        _EndHour = EndHour
        _EndMinute = EndMinute
        _FKeyID = FKeyID
    End Sub

    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 4 + 1 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        ParentRequest.SetCommand(MessageBuffers, CommandType)
        ParentRequest.SetShortIntoBytes(MessageBuffers, 9, _FKeyID)
        MessageBuffers(11) = _StartHour
        MessageBuffers(12) = _StartMinute
        MessageBuffers(13) = _EndHour
        MessageBuffers(14) = _EndMinute
        ' This is called only after bytes 11-14 are filled, so the checksum covers the whole time
        ' window.
        ParentRequest.SetChecksum(MessageBuffers)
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
            Return Define.CommandType.SetFunctionKeyTrigger
        End Get
    End Property
#End Region

End Class
End Namespace
