' Builds the 12-byte frame that reads the password selected by PasswordType. It is the read
' counterpart of ChangeAdminCommonPasswordRequest: it uses the same type byte at 9 but carries no
' password.
Namespace Request
Public Class GetAdminCommonPasswordRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, PasswordType
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="PasswordType"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal PasswordType As Define.PasswordType)
        Me.TerminalID = TerminalID
        Me._PasswordType = PasswordType
    End Sub

    Private Function GetByteData() As Byte()
        Dim RequestByteData(11) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        RequestByteData(9) = Me._PasswordType
        ' Index 10 is fixed here and equals Length - 2 for this 12-byte array. It must be written
        ' last so that the checksum covers the type byte.
        RequestByteData(10) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    Private _PasswordType As Define.PasswordType

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.GetAdminCommonPassword
        End Get
    End Property
End Class
End Namespace
