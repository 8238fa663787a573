' Builds the 15-byte frame that requests transactions from a terminal, starting from an entry log
' index sent as a four-byte integer.
Namespace Request
Public Class RealtimeTransactionRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, EntryLogIndex
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="EntryLogIndex"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal EntryLogIndex As Integer)
        Me.TerminalID = TerminalID
        Me._LogIndex = EntryLogIndex
    End Sub

    Private Function GetByteData() As Byte()
        ' Upper bound 14 gives 15 bytes: command at 8, log index at 9 to 12, and the checksum at
        ' 13, which is Length - 2.
        Dim RequestByteData(14) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        ParentRequest.SetIntegerIntoBytes(RequestByteData, 9, _LogIndex)
        RequestByteData(13) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    ''' <summary>
    ''' Replaced by the constructor; any Integer can be sent, because it travels in four bytes.
    ''' </summary>
    Private _LogIndex As Integer = 0

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.RealtimeTransaction
        End Get
    End Property
End Class
End Namespace
