' Encodes a list of alarm settings into one frame. Byte 9 holds a one-byte count, followed by one
' six-byte record for each AlarmLevel. The constructor rejects a Nothing list, so GetByteData uses
' it without checking. Each read of ByteData rebuilds the frame from the list's current contents.
Namespace Request
Public Class SetAlarmLevelRequest
    Inherits IRequest

    Public Enum IsActive
        Deactivated
        Active
    End Enum

    Public Enum AlarmIndexType
        ''' <summary>
        ''' The positions 0 to 13 are the codes sent in the first byte of each record.
        ''' </summary>
        UnregisteredUser
        DeactivatedUser
        NotAllowedDoor
        MultiBadgeViolation
        TimeZoneViolation
        ExpiredUser
        AntiPassbackViolation
        DoorOpenTooLong
        BackupPowerUsed
        TamperSwitchBreakdown
        BF50ConnectionDown
        DoorIntruded
        DuressAlarmOn
        FireAlarmOn
    End Enum

    Public Class AlarmLevel
        Public Index As AlarmIndexType = AlarmIndexType.UnregisteredUser
        Public Latch As UShort = 0
        Public LatchedTime As UShort = 0
        Public Alarm As IsActive
        Public IPCamera As IsActive
    End Class

    Private _ValueList As List(Of AlarmLevel)

    Public Sub New(ByVal TerminalID As Integer, ByVal ValueList As List(Of AlarmLevel))
        Me.TerminalID = TerminalID
        If IsNothing(ValueList) Then
            Throw New ArgumentNullException
        Else
            _ValueList = ValueList
        End If
    End Sub

    Private Function GetByteData() As Byte()
        ' The length is 12 + 13 × count, with the checksum at the second-to-last byte. One entry
        ' gives 25 bytes, with the record at 10-15 and the checksum at 23.
        Dim MessageBuffers((9 + 2 + 13 * _ValueList.Count + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = CommandType
        ' The count must fit in one byte, 0 to 255.
        MessageBuffers(9) = _ValueList.Count
        For i As Integer = 0 To _ValueList.Count - 1
            MessageBuffers(9 + 6 * i + 1) = _ValueList.Item(i).Index
            ' Latch is a UShort but gets one byte, so only 0 to 255 fit. LatchedTime gets two
            ' bytes through SetUShortIntoBytes, at 12+6i and 13+6i.
            MessageBuffers(9 + 6 * i + 2) = _ValueList.Item(i).Latch
            ParentRequest.SetUShortIntoBytes(MessageBuffers, 9 + 6 * i + 3, _ValueList.Item(i).LatchedTime)
            ' Alarm and IPCamera go out as 0 or 1 in the last two bytes of the record.
            MessageBuffers(9 + 6 * i + 5) = _ValueList.Item(i).Alarm
            MessageBuffers(9 + 6 * i + 6) = _ValueList.Item(i).IPCamera
        Next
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
            Return Define.CommandType.SetAlarmLevel
        End Get
    End Property
#End Region

End Class
End Namespace
