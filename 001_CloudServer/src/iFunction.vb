Public Interface iFunction

    Function ExecuteTerminalCommand(ByVal En As Entity.TerminalDataContainer) As Entity.TerminalDataContainer

    Function GetDatabaseInfo() As Entity.DatabaseInfo

    Sub ReloadTerminalInfoFromDatabase()

    Function IsAccountPasswordMatch(ByVal Account As String, ByVal Password As String, ByVal PasswordType As Int32) As Boolean

    Function IsAccountLogIn(ByVal Account As String) As Boolean

    Function GetTerminalList() As List(Of iEntity)

    Function GetDoorList() As List(Of iEntity)

    Function OpenOneDoor(ByVal DoorID As Int32) As Int32

    Sub SetSysPara(ByVal iPara As Int32)

    ''' <summary>
    ''' The door logs (Entity.TerminalLog) of DoorLog that match SqlWhere, a run of " AND ..."
    ''' conditions on DoorLog and Person.
    ''' </summary>
    Function QueryEntryLog(ByVal SqlWhere As String) As List(Of iEntity)

    ''' <summary>
    ''' Each person's first entry and last exit per day (Entity.UserFirstInLastOutLog) among the
    ''' door logs that match SqlWhere, conditions as for QueryEntryLog.
    ''' </summary>
    Function QueryUserFirstInLastOutLog(ByVal SqlWhere As String) As List(Of iEntity)

End Interface
