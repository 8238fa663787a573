' Builds the 20-byte frame that changes the password selected by PasswordType. The constructor
' checks the password and stores it with the terminal ID and type. Each read of ByteData calls
' GetByteData, which lays the frame out again from those fields. Shared ParentRequest helpers
' write the header and terminal ID, this class fills in the command, type and password, and the
' checksum is computed last so that it covers every byte before it.
Namespace Request
Public Class ChangeAdminCommonPasswordRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, Password, PasswordType
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="Password"></param>
    ''' <param name="PasswordType"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal Password As String, ByVal PasswordType As Define.PasswordType)
        Me.TerminalID = TerminalID
        ' An empty or Nothing password is not checked and is later sent as eight zero bytes. Any
        ' other text must pass IsNumeric, or construction fails with a plain Exception.
        If (Not String.IsNullOrEmpty(Password)) AndAlso (Not IsNumeric(Password)) Then
            Throw New System.Exception("Numeric chars needed!")
        End If
        Me._Password = Password
        Me._PasswordType = PasswordType
    End Sub

    Private Function GetByteData() As Byte()
        ' Upper bound 19 gives 20 bytes: command at 8, password type at 9, the password in the
        ' eight bytes 10 to 17, and the checksum at Length - 2, which is 18.
        Dim RequestByteData(11 + 8) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        RequestByteData(9) = Me._PasswordType
        If String.IsNullOrEmpty(Me._Password) Then
            ParentRequest.SetZeroIntoBytes(RequestByteData, 10, 8)
        Else
            ParentRequest.SetAsciiIntoBytes(RequestByteData, 10, 8, Me._Password)
        End If
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    Private _PasswordType As Define.PasswordType
    Private _Password As String = String.Empty

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.ChangeAdminCommonPassword
        End Get
    End Property
End Class
End Namespace
