' Builds the 28-byte frame that sets which of 128 floors a group may reach. The group ID goes to
' byte 9, 128 per-floor flags are packed into 16 bytes at 10 to 25, and the checksum goes at 26.
Namespace Request
Public Class SetAccessibleFloorForSpecifiedGroupRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, FloorData, GroupID
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="FloorData"></param>
    ''' <param name="GroupID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal FloorData As Byte(), ByVal GroupID As Integer)
        Me.TerminalID = TerminalID
        Me._FloorData = FloorData
        Me._GroupID = GroupID
    End Sub

    Private Function GetByteData() As Byte()
        Dim RequestByteData(18 + 9) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        RequestByteData(9) = Me._GroupID
        ' Shorter arrays are padded with zeros, which also resizes the stored field. A Nothing
        ' array throws here, and entries past index 127 are ignored.
        If _FloorData.Length < 128 Then
            ReDim Preserve _FloorData(127)
        End If
        Dim Index As Integer = 9
        Dim str As String = String.Empty
        For i As Integer = 0 To 127
            ' Only a flag equal to 1 sets a bit; any other value counts as 0. Each new character
            ' is prepended, so the first entry of every group of eight becomes the lowest bit.
            If _FloorData(i) = 1 Then
                str = "1" & str
            Else
                str = "0" & str
            End If
            ' After every eighth entry the bit text becomes one byte. Index starts at 9 and is
            ' increased first, so the bytes land at 10 to 25. For example, flags 1,0,0,0,0,0,0,0
            ' give 00000001, which is 1, and a 1 only in the eighth entry gives 128.
            If (i + 1) Mod 8 = 0 Then
                Index += 1
                RequestByteData(Index) = Convert.ToByte(str, 2)
                str = String.Empty
            End If
        Next
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    Private _FloorData As Byte() = Nothing '128 floor -> 1 floor for 1 bit
    Private _GroupID As Integer = 0

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetAccessibleFloorForSpecifiedGroup
        End Get
    End Property
End Class
End Namespace
