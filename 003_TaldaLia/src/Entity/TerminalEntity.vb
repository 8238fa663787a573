' Describes one terminal as public fields: connection details, identity, model, capacity, status
' texts, alarm states and a list of per-door statuses. Most status values are plain strings, while
' the defense and fire alarm states use an enabled/disabled enum that starts at Disabled. The
' summary identifies the terminal by ID, IP address, serial number and firmware version.
Namespace Entity

    Public Class TerminalEntity
        Inherits IEntity

        ''' <summary>
        ''' The BF50Alive field below is a String, not this enum, so these values are not held there
        ''' in their enum form.
        ''' </summary>
        Enum BF50AliveType
            NotFound = 0
            BF50Alive = 1
            WebpassAlive = 2
        End Enum
        Public ChannelID As String
        Public Name As String
        Public Status As String
        Public SerialNo As String
        ''' <summary>
        ''' Port is kept as text, so code that needs it as a number has to parse it.
        ''' </summary>
        Public IPAddress As String
        Public Port As String
        Public VerifySource As String
        Public InOutIndication As String
        Public ModelName As String
        Public RegisteredUserNo As Integer
        Public MaxUserCapacity As Integer
        Public FirmwareVersion As String
        Public DoorSensorStatus As String
        Public SecurityStatus As String
        Public BF50Alive As String
        Public CurrentDefenseState As Define.EnabledDisabledType
        Public FireAlarmDetection As Define.EnabledDisabledType
        Public CurrentFireAlarmInputState As Define.EnabledDisabledType
        Public Note As String
        ''' <summary>
        ''' The constructor creates this list empty, so door entries can be added without a null
        ''' check.
        ''' </summary>
        Public DoorStatusList As List(Of DoorStatusEntity)
        Public ProtocolType As String
        Public ModelType As Define.ModelType
        Public ModelID As Integer
        Public TerminalID As Integer
        Public MacAddress As String

        Public Sub New()
            ChannelID = String.Empty
            Name = ""
            Status = String.Empty
            SerialNo = String.Empty
            IPAddress = String.Empty
            Port = String.Empty
            VerifySource = String.Empty
            InOutIndication = String.Empty
            ModelName = String.Empty
            RegisteredUserNo = 0
            MaxUserCapacity = 0
            FirmwareVersion = String.Empty
            DoorSensorStatus = String.Empty
            SecurityStatus = String.Empty
            BF50Alive = String.Empty
            CurrentDefenseState = Define.EnabledDisabledType.Disabled
            FireAlarmDetection = Define.EnabledDisabledType.Disabled
            CurrentFireAlarmInputState = Define.EnabledDisabledType.Disabled
            Note = String.Empty
            DoorStatusList = New List(Of DoorStatusEntity)
            ProtocolType = String.Empty
            ' ModelType starts at its Unkown member and ModelID at zero until the terminal's model
            ' is filled in.
            ModelType = Define.ModelType.Unkown
            ModelID = 0
            TerminalID = 0
            MacAddress = String.Empty

        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "TerminalID:" + TerminalID.ToString + ",IP Address:" + IPAddress + ",SerialNo:" + SerialNo + ",FirmWare Version:" + FirmwareVersion
            End Get
        End Property

    End Class

End Namespace
