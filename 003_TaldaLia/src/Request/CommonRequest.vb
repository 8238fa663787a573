' Builds an 11-byte frame for any command that needs only a terminal ID and a command code, with
' no payload. The code passed to the constructor is both sent in byte 8 and reported back through
' CommandType, and ByteData rebuilds the frame on each read.
Namespace Request
Public Class CommonRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID and CommandType
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="CMDType"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal CMDType As Define.CommandType)
        Me.TerminalID = TerminalID
        Me._CommandType = CMDType
    End Sub

    Private Function GetByteData() As Byte()
        ' Upper bound 10 gives 11 bytes, so the checksum at Length - 2 sits at 9, directly after
        ' the command byte.
        Dim RequestByteData(10) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me._CommandType
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    Private _CommandType As Define.CommandType

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return _CommandType
        End Get
    End Property
End Class
End Namespace
