' Builds the 15-byte request that deletes one user from a terminal. It holds the command at byte
' 8, the user ID from byte 9 and the checksum at 13.
Imports TaldaLia.Define
Imports TaldaLia.Request.ParentRequest

Namespace Request
    Public Class UserDeletionRequest
        Inherits IRequest

        Public Sub New(ByVal TerminalID As Integer, ByVal UserID As UInt32)
            Me.TerminalID = TerminalID
            _UserID = UserID
        End Sub

        ''' <summary>
        ''' Set only by the constructor and never changed afterwards, so each user to delete needs
        ''' its own request.
        ''' </summary>
        Private _UserID As UInt32 = 0
        Private Function GetByteData() As Byte()
            Dim _byteData As Byte() = New Byte(14) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            SetUIntegerIntoBytes(_byteData, 9, _UserID)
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
                Return Define.CommandType.UserDeletion
            End Get
        End Property
    End Class
End Namespace
