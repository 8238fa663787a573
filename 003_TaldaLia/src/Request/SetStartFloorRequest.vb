' Builds the 12-byte frame that sets a terminal's start floor, sent as one byte at index 9, which
' lets the floor be negative.
Namespace Request
Public Class SetStartFloorRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, StartFloor
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="StartFloor"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal StartFloor As Integer)
        Me.TerminalID = TerminalID
        Me._StartFloor = StartFloor
    End Sub

    Private Function GetByteData() As Byte()
        Dim RequestByteData(11) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        ' CSByte limits the floor to -128 to 127 and throws an OverflowException outside that
        ' range. Func.GetByteFromSByte then turns the signed value into the byte that is sent, so
        ' a floor such as -2 can be written.
        RequestByteData(9) = Func.GetByteFromSByte(CSByte(Me._StartFloor))
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    Private _StartFloor As Integer = 1

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetStartFloor
        End Get
    End Property
End Class
End Namespace
