Namespace DBData
    ''' <summary>
    ''' A row of [Group] with its door rights ([GroupAccession]) and, for a lift group, its floors.
    ''' </summary>
    Public Class GroupEntity
        Public Class GroupAccession
            Public GroupID As Integer = 0
            Public DoorID As Integer = 0
            Public TimeZoneID As Integer = 0
            Public Accessible As Boolean = False
        End Class

        Public GroupID As Integer = 0
        Public Name As String = String.Empty
        Public Note As String = String.Empty
        Public IsLift As Integer = 0
        Public FloorData As Byte()
        Public AccessionList As New List(Of GroupAccession)
    End Class

    ''' <summary>
    ''' A row of GroupMapping: a big group mapped to a terminal's own group ID.
    ''' </summary>
    Public Class GroupMappingEntity
        Public TerminalID As Integer = 0
        Public BigGroupID As Integer = 0
        Public GroupID As Integer = 0
        Public DoorIndex As Integer = 0
        Public TZIndex As Integer = 0
        Public Accessible As Boolean = False
        Public IsLift As Boolean = False
        ''' <summary>
        ''' Bound as DbType.AnsiString and compared with FloorData=@FloorData.
        ''' </summary>
        Public FloorData As String = String.Empty
    End Class
End Namespace
