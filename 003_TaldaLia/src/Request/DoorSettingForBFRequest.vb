' Encodes a batch of parameter settings for one door into a frame whose length grows with the
' list. Callers build DoorPara entries and pass them with the door number. Each read of ByteData
' rebuilds the frame from the list as it stands at that moment. After the door byte and a one-byte
' entry count, each entry takes a fixed five-byte slot. The slot holds the ParameterType code,
' followed by either one two-byte time value or four single-byte values.
Namespace Request
Public Class DoorSettingForBFRequest
    Inherits IRequest

    Public Enum ParameterType
        FirstAdminCardInTimeZone = 1
        MultipleBadgeAndAdminPasswordTimeZone = 2
        MultipleBadgeAndPersonalPasswordTimeZone = 3
        MultipleBadgeTimeZone = 4
        CardAndAdminPasswordTimeZone = 5
        AdminPasswordTimeZone = 6
        CardAndPersonalPasswordTimeZone = 7
        CommonPasswordTimeZone = 8
        CardOnlyTimeZone = 9
        CardOrCommonPasswordTimeZone = 10
        LockReleaseTimeZone = 11
        ExitButtonTimeZone = 12
        AntiPassBack = 13
        DualInterlockingChecking = 14
        RemoteGrantNeeded = 15
        LockReleaseTime = 16
        DoorOpenDelayTime = 17
        AccessLogRecord = 18
        TwoWayTimeZoneControl = 19
        DoorSensorMode = 20
        DegradeMode = 22
        DoorRelayEnergized = 23
        LockReleaseTime_Out = 24
        DoorOpenDelayTime_Out = 25
    End Enum

    Public Class DoorPara
        Friend ParaIndex As ParameterType
        Friend Value1 As Integer = 0
        Friend Value2 As Integer = 0
        Friend Value3 As Integer = 0
        Friend Value4 As Integer = 0
        ''' <summary>
        ''' This constructor leaves Value3 and Value4 at 0, so those slot bytes are sent as zero for
        ''' non-time parameters.
        ''' </summary>
        Public Sub New(ByVal Parameter As ParameterType, ByVal Value01 As Integer, Optional ByVal Value02 As Integer = 0)
            ParaIndex = Parameter
            Value1 = Value01
            Value2 = Value02
        End Sub
        Public Sub New(ByVal Parameter As ParameterType, ByVal Value01 As Integer, ByVal Value02 As Integer, ByVal Value03 As Integer, Optional ByVal Value04 As Integer = 0)
            ParaIndex = Parameter
            Value1 = Value01
            Value2 = Value02
            Value3 = Value03
            Value4 = Value04
        End Sub
    End Class

    Private _DoorNo As Integer = 0
    Private ParaList As List(Of DoorPara) = Nothing

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Byte, ByVal ParameterList As List(Of DoorPara))
        Me.TerminalID = TerminalID
        _DoorNo = DoorNo
        ' The list is held, not copied, so changes made after construction appear in later frames.
        ParaList = ParameterList
    End Sub
    Private Function GetByteData() As Byte()
        ' The check runs when the frame is built, not in the constructor, so a Nothing list fails
        ' only when ByteData is read.
        If ParaList Is Nothing Then
            Throw New ArgumentNullException
        Else
            ' The frame is 13 + 5 × count bytes: door at byte 9, count at byte 10, entry i at
            ' 11+5i to 15+5i, and checksum at the second-to-last byte. Two entries give 23 bytes,
            ' with slots at 11-15 and 16-20 and the checksum at 21.
            Dim MessageBuffers((12 + 5 * ParaList.Count + 1) - 1) As Byte
            ParentRequest.SetACK_STX_ETX(MessageBuffers)
            ParentRequest.SetLength(MessageBuffers)
            ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
            MessageBuffers(8) = CommandType
            MessageBuffers(9) = _DoorNo
            ' The count must fit in one byte, 0 to 255.
            MessageBuffers(10) = ParaList.Count
            For i As Integer = 0 To ParaList.Count - 1
                With ParaList.Item(i)
                    Select Case .ParaIndex
                        ' These four parameters carry one value wider than a byte.
                        ' SetUShortIntoBytes writes it into the slot's second and third bytes,
                        ' Value2 to Value4 are not sent, and the last two slot bytes stay zero.
                        ' For example, LockReleaseTime with Value1 = 300 as entry 1 puts 16 at
                        ' byte 16 and 300 across bytes 17-18.
                        Case ParameterType.LockReleaseTime, ParameterType.DoorOpenDelayTime, ParameterType.LockReleaseTime_Out, ParameterType.DoorOpenDelayTime_Out
                            MessageBuffers(10 + i * 5 + 1) = .ParaIndex
                            ParentRequest.SetUShortIntoBytes(MessageBuffers, 10 + i * 5 + 2, .Value1)
                        Case Else
                            ' Every other parameter sends Value1 to Value4 as single bytes, so
                            ' each must be 0 to 255.
                            MessageBuffers(10 + i * 5 + 1) = .ParaIndex
                            MessageBuffers(10 + i * 5 + 2) = .Value1
                            MessageBuffers(10 + i * 5 + 3) = .Value2
                            MessageBuffers(10 + i * 5 + 4) = .Value3
                            MessageBuffers(10 + i * 5 + 5) = .Value4
                    End Select
                End With
            Next
            MessageBuffers(MessageBuffers.Length - 2) = ParentRequest.GetCheckSum(MessageBuffers)
            Return MessageBuffers
        End If
    End Function

#Region "IRequest"
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.DoorSettingForBF
        End Get
    End Property
#End Region

End Class
End Namespace
