Imports Pool

''' <summary>
''' Pool's front ends to the devices and the mail server, each with its stand-in from stubs/
''' running on 127.0.0.1 where the settings point.
''' </summary>
Public Class PoolDeviceTests
    Implements IDisposable

    ''' <summary>
    ''' Each test class instance gets its own temporary folder with a fresh GUID in its name, so
    ''' runs do not share card, SMS or mail files. The constructor creates the folder and Dispose
    ''' removes it.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "PoolDeviceTests-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' This is the card file that the MifareReader StandIn serves. It does not exist until a test
    ''' writes a number into it with the "put" command.
    ''' </summary>
    Private ReadOnly Cards As String = IO.Path.Combine(Folder, "cards.txt")
    ''' <summary>
    ''' Msg receives the status or error text from each Pool call. It is passed as the assertion
    ''' message, so a failing call shows its reason.
    ''' </summary>
    Private Msg As String = Nothing

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes the card file and any sms-*.txt or .eml files that the
        ' StandIn processes wrote.
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' The card reader stand-in with no card file yet, and the settings pointing at it.
    ''' </summary>
    Private Function StartCardReader() As StandIn
        Dim Port As Integer = StandIn.FreePort
        ' MifareCenter finds the reader through the Devices/MifareReader setting, so this must be
        ' written before any MifareCenter call. Callers wrap the returned StandIn in Using so it
        ' stops at the end of the test.
        Func.WriteConfig("Devices/MifareReader", "127.0.0.1:" & Port)
        Return New StandIn("MifareReader", Port, Cards, "serve", Port.ToString)
    End Function

    <Fact>
    Public Sub CardReader_ReadsTheNumberOfTheCardPutOnIt()
        Using StartCardReader()
            Dim No As String = Nothing
            ' No card has been put yet, so ReadCardNo returns False and sets the no-card message.
            ' This checks the empty reader before the normal case.
            Assert.False(MifareCenter.ReadCardNo(No, Msg))
            Assert.Equal("读卡器: 读卡器上没有卡", Msg)
            StandIn.Run("MifareReader", Cards, "put", "4294967295")
            Assert.True(MifareCenter.ReadCardNo(No, Msg), Msg)
            ' 4294967295 is the largest 32-bit unsigned value, so the card number must come back
            ' in full as text.
            Assert.Equal("4294967295", No)
        End Using
    End Sub

    <Fact>
    Public Sub TempCarCard_IssuedIsReadBackWithItsInTime_AndOnlyThatCardIsMarkedPaid()
        Using StartCardReader()
            StandIn.Run("MifareReader", Cards, "put", "12345")
            ' Issued is taken one second early because the stored in-time is cut to whole seconds
            ' and can fall just before Now.
            Dim Issued As Date = Now.AddSeconds(-1) ' the card keeps whole seconds
            Assert.True(MifareCenter.SetTempCarIn(Msg), Msg)
            Dim Car As Mifare.TempCar = Nothing
            Assert.True(MifareCenter.ReadTempCarOut(Car, Msg), Msg)
            Assert.Equal("12345", Car.CardNo)
            Assert.InRange(Car.InTime, Issued, Now)

            StandIn.Run("MifareReader", Cards, "put", "999")
            ' Car still holds card 12345, so writing it back while card 999 is on the reader must
            ' return False.
            Assert.False(MifareCenter.WriteBackTempCarOut(Car, Msg))
            StandIn.Run("MifareReader", Cards, "put", "12345")
            Assert.True(MifareCenter.WriteBackTempCarOut(Car, Msg), Msg)
            ' After the write-back, reading card 12345 again fails with the already-paid message,
            ' so the paid mark is stored on the card itself.
            Assert.False(MifareCenter.ReadTempCarOut(Car, Msg))
            Assert.Equal("此卡已缴费", Msg)
        End Using
    End Sub

    <Fact>
    Public Sub LiftCard_WrittenIsReadBackWithTheSameFloors()
        Using StartCardReader()
            StandIn.Run("MifareReader", Cards, "put", "777")
            Dim Floors(127) As Byte
            ' One byte per floor, 128 in all. The first, tenth and last entries are set, so an
            ' offset error at either end shows up.
            Floors(0) = 1 : Floors(9) = 1 : Floors(127) = 1
            Dim Written As New Mifare.FloorAccession With {.UserID = 95000, .CardNo = "3000000001", .CheckExpire = True, .CardExpireFrom = #1/1/2024#,
                .CardExpireDate = #12/31/2030#, .CardState = 1, .PersonalPassword = "123456", .FloorData = Floors}
            Assert.True(MifareCenter.Write_Floor(Written, Msg), Msg)
            Dim Read As New Mifare.FloorAccession
            Assert.True(MifareCenter.Read_Floor(Read, Msg), Msg)
            Assert.Equal(Floors, Read.FloorData)
            ' All scalar fields are compared in one assert. 95000UI is needed because Object
            ' equality fails between an Integer and a UInteger UserID.
            Assert.Equal(New Object() {95000UI, "3000000001", True, #1/1/2024#, #12/31/2030#, 1, "123456"},
                         New Object() {Read.UserID, Read.CardNo, Read.CheckExpire, Read.CardExpireFrom, Read.CardExpireDate, Read.CardState, Read.PersonalPassword})
        End Using
    End Sub

    <Fact>
    Public Sub Sms_ReachesTheModemWithNumberAndText_ALongTextInParts()
        Dim Port As Integer = StandIn.FreePort
        ' The modem is found by COM number: SMS/COMPort 3 in the setting leads to the Devices/COM3
        ' entry, which points at the StandIn's port.
        Func.WriteConfig("Devices/COM3", "127.0.0.1:" & Port)
        Dim Setting As New XMLFunc(String.Empty)
        Setting.WriteConfig("SMS/COMPort", "3")
        SMSCenter.ApplySetting(Setting)
        ' The prefix has 5 characters, so LongText has 75: it must go out as one 70-character part
        ' and one 5-character part.
        Dim LongText As String = "欠费通知:" & New String("费"c, 70)
        Using New StandIn("SmsModem", Port, Port.ToString, Folder)
            Assert.True(SMSCenter.Send("13800138000", "事件:进门,姓名:张三", Msg), Msg)
            Assert.True(SMSCenter.Send(New List(Of String) From {"13900000001", "13900000002"}, LongText, Msg), Msg)
        End Using
        ' Sorting by file name gives the order the modem received the messages. Each file holds
        ' the number, a LF, then the text.
        Dim Sent As String() = IO.Directory.GetFiles(Folder, "sms-*.txt").OrderBy(Function(f) f).Select(AddressOf IO.File.ReadAllText).ToArray
        ' The short text arrives as one message. The long text arrives as two parts for each
        ' number in list order, so each recipient gets both parts before the next recipient
        ' starts.
        Assert.Equal({"13800138000" & vbLf & "事件:进门,姓名:张三",
                      "13900000001" & vbLf & LongText.Substring(0, 70), "13900000001" & vbLf & LongText.Substring(70),
                      "13900000002" & vbLf & LongText.Substring(0, 70), "13900000002" & vbLf & LongText.Substring(70)}, Sent)
    End Sub

    <Fact>
    Public Sub Mail_ReachesTheServerWithAddressAndText()
        Dim Port As Integer = StandIn.FreePort
        MailCenter.ApplySetting(MailSetting(Port))
        Using New StandIn("MailServer", Port, Port.ToString, Folder)
            Assert.True(MailCenter.Send("owner@example.com", "事件:进门,姓名:张三", Msg), Msg)
        End Using
        ' Splitting at the first blank line separates the headers from the body. The limit of 2
        ' keeps any later blank lines inside the body.
        Dim Mail As String() = IO.File.ReadAllText(IO.Path.Combine(Folder, "mail-0001.eml")).Split({vbCrLf & vbCrLf}, 2, StringSplitOptions.None)
        ' (?m) lets ^ and $ match on each line, and \r? accepts CRLF line endings.
        Assert.Matches("(?m)^To: owner@example.com\r?$", Mail(0))
        Assert.Matches("(?m)^Content-Transfer-Encoding: base64\r?$", Mail(0))
        ' The body is Base64 of the UTF-8 text, so the Chinese text must survive decoding
        ' unchanged.
        Assert.Equal("事件:进门,姓名:张三", Text.Encoding.UTF8.GetString(Convert.FromBase64String(Mail(1))))
    End Sub

    <Fact>
    Public Sub Send_WithTheStandInDown_ReturnsFalseWithTheErrorText()
        Dim Port As Integer = StandIn.FreePort
        Func.WriteConfig("Devices/COM4", "127.0.0.1:" & Port)
        Dim Setting As New XMLFunc(String.Empty)
        Setting.WriteConfig("SMS/COMPort", "4")
        SMSCenter.ApplySetting(Setting)
        ' No StandIn is listening on Port, so the connection fails. Send returns False instead of
        ' throwing, and Msg names COM4 and the address before the exception text.
        Assert.False(SMSCenter.Send("13800138000", "测试", Msg))
        Assert.StartsWith("短信猫(COM4)连接失败(127.0.0.1:" & Port & "): ", Msg)

        ' Msg is cleared so the next check proves that MailCenter set it, rather than seeing
        ' leftover SMS text.
        Msg = Nothing
        MailCenter.ApplySetting(MailSetting(Port))
        Assert.False(MailCenter.Send("owner@example.com", "测试", Msg))
        Assert.False(String.IsNullOrEmpty(Msg))
    End Sub

    ''' <summary>
    ''' The EmailNotify record as frm_Email keeps it, for the SMTP server on Port.
    ''' </summary>
    Private Function MailSetting(ByVal Port As Integer) As XMLFunc
        ' XMLFunc takes XML text. Starting from an empty string, only the three nodes written
        ' below are set.
        Dim Setting As New XMLFunc(String.Empty)
        Setting.WriteConfig("Email/SmtpServer", "127.0.0.1")
        Setting.WriteConfig("Email/SmtpPort", Port.ToString)
        Setting.WriteConfig("Email/From", "estate@example.com")
        Return Setting
    End Function
End Class
