Namespace Entity

    ''' <summary>
    ''' A door log: the real-time push and a row of QueryEntryLog.
    ''' </summary>
    Public Class TerminalLog
        Implements iEntity

        Public LogID As Int32 = 0
        Public UserID As String = String.Empty
        Public EmployeeID As String = String.Empty
        Public CardNo As String = String.Empty
        Public UserName As String = String.Empty
        Public Department As String = String.Empty
        ''' <summary>
        ''' A field named DateTime hides the type name inside this class, so code here must write
        ''' System.DateTime to reach the type.
        ''' </summary>
        Public DateTime As Date = Nothing
        Public TerminalID As Int32 = 0
        Public DoorNo As Int32 = 0
        Public DoorID As Int32 = 0
        Public DoorName As String = String.Empty
        Public InOutIndication As String = String.Empty
        Public EventDescription As String = String.Empty
        Public Verification As String = String.Empty
        Public FunctionKey As String = String.Empty
        ''' <summary>
        ''' Numbers default to 0 and strings to empty text, never Nothing, so a partly filled log
        ''' needs no null checks on its strings.
        ''' </summary>
        Public EventID As Int32 = 0
    End Class

End Namespace
