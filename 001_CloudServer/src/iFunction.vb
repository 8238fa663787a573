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

End Interface
