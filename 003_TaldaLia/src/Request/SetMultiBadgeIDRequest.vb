Imports TaldaLia.Request.ParentRequest

Namespace Request
    ''' <summary>
    ''' Sets the multi-badge user triples: [9] count, then 12 bytes per triple (three user IDs).
    ''' </summary>
    Public Class SetMultiBadgeIDRequest
        Inherits IRequest

        Public Class MultiBadgeUserID
            Public UserID01, UserID02, UserID03 As UInt32
        End Class

        ''' <summary>
        ''' Holds the caller's list by reference, not a copy, so changes made to it after
        ''' construction appear in the next ByteData read.
        ''' </summary>
        Private _ValueList As List(Of MultiBadgeUserID)

        Public Sub New(ByVal TerminalID As Integer, ByVal ValueList As List(Of MultiBadgeUserID))
            Me.TerminalID = TerminalID
            _ValueList = ValueList
        End Sub

        Private Function GetByteData() As Byte()
            ' An upper bound of 11 + 12n gives 12 + 12n bytes: 10 header bytes, 12 per triple, the
            ' checksum and one last byte; for two triples that is 36 bytes.
            Dim _byteData As Byte() = New Byte(11 + 12 * _ValueList.Count) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            ' The count takes a single byte, so the list must hold 0 to 255 triples.
            _byteData(9) = _ValueList.Count
            For i As Integer = 0 To _ValueList.Count - 1
                ' Triple i starts at 10 + 12i, with one 4-byte ID every 4 bytes; for i = 1 the IDs
                ' land at 22, 26 and 30.
                SetUIntegerIntoBytes(_byteData, 10 + 12 * i, _ValueList(i).UserID01)
                SetUIntegerIntoBytes(_byteData, 14 + 12 * i, _ValueList(i).UserID02)
                SetUIntegerIntoBytes(_byteData, 18 + 12 * i, _ValueList(i).UserID03)
            Next
            ' Lands at index 12n + 10; for two triples that is byte 34, right after the last ID
            ' ends at 33.
            _byteData(_byteData.Length - 2) = GetCheckSum(_byteData)
            Return _byteData
        End Function

        Friend Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return GetByteData()
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetMultiBadgeID
            End Get
        End Property
    End Class
End Namespace
