' Builds the 43-byte frame that sends eight IPv4 addresses to a terminal. Each public field,
' WebpassIP01 to WebpassIP08, holds one dotted address. GetByteData parses them into 32 integers,
' four per address in field order, and copies these into bytes 9 to 40, before the checksum at 41.
' The fields can be changed after construction, because the frame is rebuilt on each ByteData
' read.
Namespace Request
Public Class SetWebpassIPRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that need parameter TerminalID
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer)
        Me.TerminalID = TerminalID
    End Sub

    Private Function GetByteData() As Byte()
        ' Upper bound 42 gives 43 bytes: command at 8, 32 address bytes, and the checksum at
        ' Length - 2, which is 41.
        Dim RequestByteData(9 + 32 + 1) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        Dim IPData(31) As Integer
        Dim IP As String()
        ' Each block reads at most four dot-separated parts into its four slots; missing parts
        ' stay 0, and a non-numeric part makes CInt throw. The same pattern repeats with offsets
        ' 4, 8 and so on up to 28.
        IP = Me.WebpassIP01.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b) = CInt(IP(b))
        Next
        IP = Me.WebpassIP02.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b + 4) = CInt(IP(b))
        Next
        IP = Me.WebpassIP03.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b + 8) = CInt(IP(b))
        Next
        IP = Me.WebpassIP04.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b + 12) = CInt(IP(b))
        Next
        IP = Me.WebpassIP05.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b + 16) = CInt(IP(b))
        Next
        IP = Me.WebpassIP06.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b + 20) = CInt(IP(b))
        Next
        IP = Me.WebpassIP07.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b + 24) = CInt(IP(b))
        Next
        IP = Me.WebpassIP08.Split(".")
        For b As Integer = 0 To IP.Length - 1
            If b = 4 Then Exit For
            IPData(b + 28) = CInt(IP(b))
        Next
        For i As Integer = 0 To IPData.Length - 1
            RequestByteData(9 + i) = CType(IPData(i), Byte)
        Next
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)
        Return RequestByteData
    End Function

    Public WebpassIP01 As String = "0.0.0.0"
    Public WebpassIP02 As String = "0.0.0.0"
    Public WebpassIP03 As String = "0.0.0.0"
    Public WebpassIP04 As String = "0.0.0.0"
    Public WebpassIP05 As String = "0.0.0.0"
    Public WebpassIP06 As String = "0.0.0.0"
    Public WebpassIP07 As String = "0.0.0.0"
    Public WebpassIP08 As String = "0.0.0.0"

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetWebpassIP
        End Get
    End Property
End Class
End Namespace
