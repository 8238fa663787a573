Namespace Entity

    ''' <summary>
    ''' A door: a row of the door list and the door-status push. The two statuses are the terminal's
    ''' codes (sensor 0-8, security 0-3).
    ''' </summary>
    Public Class Door
        Implements iEntity

        Public DoorID As Int32 = 0
        Public TerminalID As Int32 = 0
        Public DoorName As String = String.Empty
        Public Note As String = String.Empty
        Public IsOnline As Boolean = False
        Public DoorSensorStatus As Int32 = 0
        Public DoorSecurityStatus As Int32 = 0
    End Class

End Namespace
