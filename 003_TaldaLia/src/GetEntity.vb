Imports TaldaLia.Entity
Imports TaldaLia.Func
Imports TaldaLia.Request
Imports SysPara = TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType

''' <summary>
''' Turns what a terminal sends (09 03, length, terminal ID, result, command, MAC, payload from byte
''' 16, checksum, 04) into its entity. A reply carries the payload of the request that sets the same
''' data, moved from byte 9 to byte 16. The terminal stand-in (stubs/Terminal) writes these layouts.
''' </summary>
Friend Class GetEntity

    ''' <summary>
    ''' From the first keep-alive: [16] model, [17..18] firmware major and minor, [19..26] serial
    ''' number, [27..30] registered users, [31..34] user capacity, [35] defense state, [36] fire alarm
    ''' detection, [37] fire alarm input. Each connection gets its own ChannelID.
    ''' </summary>
    Public Shared Function GetTerminalEntity(ByVal B() As Byte, ByVal EP As Net.EndPoint) As TerminalEntity
        Dim En As New TerminalEntity
        ' The cast throws InvalidCastException when EP is not an IP endpoint; both the address and
        ' the port are stored as text.
        Dim RemoteEP As Net.IPEndPoint = CType(EP, Net.IPEndPoint)
        En.ChannelID = Guid.NewGuid.ToString
        ' Terminal ID and MAC come from the header that every terminal frame shares, not from the
        ' keep-alive payload.
        En.TerminalID = GetTerminalIDFromBytes(B)
        En.MacAddress = GetMacAddressFromBytes(B)
        En.IPAddress = RemoteEP.Address.ToString
        En.Port = RemoteEP.Port.ToString
        En.ModelID = B(16)
        ' The model ID, its type and its display name all come from the same byte at 16.
        En.ModelType = Define.GetModelType(B(16))
        En.ModelName = Define.GetModelNameString(B(16))
        ' Major and minor are joined as plain decimals without padding, so bytes 3 and 12 give
        ' "3.12".
        En.FirmwareVersion = B(17) & "." & B(18)
        En.SerialNo = GetStringFromBytesWith_Gap(B, 19, 8)
        En.RegisteredUserNo = GetInt32FromBytes(B, 27, 4)
        En.MaxUserCapacity = GetInt32FromBytes(B, 31, 4)
        ' The defense and fire alarm bytes are kept as raw codes, with no lookup.
        En.CurrentDefenseState = B(35)
        En.FireAlarmDetection = B(36)
        En.CurrentFireAlarmInputState = B(37)
        Return En
    End Function

    Public Shared Function GetOneEntity(ByVal B() As Byte) As IEntity
        ' Dispatches on the command byte, and each case reads its payload at fixed offsets from
        ' 16.
        Select Case GetCommandType(B)
            Case Define.CommandType.QueryThatAUserIDIsAlreadyAssigned
                ' These two queries carry no payload: the answer is the frame's result byte, read
                ' through IsSuccess.
                Return New QueryUserIDIsAssignedEntity With {.IsAssinged = IsSuccess(B)}
            Case Define.CommandType.QueryThatACardNoIsAlreadyAssigned
                Return New QueryThatACardNoIsAlreadyAssignedEntity With {.IsAssinged = IsSuccess(B)}
            Case Define.CommandType.QueryTheNumberOfAlreadyRegisteredUsers
                ' Three 4-byte counts stand back to back at 16, 20 and 24.
                Return New QueryTheNumberOfAlreadyRegisteredUsersEntity With {.RegisteredCount = GetInt32FromBytes(B, 16, 4), .AvailableCount = GetInt32FromBytes(B, 20, 4), .MaxCapacity = GetInt32FromBytes(B, 24, 4)}
            Case Define.CommandType.RetrievingUserIDList
                ' [16..17] count, then the user IDs, 4 bytes each
                Dim En As New RetrievingUserIDListEntity
                ' User ID k sits at 18 + 4k, so a count of 3 reads IDs at 18, 22 and 26, and a
                ' count of 0 adds none.
                For i As Integer = 0 To GetUInt16FromBytes(B, 16) - 1
                    En.Items.Add(GetUInt32FromBytes(B, 18 + 4 * i, 4))
                Next
                Return En
            Case Define.CommandType.GetUserData
                ' Unkown selects the Case Else layout of GetUserData, which reads a user type and
                ' four groups.
                Return GetUserData(B, Define.ModelType.Unkown)
            Case Define.CommandType.GetBF50CardNo
                ' up to 50 card numbers of 8 bytes; the first 0 ends the list
                Dim En As New GetBF50CardNoEntity
                ' The bound B.Length - 10 keeps each 8-byte slot before the checksum, so a 66-byte
                ' frame is read in 6 slots starting at 16 through 56.
                For i As Integer = 16 To B.Length - 10 Step 8
                    If GetInt64ofHexFromBytes(B, i, 8) = "0" Then Exit For
                    En.CardNoList.Add(GetInt64ofHexFromBytes(B, i, 8))
                Next
                Return En
            Case Define.CommandType.AskingCurrentTimeAndDate
                ' second, minute, hour, weekday, month, day, year - 2000, as in the keep-alive answer
                Return New AskingCurrentTimeAndDateEntity With {.DateTime = New Date(2000 + B(22), B(20), B(21), B(18), B(17), B(16))}
            Case Define.CommandType.GetSerialNumber
                ' The serial number is read the same way as bytes 19 to 26 of the keep-alive.
                Return New GetSerialNumberEntity With {.SerialNumber = GetStringFromBytesWith_Gap(B, 16, 8)}
            Case Define.CommandType.GetAdminCommonPassword
                ' The password is read from 17 for 8 bytes, and byte 16 is not read.
                Return New GetAdminCommonPasswordEntity With {.Password = GetStringFromBytes(B, 17, 8)}
            Case Define.CommandType.GetSystemParameter
                Return GetSystemParameter(B)
            Case Define.CommandType.GetWebLogonPassword
                Return New GetWebLogonPasswordEntity With {.Account = GetStringFromBytes(B, 16, 16), .Password = GetStringFromBytes(B, 32, 16)}
            Case Define.CommandType.GetMultiBadgeID
                Dim En As New GetMultiBadgeIDEntity
                ' A count n at 16 gives records at 17, 29 and so on up to 17 + 12(n - 1), each
                ' holding three 4-byte user IDs; a count of 0 gives none.
                For i As Integer = 17 To 16 + 12 * B(16) Step 12
                    En.ValueList.Add(New SetMultiBadgeIDRequest.MultiBadgeUserID With {.UserID01 = GetUInt32FromBytes(B, i, 4), .UserID02 = GetUInt32FromBytes(B, i + 4, 4), .UserID03 = GetUInt32FromBytes(B, i + 8, 4)})
                Next
                Return En
            Case Define.CommandType.GetLiftUserType
                Return New LiftUserlistTypeEntity(B(16))
            Case Define.CommandType.ScanFingerprintTemplateFromTerminal
                ' [16] number of fingers, then per finger its score and its template
                Dim En As New ScanFingerprintTemplateFromTerminalEntity With {.FPAmount = B(16)}
                ' A frame with n fingers of template size T is 19 + n × (1 + T) bytes long, so T =
                ' (length - 19) \ n - 1; two fingers of 498 bytes make 1017 bytes, and (1017 - 19)
                ' \ 2 - 1 = 498.
                En.TemplateSize = (B.Length - 19) \ En.FPAmount - 1
                En.FPScore1 = B(17)
                ' Finger one's template follows its score at 18, and finger two's score comes
                ' right after that template, at 18 + T.
                En.FPData1 = B.Skip(18).Take(En.TemplateSize).ToArray
                ' Only a count of exactly 2 reads the second finger; with a count of 1 its score
                ' and data stay unset.
                If En.FPAmount = 2 Then
                    En.FPScore2 = B(18 + En.TemplateSize)
                    En.FPData2 = B.Skip(19 + En.TemplateSize).Take(En.TemplateSize).ToArray
                End If
                Return En
            Case Define.CommandType.GetOneTimeSet
                ' The payload follows the 5-byte TimeSetEntity order: index, start hour and
                ' minute, end hour and minute.
                Return New TimeSetEntity With {.Index = B(16), .StartHour = B(17), .StartMinute = B(18), .EndHour = B(19), .EndMinute = B(20)}
            Case Define.CommandType.GetOneTimeZone
                Dim En As New TimeZoneEntity With {.Index = B(16)}
                ' This loop undoes TimeZoneEntity.ToBytes: byte 17 + i holds day type i \ 16 and
                ' slot i Mod 16, so i = 35 fills day type 2, slot 3 from byte 52.
                For i As Integer = 0 To 127
                    En.TimeSetID(i \ 16, i Mod 16) = B(17 + i)
                Next
                Return En
            Case Define.CommandType.GetOneGroup
                ' Byte 17 is the door bitmask that GroupEntity.ToBytes writes, so 5 (binary 101)
                ' opens doors 1 and 3; bytes 18 to 21 are the time zones of doors 1 to 4.
                Return New GroupEntity With {.Index = B(16), .Door01Accessible = (B(17) And 1) <> 0, .Door02Accessible = (B(17) And 2) <> 0, .Door03Accessible = (B(17) And 4) <> 0, .Door04Accessible = (B(17) And 8) <> 0,
                                             .TimeZoneID01 = B(18), .TimeZoneID02 = B(19), .TimeZoneID03 = B(20), .TimeZoneID04 = B(21)}
            Case Define.CommandType.GetDoorSetting
                ' Plain terminals send 3-byte setting entries, and BF terminals send 5-byte
                ' entries that add the way-out values.
                Return GetDoorSetting(B, New GetDoorSettingEntity, 3)
            Case Define.CommandType.GetDoorSettingForBF
                Return GetDoorSetting(B, New GetDoorSettingForBFEntity, 5)
            Case Define.CommandType.GetAllAlarmLevel
                ' [16] count, then index, latch, latched time (2 bytes), alarm, camera
                Dim En As New GetAllAlarmLevelEntity
                ' A count n at 16 gives 6-byte records at 17, 23 and so on up to 17 + 6(n - 1).
                For i As Integer = 17 To 16 + 6 * B(16) Step 6
                    En.ValueList.Add(New SetAlarmLevelRequest.AlarmLevel With {.Index = B(i), .Latch = B(i + 1), .LatchedTime = GetUInt16FromBytes(B, i + 2), .Alarm = B(i + 4), .IPCamera = B(i + 5)})
                Next
                Return En
            Case Define.CommandType.GetAllAlarmLevelV2
                Return GetAlarmLevelV2(B)
            Case Define.CommandType.GetDoorSensorStatus
                ' The three status commands share the door-byte layout and differ only in the
                ' entity they fill.
                Return SetDoors(New DoorSensorStatusEntity, B)
            Case Define.CommandType.GetBF50BF20Status
                Return SetDoors(New BF50BF20StatusEntity, B)
            Case Define.CommandType.GetBF333Status
                Return SetDoors(New BF333StatusEntity, B)
            Case Define.CommandType.GetCurrentUserAntiPassBackLevel
                ' [16..19] user ID, [20] level
                Return New GetCurrentUserAntiPassBackLevelEntity With {.CurrentAPBLevel = B(20)}
            Case Define.CommandType.GetAlarmEmailAddress
                ' These are fixed-width text fields laid end to end, each starting where the
                ' previous one ends (16 + 59 = 75, 75 + 47 = 122 and so on), with a one-byte
                ' authentication flag at 263 and the password ending at byte 337.
                Return New GetAlarmEmailAddressEntity With {.DORTAVOLocation = GetStringFromBytes(B, 16, 59), .MailServer = GetStringFromBytes(B, 75, 47),
                    .AlarmEmailAddress01 = GetStringFromBytes(B, 122, 47), .AlarmEmailAddress02 = GetStringFromBytes(B, 169, 47), .MailFrom = GetStringFromBytes(B, 216, 47),
                    .SMTPServerRequireAuth = B(263), .SMTPUserName = GetStringFromBytes(B, 264, 45), .SMTPPassword = GetStringFromBytes(B, 309, 29)}
            Case Define.CommandType.QueryingTheNumberOfLog
                ' Two 4-byte values: the stored log count and the log capacity.
                Return New QueryingTheNumberOfLogEntity With {.LogNumber = GetInt32FromBytes(B, 16, 4), .MaxLogCapacity = GetInt32FromBytes(B, 20, 4)}
            Case Define.CommandType.GetAllRingDefinition
                ' 61 bytes a day: Monday to Sunday, then holidays
                Dim En As New RingDefinitionEntity
                ' The array order decides where each 61-byte block goes: block i starts at 16 +
                ' 61i, so Monday is at 16 and Holiday at 443.
                Dim Days() As RingDefinitionEntity.TimeGroup = {En.Monday, En.Tuesday, En.Wednesday, En.Thursday, En.Friday, En.Saturday, En.Sunday, En.Holiday}
                For i As Integer = 0 To 7
                    En.TransByteToEntity(Days(i), B.Skip(16 + 61 * i).Take(61).ToArray)
                Next
                Return En
            Case Define.CommandType.AuthenticatePasscodeWithKeyMD5
                Dim En As New AuthenticateMD5PasscodeEntity
                ' Only the 16-byte hash is kept here; IsEquel later compares it with MD5 of the
                ' passcode followed by the bytes it is given.
                Array.Copy(B, 16, En.HashBytes, 0, 16)
                Return En
            Case Else
                ' Nothing is read from the frame for these commands.
                Return New ExecuteResultEntity
        End Select
    End Function

    ''' <summary>
    ''' Holidays: [16] count, then index, month, day. Logs (downloads and real-time): [16..17] count,
    ''' then 28-byte records. A failed reply gives an empty list.
    ''' </summary>
    Public Shared Function GetEntityList(ByVal B() As Byte) As List(Of IEntity)
        Dim List As New List(Of IEntity)
        ' A failed result returns the empty list before any count is read, so the payload of a
        ' failed frame is never parsed.
        If Not IsSuccess(B) Then Return List
        If GetCommandType(B) = Define.CommandType.GetAllHoliday Then
            ' A count n at 16 gives 3-byte records at 17, 20 and so on up to 17 + 3(n - 1).
            For i As Integer = 17 To 16 + 3 * B(16) Step 3
                List.Add(New HolidayEntity With {.Index = B(i), .Month = B(i + 1), .Day = B(i + 2)})
            Next
        Else
            ' Any command other than GetAllHoliday is read as a log list with record k at 18 +
            ' 28k, so a count of 2 reads records at 18 and 46 from a 76-byte frame.
            For i As Integer = 0 To GetUInt16FromBytes(B, 16) - 1
                Dim En As New DoorLogEntity
                SetLog(En, B, 18 + 28 * i)
                List.Add(En)
            Next
        End If
        Return List
    End Function

    ''' <summary>
    ''' One log record at 16, the JPEG's length (4 bytes) and the JPEG, then, where bytes remain, the
    ''' length and bytes of the user's photo. The remaining length tells whether a photo follows.
    ''' </summary>
    Public Shared Function GetIPCameraCapturedInJPEGEntity(ByVal B() As Byte, ByVal M As Define.ModelType) As IEntity
        Dim En As New IPCameraCapturedInJPEGEntity
        SetLog(En, B, 16)
        ' The log record fills bytes 16 to 43, so the JPEG length sits at 44 to 47 and the JPEG
        ' starts at 48; Take returns fewer bytes when the frame is shorter than the stated length.
        En.CapturedImageBytes = B.Skip(48).Take(GetInt32FromBytes(B, 44, 4)).ToArray
        ' An empty image is not decoded, and the stream is left open because Image.FromStream
        ' needs it for the life of the image.
        If En.CapturedImageBytes.Length > 0 Then En.CapturedImage = Image.FromStream(New IO.MemoryStream(En.CapturedImageBytes))
        Dim i As Integer = 48 + En.CapturedImageBytes.Length
        ' A photo is read only when its 4-byte length fits before the checksum; a 1000-byte JPEG
        ' with no photo makes a 1050-byte frame, where 1048 + 4 > 1048 skips the photo, and adding
        ' a 500-byte photo makes 1554 bytes, where 1052 <= 1552 reads it.
        If i + 4 <= B.Length - 2 Then
            En.PhotoBytes = B.Skip(i + 4).Take(GetInt32FromBytes(B, i, 4)).ToArray
            If En.PhotoBytes.Length > 0 Then En.Photo = Image.FromStream(New IO.MemoryStream(En.PhotoBytes))
        End If
        Return En
    End Function

    Public Shared Function GetUserDataOfTA(ByVal B() As Byte) As IEntity
        ' TA reading of the shared record: only the verify mode comes from byte 87.
        Return GetUserData(B, Define.ModelType.TA)
    End Function

    Public Shared Function GetUserDataOfAC(ByVal B() As Byte) As IEntity
        ' AC reading: the user type at 82, one time zone at 83 and the verify mode at 87.
        Return GetUserData(B, Define.ModelType.AC)
    End Function

    ''' <summary>
    ''' The user record with employee ID of RegisterModifyUserData, from 16: [16..19] user ID, [21..28]
    ''' card number, [29..38] employee ID, [39..69] name, [70] check expiry, [71..75] and [76..80] valid
    ''' from and to (yy, MM, dd, hh, mm), [81] enabled, [82] user type, [83..86] groups (AC: [83] time
    ''' zone), [87] bypass level (TA, AC: verify mode), [88..95] personal password, [108] templates,
    ''' [109..110] template size, then the templates.
    ''' </summary>
    Private Shared Function GetUserData(ByVal B() As Byte, ByVal M As Define.ModelType) As GetUserDataEntity
        Dim En As New GetUserDataEntity
        En.UserID = GetUInt32FromBytes(B, 16, 4)
        ' Byte 20 lies between the user ID and the card number and is not read.
        En.CardNo = GetInt64ofHexFromBytes(B, 21, 8)
        En.EmployeeID = GetStringFromBytes(B, 29, 10)
        En.UserName = GetStringFromBytes(B, 39, 31)
        En.CheckExpire = (B(70) = 1)
        ' A month byte of 0 marks an unset date, and New Date would throw on month 0, so the date
        ' keeps its default instead.
        If B(72) > 0 Then En.ExpireFrom = New Date(2000 + B(71), B(72), B(73), B(74), B(75), 0)
        If B(77) > 0 Then En.ExpireTo = New Date(2000 + B(76), B(77), B(78), B(79), B(80), 0)
        ' Only a byte of exactly 1 counts as True, here and for CheckExpire.
        En.Status = (B(81) = 1)
        Select Case M
            Case Define.ModelType.TA
                ' TA reads no user type or groups, so those fields keep their defaults.
                En.VerifyMode = B(87)
            Case Define.ModelType.AC
                En.UserType = B(82)
                En.TimeZoneID = B(83)
                En.VerifyMode = B(87)
            ' Every model other than TA and AC, including the Unkown that GetOneEntity passes,
            ' reads four group bytes and the bypass level.
            Case Else
                En.UserType = B(82)
                En.Group01 = B(83)
                En.Group02 = B(84)
                En.Group03 = B(85)
                En.Group04 = B(86)
                En.BypassTimeZoneLevel = B(87)
        End Select
        ' Bytes 96 to 107 lie between the password and the template count and are not read.
        En.PersonalPassword = GetStringFromBytes(B, 88, 8)
        En.FingerAmount = B(108)
        En.FingerSize = GetUInt16FromBytes(B, 109)
        ' Template k starts at 111 + k × size, so two templates of 384 bytes start at 111 and 495.
        For i As Integer = 0 To En.FingerAmount - 1
            En.FPList(i) = B.Skip(111 + i * En.FingerSize).Take(En.FingerSize).ToArray
        Next
        Return En
    End Function

    ''' <summary>
    ''' [16] the parameter, [17..] its value as ConfigureSystemParameterRequest writes it.
    ''' </summary>
    Private Shared Function GetSystemParameter(ByVal B() As Byte) As GetSystemParameterEntity
        Dim En As New GetSystemParameterEntity
        ' The header's terminal ID is set first so every parameter carries one, and SEMACID then
        ' replaces it with the configured ID from 17 and 18.
        En.TerminalID = GetTerminalIDFromBytes(B)
        En.DORTAVOParameter = B(16)
        ' Each parameter fills only its own field, and an unknown code leaves just the terminal ID
        ' and the parameter code set.
        Select Case En.DORTAVOParameter
            Case SysPara.SEMACID : En.TerminalID = GetUInt16FromBytes(B, 17)
            Case SysPara.WGReaderFormat : En.WGReaderFormat = B(17)
            Case SysPara.SEMACIPAddress : En.DortavoIPAddress = GetIP(B, 17)
            Case SysPara.DORTAVOSubnetMask : En.DortavoSubnetMask = GetIP(B, 17)
            Case SysPara.DORTAVOGateway : En.DortavoGateway = GetIP(B, 17)
            Case SysPara.SEMACDNSServer : En.DortavoDNS = GetIP(B, 17)
            Case SysPara.NextSEMACIP : En.NextDortavoIP = GetIP(B, 17)
            Case SysPara.ControlMode : En.ControlMode = B(17)
            Case SysPara.ListenPortNumber : En.ListenPort = GetUInt16FromBytes(B, 17)
            ' A mode byte at 17 is followed by a 2-byte tolerance time at 18 and 19.
            Case SysPara.AntiPassBack : En.AntiPassBack = B(17) : En.AntiPassBackToleranceTime = GetUInt16FromBytes(B, 18)
            Case SysPara.AntiDuress : En.AntiDuress = B(17) : En.AntiDuressPassword = GetStringFromBytes(B, 18, 3)
            Case SysPara.WebManagementPort : En.WebManagementPort = GetUInt16FromBytes(B, 17)
            ' The level is kept as the decimal text of the byte.
            Case SysPara.AlarmTriggerLevel : En.AlarmTriggerLevel = B(17).ToString
            ' The text runs from 17 up to the checksum, B.Length - 19 bytes in all, so a 32-byte
            ' frame gives 13 bytes of text.
            Case SysPara.SoftwareIPAddress : En.SoftwareIPAddress = GetStringFromBytes(B, 17, B.Length - 19)
            Case SysPara.IPCameraIP
                ' [17] camera index, [18..21] IP, [22..23] port, [24] camera type
                En.IPCameraIndex = B(17)
                En.IPCameraIP = GetIP(B, 18)
                En.IPCameraPort = GetUInt16FromBytes(B, 22)
                En.IPCameraType = B(24)
            Case SysPara.WorkingMode : En.WorkingMode = B(17)
            Case SysPara.TitleOnLCD : En.TitleOnLCD = GetStringFromBytes(B, 17, 15)
            Case SysPara.DoubleClockInControl : En.DoubleClockInControl = B(17)
            ' The interval is a 4-byte value, unlike the 2-byte ports above.
            Case SysPara.DoubleClockInterval : En.DoubleClockInterval = GetInt32FromBytes(B, 17, 4)
            Case SysPara.CardNoDisplay : En.CardNoDisplay = B(17)
            Case SysPara.CardIDDisplayFormat : En.CardIDDisplayFormat = B(17)
            Case SysPara.FunctionKeyTriggerMode : En.FunctionKeyTriggerMode = B(17)
            Case SysPara.SecurityLevelSetting : En.SecurityLevelSetting = B(17)
            Case SysPara.VerifyMode : En.VerifyMode = B(17)
        End Select
        Return En
    End Function

    Private Shared Function GetIP(ByVal B() As Byte, ByVal i As Integer) As String
        ' Each of the four bytes becomes its decimal number, joined by dots with no padding.
        Return String.Join(".", B.Skip(i).Take(4))
    End Function

    ''' <summary>
    ''' [16] door, [17] count, then entries of Size bytes as the DoorSetting requests write them: index,
    ''' value, qualifier, and on BF terminals the value and qualifier of the way out. The times (16,
    ''' 17, 24, 25) are 2-byte values. En is a GetDoorSettingEntity or a GetDoorSettingForBFEntity.
    ''' </summary>
    Private Shared Function GetDoorSetting(ByVal B() As Byte, ByVal En As Object, ByVal Size As Integer) As IEntity
        ' En is late-bound, so both entity types work as long as they have members with these
        ' names; a missing member throws when its index appears.
        En.DoorNo = B(16)
        ' A count n at 17 gives entries at 18, 18 + Size and so on, so with Size 3 and two entries
        ' they start at 18 and 21.
        For i As Integer = 18 To 17 + Size * B(17) Step Size
            ' V1 and V2 are the two bytes after the index, and a BF entry's way-out pair follows
            ' at i + 3 and i + 4.
            Dim V1 As Integer = B(i + 1), V2 As Integer = B(i + 2)
            Select Case B(i)
                Case 1 : En.FirstSpecifiedCardINTimeZoneIndex = V1
                Case 2 : En.MultipleBadgeAndAdminPasswordTimeZoneIndex = V1 : En.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple = V2
                Case 3 : En.MultipleBadgeAndPersonalPasswordTimeZoneIndex = V1 : En.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple = V2
                Case 4 : En.MultipleBadgeTimeZoneIndex = V1 : En.MultipleBadgeTimeZoneIndex_DoubleTriple = V2
                Case 5 : En.CardAndAdminPasswordTimeZoneIndex = V1
                Case 6 : En.AdminPasswordTimeZoneIndex = V1
                Case 7 : En.CardAndPersonalPasswordTimeZoneIndex = V1
                Case 8 : En.CommonPasswordTimeZoneIndex = V1
                Case 9 : En.CardOnlyTimeZoneIndex = V1
                Case 10 : En.CardOrCommonPasswordTimeZoneIndex = V1
                Case 11 : En.LockReleaseTimeZoneIndex = V1 : En.LockReleaseTimeZoneIndex_AfterFirstCardNeeded = V2
                Case 12 : En.ExitButtonTimeZoneIndex = V1
                Case 13 : En.AntiPassBackINLevel = V1 : En.AntiPassBackOutLevel = V2
                Case 14 : En.DualInterlockingChecking = V1
                Case 15 : En.RemoteGrantNeeded = V1
                ' Time entries read from i + 1 as one 2-byte value covering the bytes of V1 and
                ' V2.
                Case 16 : En.LockReleaseTime = GetUInt16FromBytes(B, i + 1)
                Case 17 : En.DoorOpenDelayTime = GetUInt16FromBytes(B, i + 1)
                Case 18 : En.AccessLogRecord = V1
                Case 19 : En.TwoWayControlforTimeZonelimitation = V1
                Case 20 : En.DoorSensorMode = V1
                ' An index with no case, such as 21, is stepped over and sets nothing.
                Case 22 : En.DegradeMode = V1
                Case 23 : En.DoorRelayEnergized = V1
                Case 24 : En.LockReleaseTime_Out = GetUInt16FromBytes(B, i + 1)
                Case 25 : En.DoorOpenDelayTime_Out = GetUInt16FromBytes(B, i + 1)
            End Select
            ' Only 5-byte entries carry way-out values, and only indexes 1 to 10 use them; 24 and
            ' 25 are set by the first Select for both sizes.
            If Size = 5 Then
                Dim V3 As Integer = B(i + 3), V4 As Integer = B(i + 4)
                Select Case B(i)
                    Case 1 : En.FirstSpecifiedCardINTimeZoneIndex_Out = V3
                    Case 2 : En.MultipleBadgeAndAdminPasswordTimeZoneIndex_Out = V3 : En.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple_Out = V4
                    Case 3 : En.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = V3 : En.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out = V4
                    Case 4 : En.MultipleBadgeTimeZoneIndex_Out = V3 : En.MultipleBadgeTimeZoneIndex_DoubleTriple_Out = V4
                    Case 5 : En.CardAndAdminPasswordTimeZoneIndex_Out = V3
                    Case 6 : En.AdminPasswordTimeZoneIndex_Out = V3
                    Case 7 : En.CardAndPersonalPasswordTimeZoneIndex_Out = V3
                    Case 8 : En.CommonPasswordTimeZoneIndex_Out = V3
                    Case 9 : En.CardOnlyTimeZoneIndex_Out = V3
                    Case 10 : En.CardOrCommonPasswordTimeZoneIndex_Out = V3
                End Select
            End If
        Next
        Return En
    End Function

    ''' <summary>
    ''' Groups of 7 bytes from 16, one per alarm group that is set: group (1 to 3 relays, 4 camera, 5
    ''' e-mail), latched time (2 bytes), event mask (2 bytes, bit n = AlarmIndexType n), 2 reserved.
    ''' </summary>
    Private Shared Function GetAlarmLevelV2(ByVal B() As Byte) As IEntity
        Dim En As New GetAllAlarmLevelV2Entity
        ' Groups are read while a whole 7-byte group fits before the checksum, so two groups make
        ' a 32-byte frame and are read at 16 and 23.
        For i As Integer = 16 To B.Length - 9 Step 7
            Dim Group As New SetAlarmLevelRequestV2.AlarmGroup(B(i))
            Group.LatchedTime = GetUInt16FromBytes(B, i + 1)
            Dim Mask As Integer = GetUInt16FromBytes(B, i + 3)
            ' Each bit's number is cast to AlarmIndexType, and that member's name is the group
            ' property set to 0 or 1; bits 14 and 15 are not read.
            For Bit As Integer = 0 To 13
                CallByName(Group, CType(Bit, SetAlarmLevelRequest.AlarmIndexType).ToString, CallType.Let, (Mask >> Bit) And 1)
            Next
            ' A group byte outside 1 to 5 is parsed but not stored.
            Select Case B(i)
                Case 1 : En.Relay1 = Group
                Case 2 : En.Relay2 = Group
                Case 3 : En.Relay3 = Group
                Case 4 : En.IPCameraAlert = Group
                Case 5 : En.EmailAlert = Group
            End Select
        Next
        Return En
    End Function

    ''' <summary>
    ''' Door01 to Door08 from byte 16, as many as the frame holds (a 19-byte frame has door 1 only).
    ''' </summary>
    Private Shared Function SetDoors(ByVal En As Object, ByVal B() As Byte) As IEntity
        ' Door bytes run from 16 up to the checksum, B.Length - 18 of them, capped at 8, so a
        ' 22-byte frame sets Door01 to Door04.
        For i As Integer = 0 To Math.Min(8, B.Length - 18) - 1
            ' Late binding sets each property by name, so En needs properties Door01 up to the
            ' highest door the frame holds.
            CallByName(En, "Door0" & (i + 1), CallType.Let, B(16 + i))
        Next
        Return En
    End Function

    ''' <summary>
    ''' One 28-byte log record from i: log index, year - 2000, month, day, hour, minute, second, user
    ''' ID, door, in/out code, verification code, event code, card number (8 bytes), function key (2
    ''' bytes). En is a DoorLogEntity or an IPCameraCapturedInJPEGEntity.
    ''' </summary>
    Private Shared Sub SetLog(ByVal En As Object, ByVal B() As Byte, ByVal i As Integer)
        ' The header's terminal ID goes on every record, so all logs of one frame share it.
        En.TerminalID = GetTerminalIDFromBytes(B)
        En.LogIndex = GetInt32FromBytes(B, i, 4)
        ' The year byte is added to 2000, and a byte out of range for its field, such as month 0,
        ' makes New Date throw.
        En.EntryDate = New Date(2000 + B(i + 4), B(i + 5), B(i + 6), B(i + 7), B(i + 8), B(i + 9))
        En.UserID = GetUInt32FromBytes(B, i + 10, 4)
        En.DoorNo = B(i + 14)
        ' Each code is kept both as its number and as the text Define gives for it.
        En.InOutIndicationInt32 = B(i + 15)
        En.InOutIndication = Define.GetInOutIndicationString(B(i + 15))
        En.VerificationSourceInt32 = B(i + 16)
        En.VerificationSource = Define.GetVerificationSourceString(B(i + 16))
        En.EventAlarmCodeInt32 = B(i + 17)
        En.EventAlarmCode = Define.GetEventAlarmCodeString(B(i + 17))
        En.CardNo = GetInt64ofHexFromBytes(B, i + 18, 8)
        En.FunctionKeyInt32 = GetUInt16FromBytes(B, i + 26)
        ' The function key text is looked up from the number read on the line above, so these two
        ' lines must stay in this order.
        En.FunctionKey = Define.GetFunctionKeyString(En.FunctionKeyInt32)
    End Sub

End Class
