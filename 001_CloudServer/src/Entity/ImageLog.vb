Namespace Entity

    ''' <summary>
    ''' A captured camera image with the door log it belongs to (the real-time push).
    ''' </summary>
    Public Class ImageLog
        Implements iEntity

        Public LogIndex As Int32 = 0
        Public UserID As String = String.Empty
        Public EmployeeID As String = String.Empty
        Public CardNo As String = String.Empty
        Public UserName As String = String.Empty
        Public Department As String = String.Empty
        ''' <summary>
        ''' Nothing gives a Date its default value (midnight of the first day of year 1), which is
        ''' what stays here when no entry date is set.
        ''' </summary>
        Public EntryDate As Date = Nothing
        Public TerminalID As Int32 = 0
        Public DoorNo As Int32 = 0
        Public DoorID As Int32 = 0
        Public DoorName As String = String.Empty
        Public InOutIndication As String = String.Empty
        Public InOutID As Int32 = 0
        Public EventDescription As String = String.Empty
        Public Verification As String = String.Empty
        Public EventID As Int32 = 0
        ''' <summary>
        ''' Both image fields stay Nothing, not empty arrays, until they are filled, so a reader
        ''' must check for Nothing before taking a length or decoding them.
        ''' </summary>
        Public CapturedImageBytes As Byte() = Nothing
        Public PhotoBytes As Byte() = Nothing
    End Class

End Namespace
