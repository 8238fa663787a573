Namespace Entity

    ''' <summary>
    ''' A row of QueryUserFirstInLastOutLog: one person's first entry and last exit of a day.
    ''' </summary>
    Public Class UserFirstInLastOutLog
        Implements iEntity

        Public Datetime As Date = Nothing
        Public UserID As String = String.Empty
        Public UserName As String = String.Empty
        Public EmployeeID As String = String.Empty
        Public CardNo As String = String.Empty
        Public Department As String = String.Empty
        Public FirstInTime As Date = Nothing
        Public FirstInDoor As String = String.Empty
        Public LastOutTime As Date = Nothing
        Public LastOutDoor As String = String.Empty
    End Class

End Namespace
