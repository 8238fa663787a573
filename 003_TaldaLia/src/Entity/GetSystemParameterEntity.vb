Imports TaldaLia.Request.ConfigureSystemParameterRequest

Namespace Entity

    ''' <summary>
    ''' Holds one system parameter read from a terminal. DORTAVOParameter says which field holds the
    ''' value; the other fields keep their defaults.
    ''' </summary>
    Public Class GetSystemParameterEntity
        Inherits IEntity

        ''' <summary>
        ''' Printed only when DORTAVOParameter is SEMACID, under the label DORTAVO ID; for example,
        ''' TerminalID 3 gives "DORTAVO ID:3".
        ''' </summary>
        Public TerminalID As Integer
        ''' <summary>
        ''' Selects the single field that ToMyString prints.
        ''' </summary>
        Public DORTAVOParameter As ParameterType
        ''' <summary>
        ''' Enum fields such as this one are printed through ToString, which gives the member name,
        ''' or the bare number when the stored value matches no member.
        ''' </summary>
        Public WGReaderFormat As Define.WGReaderType
        ''' <summary>
        ''' The network address strings are printed as stored, with no format check, so an unset one
        ''' yields only its label, such as "DORTAVO GateWay:".
        ''' </summary>
        Public DortavoIPAddress As String
        Public DortavoSubnetMask As String
        Public DortavoGateway As String
        Public DortavoDNS As String
        Public SoftwareIPAddress As String
        Public ListenPort As Integer
        Public ControlMode As ControlMode
        Public AntiPassBack As Define.EnabledDisabledType
        ''' <summary>
        ''' Has no Case of its own and prints only at the end of the AntiPassBack line; CStr gives
        ''' plain digits, so a tolerance of 30 appends ",Tolerance Time:30".
        ''' </summary>
        Public AntiPassBackToleranceTime As Integer
        Public AntiDuress As Define.EnabledDisabledType
        ''' <summary>
        ''' Printed only as the second half of the AntiDuress line, after ",Password:".
        ''' </summary>
        Public AntiDuressPassword As String
        Public WebManagementPort As Integer
        Public AlarmTriggerLevel As String
        ''' <summary>
        ''' The camera index, port and type have no Case of their own and appear only on the
        ''' ParameterType.IPCameraIP line.
        ''' </summary>
        Public IPCameraIndex As Integer
        Public IPCameraIP As String
        Public IPCameraPort As Integer
        Public IPCameraType As IPCameraType
        Public WorkingMode As WorkingMode
        ''' <summary>
        ''' Selected by ParameterType.NextSEMACIP, whose name differs from this field's name, as
        ''' several other Case labels below also do.
        ''' </summary>
        Public NextDortavoIP As String
        Public TitleOnLCD As String
        Public DoubleClockInControl As Define.EnabledDisabledType
        Public DoubleClockInterval As Integer
        Public CardNoDisplay As CardNoDisplayType
        Public CardIDDisplayFormat As CardIDDisplayFormatType
        Public FunctionKeyTriggerMode As FunctionKeyTriggerModeType
        ''' <summary>
        ''' A plain Integer, so it prints as its number rather than as a member name.
        ''' </summary>
        Public SecurityLevelSetting As Integer
        Public VerifyMode As VerifyModeType

        ''' <summary>
        ''' Strings start empty and numbers at zero. Enum fields are not set here and keep their
        ''' zero member.
        ''' </summary>
        Public Sub New()
            ' These defaults mean a parameter that was never filled still prints its label
            ' followed by an empty value or 0, for example "Listen Port Number:0".
            TerminalID = 0
            DortavoIPAddress = String.Empty
            DortavoSubnetMask = String.Empty
            DortavoGateway = String.Empty
            DortavoDNS = String.Empty
            SoftwareIPAddress = String.Empty
            ListenPort = 0
            AntiPassBackToleranceTime = 0
            AntiDuressPassword = String.Empty
            WebManagementPort = 0
            AlarmTriggerLevel = String.Empty
            IPCameraIndex = 0
            IPCameraIP = String.Empty
            IPCameraPort = 0
            NextDortavoIP = String.Empty
            TitleOnLCD = String.Empty
            DoubleClockInterval = 0
        End Sub

        ''' <summary>
        ''' Prints only the field named by DORTAVOParameter. A ParameterType with no Case below gives
        ''' an empty string, so a new parameter type needs its own line here.
        ''' </summary>
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                ' Starts empty so that a ParameterType missing from the Select still returns a
                ' string rather than Nothing.
                Dim S As String = String.Empty
                ' Only the one matching Case runs, and fields it does not name are ignored even
                ' when set, so each call reports a single parameter.
                Select Case DORTAVOParameter
                    Case ParameterType.AlarmTriggerLevel : S = "Alarm Trigger Level:" + AlarmTriggerLevel
                    Case ParameterType.AntiDuress : S = "Anti Duress:" + AntiDuress.ToString + ",Password:" + AntiDuressPassword
                    Case ParameterType.AntiPassBack : S = "Anti PassBack:" + AntiPassBack.ToString + ",Tolerance Time:" + CStr(AntiPassBackToleranceTime)
                    Case ParameterType.ControlMode : S = "Control Mode:" + ControlMode.ToString
                    ' The camera entry prints four fields together: IP, port, type and index.
                    Case ParameterType.IPCameraIP : S = "Camera IP:" + IPCameraIP + ",Port:" + CStr(IPCameraPort) + ",Camera Type:" + IPCameraType.ToString + ",Camera Index:" + IPCameraIndex.ToString
                    Case ParameterType.ListenPortNumber : S = "Listen Port Number:" + ListenPort.ToString
                    Case ParameterType.NextSEMACIP : S = "Next DORTAVO IP:" + NextDortavoIP
                    Case ParameterType.SEMACDNSServer : S = "DORTAVO DNS Server:" + DortavoDNS
                    Case ParameterType.DORTAVOGateway : S = "DORTAVO GateWay:" + DortavoGateway
                    Case ParameterType.SEMACID : S = "DORTAVO ID:" + TerminalID.ToString
                    Case ParameterType.SEMACIPAddress : S = "DORTAVO IP Address:" + DortavoIPAddress
                    Case ParameterType.DORTAVOSubnetMask : S = "DORTAVO Subnet Mask:" + DortavoSubnetMask
                    Case ParameterType.SoftwareIPAddress : S = "Software IP Address:" + SoftwareIPAddress
                    Case ParameterType.WebManagementPort : S = "Web Management Port:" + WebManagementPort.ToString
                    Case ParameterType.WGReaderFormat : S = "WG Reader Format:" + WGReaderFormat.ToString
                    Case ParameterType.WorkingMode : S = "Working Mode:" + WorkingMode.ToString
                    Case ParameterType.TitleOnLCD : S = "Title On LCD:" + TitleOnLCD
                    Case ParameterType.DoubleClockInControl : S = "Double Clock In Control:" + DoubleClockInControl.ToString
                    Case ParameterType.DoubleClockInterval : S = "Double Clock Interval:" + DoubleClockInterval.ToString
                    Case ParameterType.CardNoDisplay : S = "CardNo Display:" + CardNoDisplay.ToString
                    Case ParameterType.CardIDDisplayFormat : S = "CardID Display Format:" + CardIDDisplayFormat.ToString
                    Case ParameterType.FunctionKeyTriggerMode : S = "FunctionKey Trigger Mode:" + FunctionKeyTriggerMode.ToString
                    Case ParameterType.SecurityLevelSetting : S = "Security Level Setting:" + SecurityLevelSetting.ToString
                    Case ParameterType.VerifyMode : S = "Verify Mode:" + VerifyMode.ToString
                End Select
                Return S
            End Get
        End Property

    End Class

End Namespace
