Namespace Entity

    ''' <summary>
    ''' One logged-in client: who it is and which pushes it takes (LogEventFilter: the event codes
    ''' of the log pushes, all when IsEventFilterEnabled is False).
    ''' </summary>
    Public Class ClientInfo
        Implements iEntity

        Public ChannelID As String = String.Empty
        Public Account As String = String.Empty
        Public Password As String = String.Empty
        Public PasswordType As Int32 = 0
        Public OSName As String = String.Empty
        Public OSVersion As String = String.Empty
        Public MacAddress As String = String.Empty
        Public IP As String = String.Empty
        Public DeviceType As Dfn.ClientDeviceType = Dfn.ClientDeviceType.PC
        Public IsReceiveRealtimeDoorLog As Boolean = False
        Public IsReceiveRealtimeCapturedImageLog As Boolean = False
        Public IsReceiveTerminalConnectionNotification As Boolean = False
        Public IsReceiveDoorStatusChangedNofification As Boolean = False
        Public IsEventFilterEnabled As Boolean = False
        Public LogEventFilter As New List(Of Int32)

        Public Function Clone() As ClientInfo
            Dim En As ClientInfo = CType(MemberwiseClone(), ClientInfo)
            En.LogEventFilter = New List(Of Int32)(LogEventFilter)
            Return En
        End Function
    End Class

End Namespace
