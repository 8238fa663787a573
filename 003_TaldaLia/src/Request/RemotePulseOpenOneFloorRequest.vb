' Builds the 12-byte frame that asks a terminal to pulse-open one floor, whose number is sent as a
' single byte at index 9.
Namespace Request
Public Class RemotePulseOpenOneFloorRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, Floor(default is 1)
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="Floor"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal Floor As Integer)
        Me.TerminalID = TerminalID
        Me._Floor = Floor
    End Sub

    Private Function GetByteData() As Byte()
        Dim RequestByteData(11) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        ' Floor must lie in 0 to 255; outside that range the conversion to Byte throws an
        ' OverflowException. SetStartFloorRequest, by contrast, accepts negative numbers.
        RequestByteData(9) = Me._Floor
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    Private _Floor As Integer = 1

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.RemotePulseOpenOneFloor
        End Get
    End Property
End Class
End Namespace
