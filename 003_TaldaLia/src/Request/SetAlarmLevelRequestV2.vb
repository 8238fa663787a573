' Configures one alarm output group in an 18-byte frame: the group code at byte 9, the two-byte
' latched time at 10-11, and a 16-bit mask at 12-13. The mask bits mark which alarm conditions
' trigger the group. The mask is built by appending each IsActive flag as a binary digit and
' parsing the resulting string. Bytes 14-15 are never written and stay zero, and the checksum goes
' at byte 16.
Namespace Request
Public Class SetAlarmLevelRequestV2
    Inherits IRequest

    Public Enum IsActive
        Deactivated
        Active
    End Enum

    Public Enum AlarmType
        ''' <summary>
        ''' The codes start at 1 and are sent in byte 9.
        ''' </summary>
        Relay1 = 1
        Relay2
        Relay3
        IPCameraAlert
        EmailAlert
    End Enum

    Public Class AlarmGroup
        ''' <summary>
        ''' The constructor always sets this field, so the 0 default is never sent.
        ''' </summary>
        Friend GroupIndex As AlarmType = 0
        Public LatchedTime As UShort = 0
        Public UnregisteredUser As IsActive
        Public DeactivatedUser As IsActive
        Public NotAllowedDoor As IsActive
        Public MultiBadgeViolation As IsActive
        Public TimeZoneViolation As IsActive
        Public ExpiredUser As IsActive
        Public AntiPassbackViolation As IsActive
        Public DoorOpenTooLong As IsActive
        Public BackupPowerUsed As IsActive
        Public TamperSwitchBreakdown As IsActive
        Public BF50ConnectionDown As IsActive
        Public DoorIntruded As IsActive
        Public DuressAlarmOn As IsActive
        Public FireAlarmOn As IsActive
        Public Sub New(ByVal GroupType As AlarmType)
            GroupIndex = GroupType
        End Sub

    End Class

    Private _Group As AlarmGroup


    Public Sub New(ByVal TerminalID As Integer, ByVal Group As AlarmGroup)
        Me.TerminalID = TerminalID
        ' Rejecting Nothing here lets GetByteData read _Group without checking.
        If IsNothing(Group) Then
            Throw New ArgumentNullException
        Else
            _Group = Group
        End If
    End Sub

    Private Function GetByteData() As Byte()
        Dim Value As UShort
        Dim bit01 As String
        Dim MessageBuffers((9 + 2 + 2 + 4 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        MessageBuffers(9) = _Group.GroupIndex
        ParentRequest.SetUShortIntoBytes(MessageBuffers, 10, _Group.LatchedTime)
        bit01 = String.Empty
        With _Group
            ' Flags are appended highest bit first, so FireAlarmOn becomes bit 13 and
            ' UnregisteredUser bit 0, the reverse of the declaration order. Each flag must hold 0
            ' or 1; any other integer puts a non-binary digit in the string, and Convert.ToUInt16
            ' throws FormatException.
            bit01 = bit01 & CType(.FireAlarmOn, Integer).ToString
            bit01 = bit01 & CType(.DuressAlarmOn, Integer).ToString
            bit01 = bit01 & CType(.DoorIntruded, Integer).ToString
            bit01 = bit01 & CType(.BF50ConnectionDown, Integer).ToString
            bit01 = bit01 & CType(.TamperSwitchBreakdown, Integer).ToString
            bit01 = bit01 & CType(.BackupPowerUsed, Integer).ToString
            bit01 = bit01 & CType(.DoorOpenTooLong, Integer).ToString
            bit01 = bit01 & CType(.AntiPassbackViolation, Integer).ToString
            bit01 = bit01 & CType(.ExpiredUser, Integer).ToString
            bit01 = bit01 & CType(.TimeZoneViolation, Integer).ToString
            bit01 = bit01 & CType(.MultiBadgeViolation, Integer).ToString
            bit01 = bit01 & CType(.NotAllowedDoor, Integer).ToString
            bit01 = bit01 & CType(.DeactivatedUser, Integer).ToString
            bit01 = bit01 & CType(.UnregisteredUser, Integer).ToString
        End With
        ' The 14 digits are padded to 16, which leaves bits 14 and 15 clear.
        bit01 = bit01.PadLeft(16, "0"c)
        ' For example, with only UnregisteredUser and DoorOpenTooLong active the string is
        ' 0000000010000001, which parses to 129 (bit 7 plus bit 0).
        Value = Convert.ToUInt16(bit01, 2)
        ParentRequest.SetUShortIntoBytes(MessageBuffers, 12, Value)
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
            Return Define.CommandType.SetAlarmLevelV2
        End Get
    End Property
#End Region

End Class
End Namespace
