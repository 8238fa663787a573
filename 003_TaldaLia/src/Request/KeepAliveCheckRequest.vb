Namespace Request
''' <summary>
''' A keep-alive frame that also carries the PC's current local time.
''' </summary>
Public Class KeepAliveCheckRequest
    Inherits IRequest

    ''' <summary>
    ''' to construct a Request
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' To construct a Request that parameter TerminalID
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer)
        Me.TerminalID = TerminalID
    End Sub

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, CMD (KeepAliveCheck or KeepAliveCheckV2)
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="CMD"></param>
    ''' <remarks></remarks>
    Friend Sub New(ByVal TerminalID As Integer, ByVal CMD As Define.CommandType)
        Me.TerminalID = TerminalID
        Select Case CMD
            Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2
                Me.Command = CMD
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Function GetByteData() As Byte()
        'Device 00 00 00 00 TIME 06 F7 3E '10 12 09 06 F2 07 2E
        Dim RequestData(63) As Byte

        ' 64-byte frame: the time goes at 9–15, the checksum at 62, and one closing byte follows.
        ParentRequest.SetACK_STX_ETX(RequestData)
        ParentRequest.SetLength(RequestData)
        ParentRequest.SetTerminlID(RequestData, TerminalID)
        RequestData(8) = Me.Command
        Dim CurrentTime As Date = Now
        RequestData(9) = CurrentTime.Second
        RequestData(10) = CurrentTime.Minute
        RequestData(11) = CurrentTime.Hour
        ' DayOfWeek counts from Sunday = 0.
        RequestData(12) = CurrentTime.DayOfWeek
        RequestData(13) = CurrentTime.Month
        RequestData(14) = CurrentTime.Day
        ' Two-digit year; for example, 2024 sends 24.
        RequestData(15) = CurrentTime.Year - 2000
        'RTS/CTS/ZF/RESV for Client Auto Answer or not.
        RequestData(16) = 0
        RequestData(17) = 0
        RequestData(18) = 0 'ZF 0x00
        RequestData(19) = 100
        ' Bytes 20–61 are already zero in a new array, so this loop only makes the padding
        ' explicit.
        For i As Integer = 1 To 42
            RequestData(19 + i) = 0
        Next
        ' The fixed index 62 equals Length - 2. Resizing the array means moving this index too.
        RequestData(62) = ParentRequest.GetCheckSum(RequestData)
        Return RequestData
    End Function

    ''' <summary>
    ''' Used by the parameterless and TerminalID-only constructors, and when the Friend constructor
    ''' gets any other command.
    ''' </summary>
    Private Command As Define.CommandType = Define.CommandType.KeepAliveCheck

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    ''' <summary>
    ''' the commandType is Define.CommandType.KeepAliveCheck
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Command
        End Get
    End Property

End Class

End Namespace
