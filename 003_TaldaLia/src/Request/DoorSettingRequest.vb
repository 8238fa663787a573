' Encodes parameter settings for one door as a door byte, a one-byte count, and one three-byte
' slot for each DoorPara. Each slot holds the parameter code, followed by either one two-byte time
' value or two single-byte values. The constructor keeps the caller's list, and each read of
' ByteData rebuilds the frame from its current contents.
Namespace Request
Public Class DoorSettingRequest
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
    End Enum

    Public Class DoorPara
        Public ParaIndex As ParameterType
        Friend Value1 As Integer
        Friend Value2 As Integer
        Public Sub New(ByVal Parameter As ParameterType, ByVal Value01 As Integer, Optional ByVal Value02 As Integer = 0)
            ParaIndex = Parameter
            Value1 = Value01
            Value2 = Value02
        End Sub
    End Class

    Private _DoorNo As Integer = 0
    Private ParaList As List(Of DoorPara) = Nothing

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Byte, ByVal ParameterList As List(Of DoorPara))
        Me.TerminalID = TerminalID
        _DoorNo = DoorNo
        ParaList = ParameterList
    End Sub
    Private Function GetByteData() As Byte()
        ' A Nothing list raises ArgumentNullException when the frame is built, not when the
        ' request is constructed.
        If ParaList Is Nothing Then
            Throw New ArgumentNullException
        Else
            ' The frame is 13 + 3 × count bytes, with entry i at 11+3i to 13+3i. Two entries give
            ' 19 bytes, with slots at 11-13 and 14-16 and the checksum at 17.
            Dim MessageBuffers((12 + 3 * ParaList.Count + 1) - 1) As Byte
            ParentRequest.SetACK_STX_ETX(MessageBuffers)
            ParentRequest.SetLength(MessageBuffers)
            ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
            MessageBuffers(8) = CommandType
            MessageBuffers(9) = _DoorNo
            ' The count is stored in one byte, so it must be 0 to 255.
            MessageBuffers(10) = ParaList.Count
            For i As Integer = 0 To ParaList.Count - 1
                With ParaList.Item(i)
                    Select Case .ParaIndex
                        ' For time parameters the code takes the first slot byte and Value1 spans
                        ' the other two, while Value2 is ignored. For example, DoorOpenDelayTime
                        ' with Value1 = 10 as entry 0 puts 17 at byte 11 and 10 across bytes
                        ' 12-13.
                        Case ParameterType.LockReleaseTime, ParameterType.DoorOpenDelayTime
                            MessageBuffers(10 + i * 3 + 1) = .ParaIndex
                            ParentRequest.SetUShortIntoBytes(MessageBuffers, 10 + i * 3 + 2, .Value1)
                        Case Else
                            ' All other codes send Value1 and Value2 as single bytes, each 0 to
                            ' 255.
                            MessageBuffers(10 + i * 3 + 1) = .ParaIndex
                            MessageBuffers(10 + i * 3 + 2) = .Value1
                            MessageBuffers(10 + i * 3 + 3) = .Value2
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
            Return Define.CommandType.DoorSetting
        End Get
    End Property
#End Region

End Class
End Namespace
