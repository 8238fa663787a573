' Builds the byte frames that register or modify one user on a terminal, using public fields the
' caller sets before asking for bytes. Each builder allocates a zeroed buffer and lets the
' inherited helpers write the frame markers, length and terminal ID. It then writes the user
' fields at fixed offsets and stores the checksum last. ByteData returns the 96-byte frame without
' fingerprints. The three Friend builders return larger frames that share its header and a common
' fingerprint tail, but place fields from byte 22 onward differently. Building a frame can change
' CardNo and FPList entries in place.
Imports TaldaLia.Define
Imports TaldaLia.Request.ParentRequest

Namespace Request
    Public Class RegisterModifyUserDataRequest
        Inherits IRequest

        ''' <summary>
        ''' Pre-fills FPList with ten Nothing slots so callers can assign templates by index. Empty
        ''' slots are skipped when frames are built, so any subset may be filled.
        ''' </summary>
        Public Sub New(ByVal TerminalID As Integer)
            Me.TerminalID = TerminalID
            FPList = New List(Of Byte())
            For i As Integer = 1 To 10
                FPList.Add(Nothing)
            Next
        End Sub

        Public UserID As UInt32 = 0
        Public OverWrite As Boolean = True
        Public CardNo As String = String.Empty
        Public UserName As String = String.Empty
        Public CheckExpire As Boolean = False
        Public ExpiredFrom As Date = Now
        Public ExpiredTo As Date = Now
        Public EnabledStatus As Boolean = False
        Public UserType As UserType = UserType.NormalUser
        Public Group01 As Integer = 0
        Public Group02 As Integer = 0
        Public Group03 As Integer = 0
        Public Group04 As Integer = 0
        Public BypassTimeZoneLevel As BypassTimeZoneLevel = Define.BypassTimeZoneLevel.None
        Public PersonalPassword As String = String.Empty
        ''' <summary>
        ''' Width in bytes of every template slot. Each template is padded or cut to this size, the
        ''' buffer length is a multiple of it, and it is written at bytes 102 and 103 of the
        ''' fingerprint frames.
        ''' </summary>
        Public FingerSize As UShort = 384
        Public FPList As List(Of Byte()) = Nothing
        Public EmployeeID As String = String.Empty
        Public TimeZoneID As Integer = 0
        Public VerifyMode As Define.VerifyMode = Define.VerifyMode.CardOrFingerprintOrPassword
        ''' <summary>
        ''' Frame without fingerprints: 96 bytes, index 0 to 95, checksum at 94. User ID from 9,
        ''' overwrite flag 13, card number 14 to 21, name from 22, expiry flag 53, two five-byte
        ''' date stamps 54 to 63, enabled flag 64, user type 65, groups 66 to 69, bypass level 70,
        ''' password from 71.
        ''' </summary>
        Private Function GetByteData() As Byte()
            Dim _byteData As Byte() = New Byte(95) {}      'Skip FP data, just transfer user data 
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            SetUIntegerIntoBytes(_byteData, 9, UserID)
            _byteData(13) = IIf(OverWrite, 1, 0)
            ' An empty or Nothing CardNo is replaced by "0" on the field itself, so the object
            ' keeps "0" after the first build.
            If String.IsNullOrEmpty(CardNo) Then CardNo = "0"
            SetDoubleIntoHexIntoBytes(_byteData, 14, 8, CardNo)
            SetStringIntoBytes(_byteData, 22, 31, UserName)
            _byteData(53) = IIf(CheckExpire, 1, 0)
            ' Year is stored as an offset from 2000, so 2031 becomes 31. With default overflow
            ' checking, a result outside 0 to 255 raises OverflowException, so only years 2000 to
            ' 2255 fit.
            _byteData(54) = ExpiredFrom.Year - 2000
            _byteData(55) = ExpiredFrom.Month
            _byteData(56) = ExpiredFrom.Day
            _byteData(57) = ExpiredFrom.Hour
            _byteData(58) = ExpiredFrom.Minute
            _byteData(59) = ExpiredTo.Year - 2000
            _byteData(60) = ExpiredTo.Month
            _byteData(61) = ExpiredTo.Day
            _byteData(62) = ExpiredTo.Hour
            _byteData(63) = ExpiredTo.Minute
            _byteData(64) = IIf(EnabledStatus, 1, 0)
            _byteData(65) = UserType
            ' Groups are Integers narrowed to one byte each, so each must lie in 0 to 255 or the
            ' assignment overflows.
            _byteData(66) = Group01
            _byteData(67) = Group02
            _byteData(68) = Group03
            _byteData(69) = Group04
            _byteData(70) = BypassTimeZoneLevel
            SetAsciiIntoBytes(_byteData, 71, 8, IIf(String.IsNullOrEmpty(PersonalPassword), 0, PersonalPassword))
            ' With no password the span from 71 is zeroed, otherwise it is filled from the
            ' password by SetAsciiIntoBytes.
            If String.IsNullOrEmpty(PersonalPassword) Then SetZeroIntoBytes(_byteData, 71, 8) Else SetAsciiIntoBytes(_byteData, 71, 8, PersonalPassword)
            ' Clears the reserved run that starts at 79, just ahead of the checksum at 94.
            SetZeroIntoBytes(_byteData, 79, 15)
            ' Set after every field, so the value computed from the buffer sees its final
            ' contents.
            _byteData(_byteData.Length - 2) = GetCheckSum(_byteData)
            Return _byteData
        End Function

        ''' <summary>
        ''' Frame with employee ID and fingerprints. The fixed part is 104 bytes (0 to 103), each
        ''' present template adds FingerSize bytes, and two bytes follow for the checksum and the
        ''' final byte. The employee ID takes 22 to 31, which moves the name to 32 and every later
        ''' field ten bytes on.
        ''' </summary>
        Friend Function GetBytesDataWithEmployeeID() As Byte()
            Dim _byteData As Byte()
            Dim FPAmount As Integer = 0
            ' FPAmount counts only non-Nothing entries. A Nothing FPList gives 0 and a frame with
            ' no template bytes.
            If Not IsNothing(FPList) Then
                For i As Integer = 0 To FPList.Count - 1
                    If Not IsNothing(FPList(i)) Then FPAmount += 1
                Next
            End If
            ' Upper bound 105 + n*FingerSize gives length 106 + n*FingerSize. Two 384-byte
            ' templates give 874 bytes, with templates at 104 to 871 and the checksum at 872.
            _byteData = New Byte(105 + (FPAmount * FingerSize)) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            SetUIntegerIntoBytes(_byteData, 9, UserID)
            _byteData(13) = IIf(OverWrite, 1, 0)
            If String.IsNullOrEmpty(CardNo) Then CardNo = "0"
            SetDoubleIntoHexIntoBytes(_byteData, 14, 8, CardNo)
            SetStringIntoBytes(_byteData, 22, 10, EmployeeID)
            SetStringIntoBytes(_byteData, 32, 31, UserName)
            _byteData(63) = IIf(CheckExpire, 1, 0)
            ' Year Mod 100 keeps the last two digits, so 2031 and 1931 both become 31 and no year
            ' overflows the byte.
            _byteData(64) = ExpiredFrom.Year Mod 100
            _byteData(65) = ExpiredFrom.Month
            _byteData(66) = ExpiredFrom.Day
            _byteData(67) = ExpiredFrom.Hour
            _byteData(68) = ExpiredFrom.Minute
            _byteData(69) = ExpiredTo.Year Mod 100
            _byteData(70) = ExpiredTo.Month
            _byteData(71) = ExpiredTo.Day
            _byteData(72) = ExpiredTo.Hour
            _byteData(73) = ExpiredTo.Minute
            _byteData(74) = IIf(EnabledStatus, 1, 0)
            _byteData(75) = UserType
            _byteData(76) = Group01
            _byteData(77) = Group02
            _byteData(78) = Group03
            _byteData(79) = Group04
            _byteData(80) = BypassTimeZoneLevel
            If String.IsNullOrEmpty(PersonalPassword) Then SetZeroIntoBytes(_byteData, 81, 8) Else SetAsciiIntoBytes(_byteData, 81, 8, PersonalPassword)
            SetZeroIntoBytes(_byteData, 89, 12)
            ' Count of templates packed below, the same count used to size the buffer.
            _byteData(101) = FPAmount


            If FPAmount > 0 Then
                ' Slot width is written only when templates follow. With none, bytes 102 and 103
                ' keep their zero from allocation.
                SetUShortIntoBytes(_byteData, 102, FingerSize)
                Dim Idx As Integer = 0
                Dim StartIdx As Integer
                Dim FPTmp As Byte()
                Dim SrcIdx As Integer

                ' Idx advances only for present templates, so Nothing slots leave no gap.
                ' Templates in list slots 0 and 3 land at 104 and 488.
                For i As Integer = 0 To FPList.Count - 1
                    If Not IsNothing(FPList(i)) Then
                        ' A short template is zero-padded to FingerSize by ReDim Preserve, and the
                        ' padded array replaces the list entry, so the caller's FPList changes. A
                        ' longer one contributes only its first FingerSize bytes to the copy
                        ' below.
                        If FPList(i).Length < FingerSize Then
                            FPTmp = FPList(i)
                            ReDim Preserve FPTmp(0 To FingerSize - 1)
                            FPList(i) = FPTmp
                        End If
                        StartIdx = 104 + Idx * FingerSize
                        SrcIdx = 0
                        Array.Copy(FPList(i), SrcIdx, _byteData, StartIdx, FingerSize)
                        Idx += 1
                    End If
                Next

            End If

            _byteData(_byteData.Length - 2) = GetCheckSum(_byteData)
            Return _byteData
        End Function

        ''' <summary>
        ''' Same frame as GetBytesDataWithEmployeeID except for bytes 76 to 80. The time zone ID
        ''' goes in 76, bytes 77 to 79 are zero, and the verify mode takes byte 80 in place of the
        ''' bypass level. The slot width is written through SetShortIntoBytes.
        ''' </summary>
        Friend Function GetBytesDataOfAC() As Byte()
            Dim _byteData As Byte()
            Dim FPAmount As Integer = 0
            If Not IsNothing(FPList) Then
                For i As Integer = 0 To FPList.Count - 1
                    If Not IsNothing(FPList(i)) Then FPAmount += 1
                Next
            End If
            _byteData = New Byte(105 + (FPAmount * FingerSize)) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            SetUIntegerIntoBytes(_byteData, 9, UserID)
            _byteData(13) = IIf(OverWrite, 1, 0)
            If String.IsNullOrEmpty(CardNo) Then CardNo = "0"
            SetDoubleIntoHexIntoBytes(_byteData, 14, 8, CardNo)
            SetStringIntoBytes(_byteData, 22, 10, EmployeeID)
            SetStringIntoBytes(_byteData, 32, 31, UserName)
            _byteData(63) = IIf(CheckExpire, 1, 0)
            _byteData(64) = ExpiredFrom.Year Mod 100
            _byteData(65) = ExpiredFrom.Month
            _byteData(66) = ExpiredFrom.Day
            _byteData(67) = ExpiredFrom.Hour
            _byteData(68) = ExpiredFrom.Minute
            _byteData(69) = ExpiredTo.Year Mod 100
            _byteData(70) = ExpiredTo.Month
            _byteData(71) = ExpiredTo.Day
            _byteData(72) = ExpiredTo.Hour
            _byteData(73) = ExpiredTo.Minute
            _byteData(74) = IIf(EnabledStatus, 1, 0)
            _byteData(75) = UserType
            ' TimeZoneID is an Integer narrowed to one byte and must lie in 0 to 255.
            _byteData(76) = TimeZoneID
            _byteData(77) = 0
            _byteData(78) = 0
            _byteData(79) = 0
            _byteData(80) = VerifyMode
            If String.IsNullOrEmpty(PersonalPassword) Then SetZeroIntoBytes(_byteData, 81, 8) Else SetAsciiIntoBytes(_byteData, 81, 8, PersonalPassword)
            SetZeroIntoBytes(_byteData, 89, 12)
            _byteData(101) = FPAmount


            If FPAmount > 0 Then
                SetShortIntoBytes(_byteData, 102, FingerSize)
                Dim Idx As Integer = 0
                Dim StartIdx As Integer
                Dim FPTmp As Byte()
                Dim SrcIdx As Integer

                For i As Integer = 0 To FPList.Count - 1
                    If Not IsNothing(FPList(i)) Then
                        If FPList(i).Length < FingerSize Then
                            FPTmp = FPList(i)
                            ReDim Preserve FPTmp(0 To FingerSize - 1)
                            FPList(i) = FPTmp
                        End If
                        StartIdx = 104 + Idx * FingerSize
                        SrcIdx = 0
                        Array.Copy(FPList(i), SrcIdx, _byteData, StartIdx, FingerSize)
                        Idx += 1
                    End If
                Next

            End If

            _byteData(_byteData.Length - 2) = GetCheckSum(_byteData)
            Return _byteData
        End Function


        ''' <summary>
        ''' Same layout again, but user type, groups and time zone are not sent. Bytes 75 to 79 are
        ''' zero and only the verify mode is written at 80.
        ''' </summary>
        Friend Function GetBytesDataOfTA() As Byte()
            Dim _byteData As Byte()
            Dim FPAmount As Integer = 0
            If Not IsNothing(FPList) Then
                For i As Integer = 0 To FPList.Count - 1
                    If Not IsNothing(FPList(i)) Then FPAmount += 1
                Next
            End If
            _byteData = New Byte(105 + (FPAmount * FingerSize)) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            SetUIntegerIntoBytes(_byteData, 9, UserID)
            _byteData(13) = IIf(OverWrite, 1, 0)
            If String.IsNullOrEmpty(CardNo) Then CardNo = "0"
            SetDoubleIntoHexIntoBytes(_byteData, 14, 8, CardNo)
            SetStringIntoBytes(_byteData, 22, 10, EmployeeID)
            SetStringIntoBytes(_byteData, 32, 31, UserName)
            _byteData(63) = IIf(CheckExpire, 1, 0)
            _byteData(64) = ExpiredFrom.Year Mod 100
            _byteData(65) = ExpiredFrom.Month
            _byteData(66) = ExpiredFrom.Day
            _byteData(67) = ExpiredFrom.Hour
            _byteData(68) = ExpiredFrom.Minute
            _byteData(69) = ExpiredTo.Year Mod 100
            _byteData(70) = ExpiredTo.Month
            _byteData(71) = ExpiredTo.Day
            _byteData(72) = ExpiredTo.Hour
            _byteData(73) = ExpiredTo.Minute
            _byteData(74) = IIf(EnabledStatus, 1, 0)
            _byteData(75) = 0
            _byteData(76) = 0
            _byteData(77) = 0
            _byteData(78) = 0
            _byteData(79) = 0
            _byteData(80) = VerifyMode
            If String.IsNullOrEmpty(PersonalPassword) Then SetZeroIntoBytes(_byteData, 81, 8) Else SetAsciiIntoBytes(_byteData, 81, 8, PersonalPassword)
            SetZeroIntoBytes(_byteData, 89, 12)
            _byteData(101) = FPAmount


            If FPAmount > 0 Then
                SetShortIntoBytes(_byteData, 102, FingerSize)
                Dim Idx As Integer = 0
                Dim StartIdx As Integer
                Dim FPTmp As Byte()
                Dim SrcIdx As Integer

                For i As Integer = 0 To FPList.Count - 1
                    If Not IsNothing(FPList(i)) Then
                        If FPList(i).Length < FingerSize Then
                            FPTmp = FPList(i)
                            ReDim Preserve FPTmp(0 To FingerSize - 1)
                            FPList(i) = FPTmp
                        End If
                        StartIdx = 104 + Idx * FingerSize
                        SrcIdx = 0
                        Array.Copy(FPList(i), SrcIdx, _byteData, StartIdx, FingerSize)
                        Idx += 1
                    End If
                Next

            End If

            _byteData(_byteData.Length - 2) = GetCheckSum(_byteData)
            Return _byteData
        End Function


        ''' <summary>
        ''' Each read rebuilds the 96-byte frame without fingerprints from the current field values.
        ''' The fingerprint frames come from the Friend builders instead.
        ''' </summary>
        Friend Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return GetByteData()
            End Get
        End Property

        ''' <summary>
        ''' Written at byte 8 of every frame this class builds.
        ''' </summary>
        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.RegisterModifyUserData
            End Get
        End Property
    End Class
End Namespace
