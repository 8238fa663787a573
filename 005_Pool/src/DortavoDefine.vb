''' <summary>
''' Texts of the codes in a door log. The code sets are TaldaLia's (Define), whose functions are
''' Friend there. A code not listed gives "Code:" and its hex digits.
''' </summary>
Public Class DortavoDefine
    ''' <summary>
    ''' Keys put the state in the high hex digit (0 normal, 1 lock release time zone, 2 bypass on, 3
    ''' bypass off) and the direction in the low one (1 in, 2 out), as the texts show. A key such as
    ''' &amp;H13 is not listed, so it reads "Code:13".
    ''' </summary>
    Private Shared ReadOnly InOutIndication As New Dictionary(Of Integer, String) From {
        {&H0, "None"},
        {&H1, "Access IN during Normal State"},
        {&H2, "Access OUT during Normal State"},
        {&H10, "None during Lock Release Time zone"},
        {&H11, "Access IN during Lock Release Time zone (Normal State)"},
        {&H12, "Access OUT during Lock Release Time zone (Normal State)"},
        {&H21, "Access IN during Bypass ON"},
        {&H22, "Access OUT during Bypass ON"},
        {&H31, "Access IN during Bypass OFF"},
        {&H32, "Access OUT during Bypass OFF"}}

    ''' <summary>
    ''' Lookup is by exact key, not by bits. 5 is listed as card plus personal password (1 + 4), but
    ''' 3 is not, so GetVerificationSourceString(3) gives "Code:3".
    ''' </summary>
    Private Shared ReadOnly VerificationSource As New Dictionary(Of Integer, String) From {
        {&H0, "None"},
        {&H1, "Card"},
        {&H2, "Common Password"},
        {&H4, "Personal Password"},
        {&H5, "Card + Personal Password"},
        {&H8, "Admin Password"},
        {&H9, "Card + Admin Password"}}

    ''' <summary>
    ''' Keys are not contiguous: after &amp;H33 come &amp;H38, &amp;H39, &amp;H3B, &amp;H3C and
    ''' &amp;H40. A code in a gap, such as &amp;H34, falls to the default text.
    ''' </summary>
    Private Shared ReadOnly EventAlarmCode As New Dictionary(Of Integer, String) From {
        {&H0, "None"},
        {&H1, "Door open too long"},
        {&H2, "Door closed after alert"},
        {&H3, "Force Open"},
        {&H4, "Force Close"},
        {&H5, "Back to Normal"},
        {&H6, "Unauthorized User"},
        {&H7, "Unregistered User"},
        {&H8, "Deactivated User"},
        {&H9, "Expired User"},
        {&HA, "Anti Pass Back Violation"},
        {&HB, "Not Allowed Door"},
        {&HC, "Door Intruded"},
        {&HD, "Multi-Badge Violation"},
        {&HE, "Tamper Switch Breakdown"},
        {&HF, "Exit Button Pressed"},
        {&H10, "Door Normal Closed"},
        {&H11, "Duress Alarm On"},
        {&H12, "Fire Alarm On"},
        {&H13, "Defense On"},
        {&H14, "Defense Off"},
        {&H15, "Tamper Switch Closed"},
        {&H16, "Time Zone Violation"},
        {&H17, "Lock Forced Release Time Start"},
        {&H18, "Lock Forced Release Time End"},
        {&H19, "System Warm Start"},
        {&H1A, "System Cold Start"},
        {&H1B, "Using Battery Power"},
        {&H1C, "Using Normal Power"},
        {&H1D, "BF50 On"},
        {&H1E, "BF50 Off"},
        {&H1F, "Door Sensor short circuit"},
        {&H20, "Door Sensor open circuit"},
        {&H21, "Invalid Password"},
        {&H22, "Interlock Violation"},
        {&H23, "Emergency Open"},
        {&H24, "Emergency Close"},
        {&H25, "Fire Alarm Detection Enabled"},
        {&H26, "Fire Alarm Detection Disabled"},
        {&H27, "Door Normal Opened"},
        {&H28, "Turn Off Alarm Trigger Manually"},
        {&H29, "Turn Off Alarm Trigger Automatically"},
        {&H2A, "IP Conflict"},
        {&H2B, "Keypad is locked due to password error try"},
        {&H2C, "Keypad recover"},
        {&H2D, "Webpass Off Line"},
        {&H2E, "Webpass On Line"},
        {&H2F, "Pulse Open Door"},
        {&H30, "Exit Button Short"},
        {&H31, "Exit Button Open"},
        {&H32, "Fire Button Short"},
        {&H33, "Fire Button Open"},
        {&H38, "Degrade All Pass"},
        {&H39, "Degrade FC Pass"},
        {&H3B, "DORTAVO Fast Reg"},
        {&H3C, "Fire Alarm Off"},
        {&H40, "Degrade REG Pass"}}

    ''' <summary>
    ''' All three public lookups share this. An unlisted code is never an error, only a fallback
    ''' text.
    ''' </summary>
    Private Shared Function GetString(ByVal Table As Dictionary(Of Integer, String), ByVal intN As Integer) As String
        If Table.ContainsKey(intN) Then Return Table(intN)
        ' Hex gives upper-case digits with no prefix or padding, so 52 gives "Code:34". A negative
        ' code gives its 32-bit two's complement, so -1 gives "Code:FFFFFFFF".
        Return "Code:" & Hex(intN)
    End Function

    Public Shared Function GetInOutIndicationString(ByVal intN As Integer) As String
        Return GetString(InOutIndication, intN)
    End Function

    Public Shared Function GetVerificationSourceString(ByVal intN As Integer) As String
        Return GetString(VerificationSource, intN)
    End Function

    Public Shared Function GetEventAlarmCodeString(ByVal intN As Integer) As String
        Return GetString(EventAlarmCode, intN)
    End Function

    ''' <summary>
    ''' One row per known event code: ID and its text Note.
    ''' </summary>
    Public Shared ReadOnly Property EventAlarmCodeIDStringTable As DataTable
        Get
            ' A new table is built on each read, so a caller may change or bind it without
            ' touching the dictionary or another caller's copy.
            Dim Tbl As New DataTable
            Tbl.Columns.Add("ID", GetType(Integer))
            Tbl.Columns.Add("Note", GetType(String))
            ' There is one row per dictionary entry, so the rows hold exactly the codes that
            ' GetEventAlarmCodeString knows by name.
            For Each Kv As KeyValuePair(Of Integer, String) In EventAlarmCode
                Tbl.Rows.Add(Kv.Key, Kv.Value)
            Next
            Return Tbl
        End Get
    End Property
End Class
