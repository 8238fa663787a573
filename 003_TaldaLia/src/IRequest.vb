''' <summary>
''' Base for device requests: subclasses override ByteData to build the outgoing frame and
''' CommandType to name it.
''' </summary>
Public MustInherit Class IRequest
    Public TerminalID As Integer
    Friend Overridable ReadOnly Property ByteData() As Byte()
        Get
            ' Default frame is 12 zero bytes.
            Dim result(0 To 11) As Byte

            Return result
        End Get
    End Property
    Public Overridable ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.Unknown
        End Get
    End Property


End Class
