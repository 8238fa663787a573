' Sends a terminal's alarm mail settings in one fixed-size frame. The caller sets the public
' fields after construction. Each read of ByteData copies every string into its own fixed-width
' slot, given by offset and width, and writes the authentication flag as a single byte between the
' address slots and the credential slots.
Namespace Request
Public Class SetAlarmEmailAddressRequest
    Inherits IRequest

    Public Enum AuthType
        ''' <summary>
        ''' The flag is sent as 0 or 1 in byte 256.
        ''' </summary>
        No
        Yes
    End Enum

    Public DORTAVOLocation As String = String.Empty
    Public MailServer As String = String.Empty
    Public MailFrom As String = String.Empty
    Public AlarmEmailAddress01 As String = String.Empty
    Public AlarmEmailAddress02 As String = String.Empty
    Public SMTPServerRequireAuth As AuthType
    Public SMTPUserName As String = String.Empty
    Public SMTPPassword As String = String.Empty

    Public Sub New(ByVal TerminalID As Integer)
        Me.TerminalID = TerminalID
    End Sub

    Private Function GetByteData() As Byte()
        ' The bound is the highest index, not a count: 332, which gives 333 bytes. Slots run 9-67,
        ' 68-114, 115-161, 162-208 and 209-255, then the auth byte at 256, then 257-301 and
        ' 302-330, with the checksum at 331.
        Dim MessageBuffers(9 + 59 + 47 + 47 + 47 + 47 + 1 + 45 + 29 + 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        ParentRequest.SetStringIntoBytes(MessageBuffers, 9, 59, DORTAVOLocation)
        ParentRequest.SetStringIntoBytes(MessageBuffers, 68, 47, MailServer)
        ' The slot order differs from the field order: both alarm addresses come before MailFrom.
        ParentRequest.SetStringIntoBytes(MessageBuffers, 115, 47, AlarmEmailAddress01)
        ParentRequest.SetStringIntoBytes(MessageBuffers, 162, 47, AlarmEmailAddress02)
        ParentRequest.SetStringIntoBytes(MessageBuffers, 209, 47, MailFrom)
        MessageBuffers(256) = SMTPServerRequireAuth
        ParentRequest.SetStringIntoBytes(MessageBuffers, 257, 45, SMTPUserName)
        ParentRequest.SetStringIntoBytes(MessageBuffers, 302, 29, SMTPPassword)
        MessageBuffers(MessageBuffers.Length - 2) = ParentRequest.GetCheckSum(MessageBuffers)
        Return MessageBuffers
    End Function

#Region "IRequest"
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetAlarmEmailAddress
        End Get
    End Property
#End Region

End Class
End Namespace
