''' <summary>
''' Names the device models, protocol command codes and door, user and verification settings used
''' across the program, and turns raw integer codes from device replies into display text or a
''' ModelType. Every lookup is a stateless Select Case over one integer, so the functions can be
''' called in any order and from anywhere. A code with no case falls back to text that carries the
''' raw value. Most functions write it in hex after "Code:" or "0x", the door sensor lookup writes
''' it in decimal, and the security and alive lookups return plain "Unknown". GetModelNameString and
''' GetModelType cover the same model codes, so a model added to one also belongs in the other.
''' </summary>
Public Class Define
    ''' <summary>
    ''' Device families. GetModelType maps each raw model code to one of these, and returns Unkown
    ''' (-1) for any code it does not list. The other members have no explicit values and are
    ''' numbered from 0 upward in declaration order, so inserting or reordering members changes
    ''' their numbers.
    ''' </summary>
    Public Enum ModelType
        DORTAVO
        WebPass
        BF630W
        BF830W
        BFMiniW
        Biosense
        BF670W
        BF870W
        TA
        AC
        Unkown = -1
    End Enum

    ''' <summary>
    ''' Command codes of the device protocol; Func.GetCommandType reads this code from byte 9 of a
    ''' packet. Members are grouped by feature, not sorted by value, so check the whole list for a
    ''' clash before adding a code. A byte with no named member still converts to this type as an
    ''' unnamed value, and Unknown (-1) cannot come out of a single byte.
    ''' </summary>
    Public Enum CommandType
        UserDeletion = &H1
        AllUsersDeletion = &H2
        QueryThatAUserIDIsAlreadyAssigned = &H3
        QueryTheNumberOfAlreadyRegisteredUsers = &H4
        QueryThatACardNoIsAlreadyAssigned = &H5
        RetrievingUserIDList = &H6
        RegisterModifyUserData = &H7
        GetUserData = &H8
        SetBF50CardNo = &H9
        GetBF50CardNo = &HA
        GetFacilityCodeForDegradeModeUsage = &HB
        SetFacilityCodeForDegradeModeUsage = &HC
        AskingCurrentTimeAndDate = &H10
        SetNewTimeAndDate = &H11
        RebootSystem = &H12
        GetSerialNumber = &H13
        ChangeAdminCommonPassword = &H14
        GetAdminCommonPassword = &H15
        ConfigureSystemParameter = &H16
        GetSystemParameter = &H17
        SetWebLogonPassword = &H18
        GetWebLogonPassword = &H19
        SetMultiBadgeID = &H1A
        GetMultiBadgeID = &H1B
        GetSystemInformation = &H1C
        AddTimeSet = &H20
        DeleteOneTimeSet = &H21
        DeleteAllTimeSet = &H22
        GetOneTimeSet = &H23
        AddTimeZone = &H24
        DeleteOneTimeZone = &H25
        DeleteAllTimeZone = &H26
        GetOneTimeZone = &H27
        AddGroup = &H28
        DeleteOneGroup = &H29
        DeleteAllGroup = &H2A
        GetOneGroup = &H2B
        AddHoliday = &H2C
        DeleteOneHoliday = &H2D
        DeleteAllHoliday = &H2E
        GetAllHoliday = &H2F
        DoorSetting = &H30
        GetDoorSetting = &H31
        RelayRemoteControlForDoorLock = &H32
        GetRelayStatusForDoorLock = &H33
        SetAlarmLevel = &H34
        GetAllAlarmLevel = &H35
        GetDoorSensorStatus = &H36
        BF50RelayControlNo2No3 = &H37
        ChangeUserAntiPassBackLevel = &H38
        GetCurrentUserAntiPassBackLevel = &H39
        AutoSearchBF50BF20 = &H3A
        GetBF50BF20Status = &H3B
        ChangeAlarmDefenseState = &H3C
        SetAlarmEmailAddress = &H3D
        GetAlarmEmailAddress = &H3E
        PulseOpenDoor = &H3F
        QueryingTheNumberOfLog = &H40
        RetrievingAllEntryExitLog = &H41
        DeletingAllEntryExitLog = &H42
        RetrievingAllLatestLogsOnTheDORTAVO = &H43
        RetrievingAllNoneRetrievedLogsOnTheDORTAVO = &H44
        DeleteAllNoneRetrievedLogsOnTheDORTAVO = &H45
        RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO = &H46
        DeleteSpecifiedNoneRetrievedLogsOnTheDORTAVO = &H47
        RetrievingTimeSetIDlist = &H48
        RetrievingTimeZoneIDlist = &H49
        RetrievingGroupIDlist = &H4A
        GetBF333Status = &H4B
        GetAllAlarmLevelV2 = &H4C
        SetAlarmLevelV2 = &H4D
        SetStartFloor = &H60
        GetStartFloor = &H61
        ClearAllFloorInfo = &H62
        SetAccessibleFloorForSpecifiedGroup = &H63
        GetAccessibleFloorForSpecifiedGroup = &H64
        RemotePulseOpenOneFloor = &H65

        ''' <summary>
        ''' In this pair the Get code (&amp;H1E) is above the Set code (&amp;H1D), the reverse of
        ''' pairs such as SetBF50CardNo and GetBF50CardNo, so neither code can be worked out from
        ''' the other by adding one.
        ''' </summary>
        GetLiftUserType = &H1E
        SetLiftUserType = &H1D

        SetWebpassIP = &H70
        GetWebpassIP = &H71

        KeepAliveCheck = &H50
        KeepAliveCheckV2 = &H55
        RealtimeTransaction = &H51

        IPCameraCapturedinJPEG = &H52

        ScanFingerprintTemplateFromTerminal = &H1F

        SetFunctionKeyDefinition = &H4E
        DeleteFunctionKeyDefinition = &H4F

        SetFunctionKeyTrigger = &H53
        DeleteFunctionKeyTrigger = &H54

        GetAllRingDefinition = &H5D
        SetAllRingDefinition = &H5E
        DeleteAllRingDefinition = &H5F

        DoorSettingForBF = &H90
        GetDoorSettingForBF = &H91

        AuthenticatePasscodeWithKeyMD5 = &H68

        Unknown = -1
    End Enum

    ''' <summary>
    ''' Door numbers start at 1. No member has the value 0, which is the default of an uninitialized
    ''' DoorNo variable.
    ''' </summary>
    Public Enum DoorNo
        Door01 = 1
        Door02 = 2
        Door03 = 3
        Door04 = 4
        Door05 = 5
        Door06 = 6
        Door07 = 7
        Door08 = 8
    End Enum

    ''' <summary>
    ''' Uses the same numbering, 0 to 8, as the cases in GetDoorSensorStatusString. That function
    ''' returns text rather than this enum and has no case for Unknown (-1).
    ''' </summary>
    Public Enum DoorSensorStatus
        NotUsed = 0
        NormalOpen = 1
        NormalClose = 2
        ShortCircuit = 3
        OpenCircuit = 4
        Intruded = 5
        OpenTooLong = 6
        NotOpened = 7
        NoResponse = 8
        Unknown = -1
    End Enum


    Public Enum PasswordType
        Administrator = 0
        Common = 1
    End Enum

    ''' <summary>
    ''' Values are explicit, so declaring Enabled first does not make it 0: Enabled is 1 and
    ''' Disabled is 0.
    ''' </summary>
    Public Enum EnabledDisabledType
        Enabled = 1
        Disabled = 0
    End Enum

    Public Enum BypassTimeZoneLevel
        None = 0
        Level1 = 1
        Level2 = 2
        Level3 = 3
        Level4 = 4
        Level5 = 5
        Level6 = 6
        Level7 = 7
        Level8 = 8
        Level9 = 9
        Level10 = 10
    End Enum

    Public Enum UserType
        NormalUser = 0
        SuperUser = 1
        Visitor = 2
        GuardTouring = 3
        DefenseCard = 4
    End Enum

    Public Enum DoorType
        None = 0
        UserWay = 1
        CarWay = 2
    End Enum

    Public Enum WGReaderType
        WG26 = 0
        WG34 = 1
    End Enum

    Public Enum VerifyMode
        None = 0
        CardOrFingerprintOrPassword = 1
        Card = 2
        FingerprintOrPassword = 3
        CardAndPasswordOrCardAndFingerprint = 4
        FingerprintAndPassword = 5
        CardAndFingerprintAndPassword = 6
    End Enum


    ''' <summary>
    ''' The high hex digit of the code picks the lock state (0 normal, 1 lock release time zone, 2
    ''' bypass on, 3 bypass off) and the low digit picks the direction (0 none, 1 in, 2 out). Only
    ''' the listed pairs have text. For example, &amp;H21 gives "Access IN during Bypass ON", while
    ''' &amp;H20 falls to the Else branch and gives "Code:20". Hex prints uppercase digits with no
    ''' prefix, so -1 gives "Code:FFFFFFFF".
    ''' </summary>
    Friend Shared Function GetInOutIndicationString(ByVal intN As Integer) As String
        Dim Result As String = ""
        Select Case intN
            Case &H0
                Result = "None"
            Case &H1
                Result = "Access IN during Normal State"
            Case &H2
                Result = "Access OUT during Normal State"
            Case &H10
                Result = "None during Lock Release Time zone"
            Case &H11
                Result = "Access IN during Lock Release Time zone (Normal State)"
            Case &H12
                Result = "Access OUT during Lock Release Time zone (Normal State)"
            Case &H21
                Result = "Access IN during Bypass ON"
            Case &H22
                Result = "Access OUT during Bypass ON"
            Case &H31
                Result = "Access IN during Bypass OFF"
            Case &H32
                Result = "Access OUT during Bypass OFF"
            Case Else
                Result = "Code:" & Hex(intN).ToString
        End Select
        Return Result.Trim
    End Function

    ''' <summary>
    ''' The code acts as a set of flags: 1 card, 2 common password, 4 personal password, 8 admin
    ''' password. Only the listed combinations have names, such as 5 = 1 + 4 for card plus personal
    ''' password and 9 = 1 + 8 for card plus admin password. Any other mix, for example 3, returns
    ''' "Code:3".
    ''' </summary>
    Friend Shared Function GetVerificationSourceString(ByVal intN As Integer) As String
        Dim Result As String = ""

        Select Case intN
            Case &H0
                Result = "None"
            Case &H1
                Result = "Card"
            Case &H2
                Result = "Common Password"
            Case &H4
                Result = "Personal Password"
            Case &H5
                Result = "Card + Personal Password"
            Case &H8
                Result = "Admin Password"
            Case &H9
                Result = "Card + Admin Password"
            Case Else
                Result = "Code:" & Hex(intN).ToString
        End Select
        Return Result.Trim

    End Function

    ''' <summary>
    ''' Every code from &amp;H0 to &amp;H33 has a name. Above that only &amp;H38, &amp;H39,
    ''' &amp;H3B, &amp;H3C and &amp;H40 do, so values such as &amp;H34 or &amp;H3A return "Code:34"
    ''' and "Code:3A".
    ''' </summary>
    Friend Shared Function GetEventAlarmCodeString(ByVal intN As Integer) As String
        Dim Result As String = ""

        Select Case intN
            Case &H0
                Result = "None"
            Case &H1
                Result = "Door open too long"
            Case &H2
                Result = "Door closed after alert"
            Case &H3
                Result = "Force Open"
            Case &H4
                Result = "Force Close"
            Case &H5
                Result = "Back to Normal"
            Case &H6
                Result = "Unauthorized User"
            Case &H7
                Result = "Unregistered User"
            Case &H8
                Result = "Deactivated User"
            Case &H9
                Result = "Expired User"
            Case &HA
                Result = "Anti Pass Back Violation"
            Case &HB
                Result = "Not Allowed Door"
            Case &HC
                Result = "Door Intruded"
            Case &HD
                Result = "Multi-Badge Violation"
            Case &HE
                Result = "Tamper Switch Breakdown"
            Case &HF
                Result = "Exit Button Pressed"
            Case &H10
                Result = "Door Normal Closed"
            Case &H11
                Result = "Duress Alarm On"
            Case &H12
                Result = "Fire Alarm On"
            Case &H13
                Result = "Defense On"
            Case &H14
                Result = "Defense Off"
            Case &H15
                Result = "Tamper Switch Closed"
            Case &H16
                Result = "Time Zone Violation"
            Case &H17
                Result = "Lock Forced Release Time Start"
            Case &H18
                Result = "Lock Forced Release Time End"
            Case &H19
                Result = "System Warm Start"
            Case &H1A
                Result = "System Cold Start"
            Case &H1B
                ' The Trim at the end of the function removes this literal's trailing space, so
                ' callers get "Using Battery Power".
                Result = "Using Battery Power "
            Case &H1C
                Result = "Using Normal Power"
            Case &H1D
                Result = "BF50 On"
            Case &H1E
                Result = "BF50 Off"
            Case &H1F
                Result = "Door Sensor short circuit"
            Case &H20
                Result = "Door Sensor open circuit"
            Case &H21
                Result = "Invalid Password"
            Case &H22
                Result = "Interlock Violation"
            Case &H23
                Result = "Emergency Open"
            Case &H24
                Result = "Emergency Close"
            Case &H25
                Result = "Fire Alarm Detection Enabled"
            Case &H26
                Result = "Fire Alarm Detection Disabled"
            Case &H27
                Result = "Door Normal Opened"
            Case &H28
                Result = "Turn Off Alarm Trigger Manually"
            Case &H29
                Result = "Turn Off Alarm Trigger Automatically"
            Case &H2A
                Result = "IP Conflict"
            Case &H2B
                Result = "Keypad is locked due to password error try"
            Case &H2C
                Result = "Keypad recover"
            Case &H2D
                Result = "Webpass Off Line"
            Case &H2E
                Result = "Webpass On Line"
            Case &H2F
                Result = "Pulse Open Door"
            Case &H30
                Result = "Exit Button Short"
            Case &H31
                Result = "Exit Button Open"
            Case &H32
                Result = "Fire Button Short"
            Case &H33
                Result = "Fire Button Open"
            Case &H38
                Result = "Degrade All Pass"
            Case &H39
                Result = "Degrade FC Pass"
            Case &H3B
                Result = "DORTAVO Fast Reg"
            Case &H3C
                Result = "Fire Alarm Off"
            Case &H40
                Result = "Degrade REG Pass"
            Case Else
                Result = "Code:" & Hex(intN).ToString
        End Select
        Return Result.Trim

    End Function

    ''' <summary>
    ''' Gives the exact model name for a raw model code, where GetModelType gives only its family.
    ''' An unlisted code returns its hex value after "0x" rather than "Code:", and Hex adds no
    ''' leading zero, so 3 gives "0x3". Codes 0 to 2 and &amp;HA to &amp;HC have names that differ
    ''' only by a hyphen or a space, so each code has its own entry.
    ''' </summary>
    Friend Shared Function GetModelNameString(ByVal intN As Integer) As String
        Dim Result As String = String.Empty
        Select Case intN
            Case &H0
                Result = "DORTAVO-S1"
            Case &H1
                Result = "DORTAVO-S2"
            Case &H2
                Result = "DORTAVO-S3"
            Case &HA
                Result = "DORTAVO S1"
            Case &HB
                Result = "DORTAVO S2"
            Case &HC
                Result = "DORTAVO S3"
            Case &HD
                Result = "DORTAVO S2 Car Parking"
            Case &HE
                Result = "DORTAVO-D1"
            Case &HF
                Result = "DORTAVO-D2"
            Case &H10
                Result = "DORTAVO-D4"
            Case &H14
                Result = "WEB Pass IP Reader"
            Case &H15
                Result = "WEB Pass Lift"
            Case &H1E
                Result = "BF830W"
            Case &H1F
                Result = "BF630W"
            Case &H20
                Result = "BFMiniW"
            Case &H21
                Result = "Biosense"
            Case &H22
                Result = "BF670W"
            Case &H23
                Result = "BF870W"
            Case &H24
                Result = "Biosense-II-TA"
            Case &H25
                Result = "Biosense-II-AC"
            Case Else
                Result = "0x" & Hex(intN)
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Groups the codes that GetModelNameString names. The ten codes 0–2 and &amp;HA–&amp;H10 all
    ''' map to DORTAVO, and &amp;H14 and &amp;H15 map to WebPass. Each code from &amp;H1E to
    ''' &amp;H25 maps to its own family; &amp;H24 and &amp;H25, named Biosense-II-TA and
    ''' Biosense-II-AC, map to TA and AC. Any other code, for example 3, returns Unkown.
    ''' </summary>
    Friend Shared Function GetModelType(ByVal intN As Integer) As ModelType
        Select Case intN
            Case &H0, &H1, &H2, &HA, &HB, &HC, &HD, &HE, &HF, &H10
                Return ModelType.DORTAVO
            Case &H14, &H15
                Return ModelType.WebPass
            Case &H1E
                Return ModelType.BF830W
            Case &H1F
                Return ModelType.BF630W
            Case &H20
                Return ModelType.BFMiniW
            Case &H21
                Return ModelType.Biosense
            Case &H22
                Return ModelType.BF670W
            Case &H23
                Return ModelType.BF870W
            Case &H24
                Return ModelType.TA
            Case &H25
                Return ModelType.AC
            Case Else
                Return ModelType.Unkown
        End Select
    End Function


    ''' <summary>
    ''' Maps a result code from a device reply to text. Some messages cover two meanings in one
    ''' string, such as &amp;HD and &amp;H12. Codes without a case return "Code:" plus the hex
    ''' value, so &amp;H20 gives "Code:20".
    ''' </summary>
    Friend Shared Function GetResultString(ByVal intN As Integer) As String
        Dim Result As String = String.Empty
        Select Case intN
            Case &H0
            Case &H1
                Result = "Not Existed"
            Case &H2
                Result = "Unknown error has occurred"
            Case &H3
                Result = "Not a registered user"
            Case &H4
                Result = "Check sum error"
            Case &H5
                Result = "Other packet error"
            Case &H6
                Result = "Already registered User ID"
            Case &H7
                Result = ""
            Case &H8
                Result = "Unknown command"
            Case &H9
                Result = "Unacceptable parameter"
            Case &HA
                Result = "Over max registered user"
            Case &HB
                Result = "Over max User ID"
            Case &HC
                ' The leading space in this literal reaches the caller, because this function does
                ' not trim its result.
                Result = " Already registered Card NO"
            Case &HD
                Result = "Index Error Or over max Bypass Time Zone Level"
            Case &HE
                Result = "No Log"
            Case &HF
                Result = "Version No Support"
            Case &H10
                Result = "Parameter Exist"
            Case &H11
                Result = "Time Range Error"
            Case &H12
                Result = "over max IP Camera number Or Parameter Not Exist"
            Case &H13
                Result = "Not Exist,Or FP Templates size mismatch"
            Case &H14
                Result = "Registered FP number wrong"
            Case &H15
                Result = "FP Scan Timeout Fail"
            Case &H16
                Result = "Scan Fail"
            Case &H17
                Result = "Duplicate finger error"
            Case &H30
                Result = "Busy"
            Case Else
                Result = "Code:" & Hex(intN).ToString
        End Select
        ' Codes 0 and 7 leave Result empty: 0 has an empty case and 7 assigns "". This step turns
        ' them into "Code:0" and "Code:7", so no call returns an empty string.
        If String.IsNullOrEmpty(Result) = True Then
            Result = "Code:" & Hex(intN).ToString
        End If
        Return Result
    End Function

    ''' <summary>
    ''' The fallback writes the number in decimal, not in hex as most lookups here do, so 12 gives
    ''' "Code:12" rather than "Code:C".
    ''' </summary>
    Friend Shared Function GetDoorSensorStatusString(ByVal intN As Integer) As String
        Dim Result As String = String.Empty
        Select Case intN
            Case 0
                Result = "Not used"
            Case 1
                Result = "Normal open"
            Case 2
                Result = "Normal close"
            Case 3
                Result = "Short circuit"
            Case 4
                Result = "Open circuit"
            Case 5
                Result = "Intruded"
            Case 6
                Result = "Open too long"
            Case 7
                Result = "Not opened"
            Case 8
                Result = "No response"
            Case Else
                Result = "Code:" & intN
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Any code outside 0 to 3 returns "Unknown" without the raw value, so different unknown codes
    ''' look the same in the text.
    ''' </summary>
    Friend Shared Function GetSecurityStatusString(ByVal intN As Integer) As String
        Dim Result As String = String.Empty
        Select Case intN
            Case 0
                Result = "Force open"
            Case 1
                Result = "Force close"
            Case 2
                Result = "Normal"
            Case 3
                Result = "Not used"
            Case Else
                Result = "Unknown"
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Only 0, 1, 2 and 8 have names. Codes 3 to 7 and any other value return "Unknown".
    ''' </summary>
    Friend Shared Function GetBF50AliveStatusString(ByVal intN As Integer) As String
        Dim Result As String = String.Empty
        Select Case intN
            Case 0
                Result = "Not found"
            Case 1
                Result = "BF50 alive"
            Case 2
                Result = "Webpass alive"
            Case 8
                Result = "No Response"
            Case Else
                Result = "Unknown"
        End Select
        Return Result
    End Function

    Public Delegate Sub ErrorHandler(ByVal ex As Exception)


    ''' <summary>
    ''' Each function key owns a block of 100 IDs: F1 is 1–100, F2 is 101–200, F3 is 201–300 and F4
    ''' is 301–400. The first ID of a block is the key alone, and the rest add an offset. The exact
    ''' Case for 1, 101, 201 and 301 must come before the Is &lt;= test of its block, or the bare
    ''' key would print as "F1+0". For example, 150 is not 101 and not &lt;= 100, then matches Is
    ''' &lt;= 200 and gives "F2+49". IDs above 400 return hex, so 401 gives "0x191". Negative IDs
    ''' pass the first Is &lt;= 100 test, so -5 gives "F1+-6".
    ''' </summary>
    Public Shared Function GetFunctionKeyString(FKeyID As Integer) As String
        Dim Result As String = String.Empty
        Select Case FKeyID
            Case 0
                Result = "None"
            Case 1
                Result = "F1"
            Case Is <= 100
                Result = "F1+" & (FKeyID - 1)
            Case 101
                Result = "F2"
            Case Is <= 200
                Result = "F2+" & (FKeyID - 101)
            Case 201
                Result = "F3"
            Case Is <= 300
                Result = "F3+" & (FKeyID - 201)
            Case 301
                Result = "F4"
            Case Is <= 400
                Result = "F4+" & (FKeyID - 301)
            Case Else
                Result = "0x" & Hex(FKeyID)
        End Select
        Return Result
    End Function
End Class
