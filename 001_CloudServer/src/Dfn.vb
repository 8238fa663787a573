''' <summary>
''' Constants of the cloud link (see Func for the frame they travel in).
''' </summary>
Public Class Dfn
    ''' <summary>
    ''' The command byte of a frame. The codes of Get_0xNN fix most values; KeepAliveCheck, Logout,
    ''' SysParaChanged and TerminalChangedByClient take the free codes of their groups.
    ''' </summary>
    Public Enum CommandType As Byte
        Login = &H1
        KeepAliveCheck = &H2
        Logout = &H3
        SetParameters = &H4
        SetSysPara = &H5
        RealtimeLogTransaction = &H20
        RealtimeCapturedImageTransaction = &H21
        TerminalConnected = &H22
        TerminalDisconnected = &H23
        DoorStatusChanged = &H24
        SysParaChanged = &H25
        GetTerminalList = &H40
        GetDoorList = &H41
        OpenOneDoor = &H42
        QueryEntryLog = &H60
        QueryUserFirstInLastOutLog = &H61
        TerminalDataTransfer = &H80
        GetDatabaseInfo = &H81
        TerminalChangedByClient = &H82
    End Enum

    ''' <summary>
    ''' The result byte of a 13-byte error frame. OpenOneDoor sends the host's own codes (7, 8, 255)
    ''' in the same byte.
    ''' </summary>
    Public Enum ErrorCode
        AccountAlreadyLogin = 1
        AccountPasswordIsNotMatch = 2
        WrongXMLData = 3
        UnknownError = 4
    End Enum

    ''' <summary>
    ''' The flag byte: whether the XML body of the frame is TripleDES ciphertext.
    ''' </summary>
    Public Enum FlagType As Byte
        None = 0
        TripleDES = 1
    End Enum

    ''' <summary>
    ''' client_device_type of the login.
    ''' </summary>
    Public Enum ClientDeviceType
        PC = 0
        Android = 1
        IOS = 2
    End Enum
End Class
