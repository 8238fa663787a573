Imports TaldaLia.Request.ParentRequest

Namespace Request
    ''' <summary>
    ''' Reads one user's record. 15 bytes, the user ID at 9 to 12.
    ''' </summary>
    Public Class GetUserDataRequest
        Inherits IRequest

        ''' <summary>
        ''' Zero until the constructor stores the caller's ID; it is the only field this class
        ''' writes into the frame beyond the header and checksum.
        ''' </summary>
        Private _UserID As UInt32 = 0

        Public Sub New(ByVal TerminalID As Integer, ByVal UserID As UInt32)
            Me.TerminalID = TerminalID
            _UserID = UserID
        End Sub

        Private Function GetByteData() As Byte()
            ' VB takes 14 as the upper bound, so the frame has 15 bytes, indices 0 to 14.
            Dim _byteData As Byte() = New Byte(14) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            ' Fills bytes 9 to 12 with the four bytes of the UInt32 user ID.
            SetUIntegerIntoBytes(_byteData, 9, _UserID)
            ' Must run last, after every field is set, so the checksum covers the finished frame;
            ' it goes at index 13, one before the final byte.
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
                Return Define.CommandType.GetUserData
            End Get
        End Property
    End Class
End Namespace
