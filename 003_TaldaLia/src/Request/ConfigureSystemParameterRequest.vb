' Builds the frame that writes one terminal setting. The setting's code goes into byte 9, and the
' text in Value is converted into that setting's payload starting at byte 10. GetByteData first
' sizes the array for the setting and fills the payload, and only then writes the header, command
' and code, because each ReDim throws away what the array held. Value is public and is read on
' each ByteData access, so it can be set after construction.
Namespace Request
Public Class ConfigureSystemParameterRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, TerminalParameter
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="TerminalParameter"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal TerminalParameter As ParameterType)
        Me.TerminalID = TerminalID
        ' Stored as an Integer and written unchanged into byte 9, so ParameterType values are the
        ' codes sent on the wire.
        Me._TerminalParameter = CType(TerminalParameter, Integer)
    End Sub

    Private _TerminalParameter As Integer = -1

    Private Function GetByteData() As Byte()
        ' Default 12-byte frame with no payload, used when Value is empty or the setting takes
        ' none. Each ReDim below follows 9 + payload + 2, giving 12 + payload bytes, with the
        ' payload at 10 and the checksum at 10 + payload.
        Dim RequestByteData(9 + 2) As Byte

        ' Trims the field itself, so the trimmed text stays in Value. Value must not be Nothing,
        ' since Trim is called on it.
        Value = Value.Trim
        If (Not String.IsNullOrEmpty(Value)) Then
            Select Case Me.TerminalParameter
                ' SaveConfiguration, like Reserved below, sends no payload even when Value has
                ' text.
                Case ParameterType.SaveConfiguration
                Case ParameterType.SEMACID
                    ReDim RequestByteData(9 + 2 + 2)
                    ParentRequest.SetUShortIntoBytes(RequestByteData, 10, Value)
                Case ParameterType.WGReaderFormat
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = CByte(Value)
                Case ParameterType.SEMACIPAddress, ParameterType.DORTAVOSubnetMask, ParameterType.DORTAVOGateway, ParameterType.SEMACDNSServer, ParameterType.NextSEMACIP
                    ReDim RequestByteData(9 + 4 + 2)
                    For i As Integer = 0 To Value.Split(".").Length - 1
                        RequestByteData(10 + i) = CByte(Value.Split(".")(i))
                        If i = 3 Then Exit For
                    Next
                Case ParameterType.ControlMode
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = CInt(Value)
                Case ParameterType.ListenPortNumber
                    ReDim RequestByteData(9 + 2 + 2)
                    ParentRequest.SetUShortIntoBytes(RequestByteData, 10, Value)
                Case ParameterType.AntiPassBack
                    ' 15 bytes: the count byte at 10, and the interval as an unsigned short at 11
                    ' and 12. For example, 3|60 puts 3 at byte 10 and 60 into bytes 11 and 12;
                    ' without a | the interval bytes stay 0.
                    ReDim RequestByteData(9 + 1 + 2 + 2)
                    '<AttemptsCount> | <OvertimeInterval>
                    For i As Integer = 0 To Value.Split("|").Length - 1
                        If i = 0 Then
                            RequestByteData(10) = CInt(Value.Split("|")(i))
                        End If
                        If i = 1 Then
                            ParentRequest.SetUShortIntoBytes(RequestByteData, 11, Value.Split("|")(i))
                        End If
                    Next
                Case ParameterType.AntiDuress
                    ' 16 bytes: the first part converted to one byte at 10, then the character
                    ' codes of at most the first three characters of the second part at 11 to 13.
                    ' For example, 1|123 gives 1, 49, 50, 51.
                    ReDim RequestByteData(9 + 1 + 3 + 2)
                    For i As Integer = 0 To Value.Split("|").Length - 1
                        If i = 0 Then
                            '<Aggravat> [|
                            RequestByteData(10) = Value.Split("|")(i)
                        End If
                        If i = 1 Then
                            '<AlarmNumber> ]|
                            For b As Integer = 0 To Value.Split("|")(i).Length - 1
                                RequestByteData(11 + b) = Asc(Value.Split("|")(i)(b))
                                If b = 2 Then Exit For
                            Next
                        End If
                    Next
                Case ParameterType.Reserved
                    'n/a
                Case ParameterType.WebManagementPort
                    ReDim RequestByteData(9 + 2 + 2)
                    ParentRequest.SetUShortIntoBytes(RequestByteData, 10, Value)
                Case ParameterType.AlarmTriggerLevel
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = CInt(Value)
                Case ParameterType.SoftwareIPAddress
                    ' Text is sent as character codes, capped at 64 characters. Up to 64
                    ' characters the frame is 12 + length bytes; longer text gives 76 bytes and
                    ' only its first 64 characters are copied. A 10-character address fills bytes
                    ' 10 to 19, with the checksum at 20.
                    If Value.Length <= 64 Then
                        ReDim RequestByteData(9 + 2 + Value.Length)
                    Else
                        ReDim RequestByteData(75)
                    End If
                    For i As Integer = 0 To Value.Length - 1
                        RequestByteData(10 + i) = Asc(Value(i))
                        If i = 63 Then Exit For
                    Next
                Case ParameterType.IPCameraIP
                    ReDim RequestByteData(9 + 1 + 4 + 2 + 1 + 2)
                    For i As Integer = 0 To Value.Split("|").Length - 1
                        If i = 0 Then
                            '<Reserved> | 1byte
                            RequestByteData(10) = CInt(Value.Split("|")(i))
                        ElseIf i = 1 Then
                            '<CameraIP> 4bytes
                            For x As Integer = 0 To Value.Split("|")(i).Split(".").Length - 1
                                RequestByteData(11 + x) = CType(Value.Split("|")(i).Split(".")(x), Byte)
                                If x = 3 Then Exit For
                            Next
                        ElseIf i = 2 Then
                            '<CamerPort> Port:  resv resv IP1 IP2 IP3  IP4  Mode
                            ParentRequest.SetUShortIntoBytes(RequestByteData, 15, Value.Split("|")(i))
                        ElseIf i = 3 Then
                            '<CameraMode> 1byte
                            RequestByteData(17) = Value.Split("|")(i)
                        End If
                    Next
                Case ParameterType.WorkingMode
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = Value
                Case ParameterType.TitleOnLCD
                    ' 27 bytes, with a fixed 15-byte text field at 10 to 24 and the checksum at
                    ' 25.
                    ReDim RequestByteData(9 + 15 + 2)
                    ParentRequest.SetStringIntoBytes(RequestByteData, 10, 15, Value)
                Case ParameterType.DoubleClockInControl
                    ReDim RequestByteData(9 + 1 + 2)
                    ' Only the text 0 gives 0; any other text, such as 2, gives 1. The same rule
                    ' applies to the other 0/1 settings below.
                    RequestByteData(10) = IIf(Value = "0", 0, 1)
                Case ParameterType.DoubleClockInterval
                    ReDim RequestByteData(9 + 4 + 2)
                    ParentRequest.SetIntegerIntoBytes(RequestByteData, 10, Value)
                Case ParameterType.CardNoDisplay
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = IIf(Value = "0", 0, 1)
                Case ParameterType.CardIDDisplayFormat
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = IIf(Value = "0", 0, 1)
                Case ParameterType.FunctionKeyTriggerMode
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = IIf(Value = "0", 0, 1)
                Case ParameterType.SecurityLevelSetting
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = CByte(Value)
                Case ParameterType.VerifyMode
                    ReDim RequestByteData(9 + 1 + 2)
                    RequestByteData(10) = IIf(Value = "0", 0, 1)
            End Select
        End If
        ' Written after the Select because any ReDim above replaces the array. The checksum goes
        ' last so that it covers these bytes and the payload.
        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Define.CommandType.ConfigureSystemParameter
        RequestByteData(9) = _TerminalParameter
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)
        Return RequestByteData
    End Function

    Public Enum ParameterType
        SaveConfiguration
        SEMACID
        WGReaderFormat
        SEMACIPAddress
        DORTAVOSubnetMask
        DORTAVOGateway
        SEMACDNSServer
        ControlMode
        ListenPortNumber
        AntiPassBack
        AntiDuress
        Reserved
        WebManagementPort
        AlarmTriggerLevel
        SoftwareIPAddress
        NextSEMACIP
        IPCameraIP
        WorkingMode
        TitleOnLCD
        ''' <summary>
        ''' Numbering jumps from 18 to 20, so no code 19 exists. Adding or reordering members
        ''' changes the codes sent in byte 9 and breaks the test against 16 in
        ''' GetSystemParameterRequest.
        ''' </summary>
        DoubleClockInControl = 20
        DoubleClockInterval
        CardNoDisplay
        CardIDDisplayFormat
        FunctionKeyTriggerMode
        SecurityLevelSetting
        VerifyMode
    End Enum

    Public Enum WorkingMode
        Controlleer
        SubControlller
        DummyReader
    End Enum

    Public Enum ControlMode
        TwoDoorOneWay
        OneDoorTwoWay
    End Enum

    Public Enum CardNoDisplayType
        Type10
        Type16
    End Enum

    Public Enum CardIDDisplayFormatType
        RawData
        FacilityCodeAndCardNo
    End Enum

    Public Enum FunctionKeyTriggerModeType
        Auto
        Manual
    End Enum

    ''' <summary>
    ''' 0:Vivotek IP7131; 1:Vivotek IP7133 or IP7330; 2:Unknown
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum IPCameraType
        VivotekIP7131
        VivotekIP7133or7330
        Unknown
    End Enum

    Public Enum DiningType
        None
        Staff
        Cadre
        Manager
    End Enum

    Public Enum VerifyModeType
        Door
        User
    End Enum

    Public Property TerminalParameter() As ParameterType
        Get
            Return CType(_TerminalParameter, ParameterType)
        End Get
        Set(ByVal value As ParameterType)
            _TerminalParameter = CType(value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Setting text parsed for the current TerminalParameter. Multi-part settings separate their
    ''' parts with |, and addresses use dots.
    ''' </summary>
    Public Value As String = String.Empty

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.ConfigureSystemParameter
        End Get
    End Property
End Class
End Namespace
