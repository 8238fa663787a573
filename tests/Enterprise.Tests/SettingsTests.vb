Imports Pool
Imports Solledex
Imports Solledex.DBData

''' <summary>
''' Jobs 53-56, 60, 61, 63, 64 and 74-77 (specs/solledex.md §1): the settings dialogs, the help
''' menu's registration jobs behind the closed trial gate, and the background jobs they feed, with the
''' SMS modem, mail server and terminal stand-ins. Every message box the forms show is answered (Boxes).
''' </summary>
<Collection("SqlServer")>
Public Class SettingsTests
    Implements IDisposable

    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "SettingsTests-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Boxes As New Dialogs()

    Public Sub New()
        Gate.LogOn()
        IO.Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Dispose()
        ' Other tests start from an empty sysPara and the seeded entrance names, as a first start does.
        DBCommon.ExecuteNonQuery("delete from sysPara update sysblue set SName=N'入口1' where stype=0 and [NO]=1")
        IO.Directory.Delete(Folder, True)
    End Sub

#Region "Driving the forms"
    ''' <summary>
    ''' Shows the tab page that holds the control, as the user does before pressing its buttons.
    ''' </summary>
    Private Shared Sub ShowTab(ByVal Frm As Form, ByVal Page As String)
        Dim P As TabPage = Find(Of TabPage)(Frm, Page)
        CType(P.Parent, TabControl).SelectedTab = P
    End Sub

#End Region

    ' Job 53 (frm_CapImageSetting): the size limit and the months are saved and the new limit is in force
    ' at once; a month out of range is refused and changes nothing.
    <Fact>
    Public Sub Job53_CapturedImageSetting_SavedAndInForce()
        Try
            Using F As New frm_CapImageSetting
                F.Show()
                SetText(F, "txtSize", "20")
                SetText(F, "txtMonth", "3")
                Click(F, "btnOK")
            End Using
            Assert.Equal({20, 3}, {frm_CapImageSetting.GetMaxSize, frm_CapImageSetting.GetDeleteMonth})
            Assert.True(Tools.IsImageTooLarge(New Byte(20 * 1024) {}, False))
            Using F As New frm_CapImageSetting
                F.Show()
                Assert.Equal("3", Find(Of TextBox)(F, "txtMonth").Text)
                SetText(F, "txtMonth", "30")
                Click(F, "btnOK")
                Assert.True(WaitUntil(Function() Boxes.Messages.Contains("请输入1至24之间的整数!")))
            End Using
            Assert.Equal(3, frm_CapImageSetting.GetDeleteMonth)
        Finally
            Func.WriteConfig("CapturedImage/MaxSize", "")
            Tools.UpdateImageSize()
        End Try
    End Sub

    ' Job 61 (frm_Option): the options are written where MainForm, the listeners and the logon read them and
    ' shown again; a port out of range is refused and changes nothing.
    <Fact>
    Public Sub Job61_Options_SavedAndReadBack()
        Dim Nodes As String() = {"Option/dtgl", "Option/fkgl", "Option/ssjk", "Option/ListenPort", "Option/ClientPortSDK", "Option/ListenIPMode", "Option/ListenIP", "Option/ThreadAmount", "Lift/Option/EnableGroundFloor"}
        Try
            Using F As New frm_Option
                F.Show()
                Find(Of CheckBox)(F, "chkDtgl").Checked = True
                Find(Of CheckBox)(F, "chkEnableGroundFloor").Checked = True
                Find(Of CheckBox)(F, "chkListenIPMode").Checked = True
                SetText(F, "txtListenIP", "127.0.0.1")
                SetText(F, "txtListenPort", "2100")
                SetText(F, "txtThreadAmount", "8")
                Click(F, "btnOK")
            End Using
            Assert.Equal({"1", "0", "0", "2100", "2001", "1", "127.0.0.1", "8", "1"}, Nodes.Select(AddressOf Func.GetNodeValue))
            Using F As New frm_Option
                F.Show()
                Assert.Equal({"2100", "8"}, {Find(Of TextBox)(F, "txtListenPort").Text, Find(Of TextBox)(F, "txtThreadAmount").Text})
                Assert.True(Find(Of CheckBox)(F, "chkDtgl").Checked And Find(Of TextBox)(F, "txtListenIP").Enabled)
                SetText(F, "txtListenPort", "70000")
                Click(F, "btnOK")
                Assert.True(WaitUntil(Function() Boxes.Messages.Contains("请输入1至65535之间的整数!")))
            End Using
            Assert.Equal("2100", Func.GetNodeValue("Option/ListenPort"))
        Finally
            For Each Node As String In Nodes
                Func.WriteConfig(Node, "")
            Next
        End Try
    End Sub

    ' Job 60 (frm_Sync): the clock mode with its times saved, read back by AutoSyncPersonControl's
    ' GetAutoSyncSetting and shown again; the interval mode keeps minutes.
    <Fact>
    Public Sub Job60_SyncSetting_SavedAndReadBack()
        Using F As New frm_Sync
            F.Show()
            Find(Of CheckBox)(F, "chkIsEnabled").Checked = True
            Find(Of RadioButton)(F, "radClock").Checked = True
            For Each t As Date In {#8:30:00 AM#, #8:30:00 AM#, #9:45:00 PM#}
                Find(Of DateTimePicker)(F, "dtpTime").Value = Today.Add(t.TimeOfDay)
                Click(F, "btnAddTime")
            Next
            Click(F, "btn_OK")
        End Using
        Dim En As PersonAutoSyncSetting = frm_Sync.GetAutoSyncSetting
        Assert.True(En.IsEnabled)
        Assert.Equal(PersonAutoSyncSetting.CheckMode.CLOCK, En.Mode)
        Assert.Equal({"08:30", "21:45"}, En.TimeList.Select(Function(d) d.ToString("HH:mm")))
        Using F As New frm_Sync
            F.Show()
            Assert.Equal(2, Find(Of ListBox)(F, "lstTime").Items.Count)
            Find(Of RadioButton)(F, "radInterval").Checked = True
            SetText(F, "txtInterval", "5")
            Find(Of CheckBox)(F, "chkIsEnabled").Checked = False
            Click(F, "btn_OK")
        End Using
        En = frm_Sync.GetAutoSyncSetting
        Assert.Equal({False, True}, {En.IsEnabled, En.Mode = PersonAutoSyncSetting.CheckMode.INTERVAL})
        Assert.Equal(5, En.Interval)
    End Sub

    ' Job 64 (frm_Reg) behind the gate: with the key redacted no code decrypts, so every code is refused,
    ' nothing is stored and the trial stays on.
    <Fact>
    Public Sub Job64_Register_EveryCodeRefused_TrialStaysOn()
        Using F As New frm_Reg
            F.Show()
            Assert.Equal(Solledex.Para.GetDiskSerialNo, Find(Of TextBox)(F, "tbxHard").Text)
            SetText(F, "txtCode", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("<lists><ApplyCode>" & Solledex.Para.GetDiskSerialNo & "</ApplyCode></lists>")))
            Click(F, "btnReg")
            Assert.True(WaitUntil(Function() Boxes.Messages.Contains("无法识别的注册码")))
            Assert.True(F.Visible)
        End Using
        Assert.True(Law.IsInTrial)
        Assert.Equal(0, CInt(DBCommon.ExecuteScalar("select count(*) from sysPara")))
    End Sub

    ' Job 74 (TrialCheckControl) behind the gate: with no elapsed time stored the check passes without
    ' reaching End; adding the half hour cannot encrypt the trial record, so nothing is written.
    <Fact>
    Public Sub Job74_TrialCheck_RunsButWritesNothing()
        ' Either stored value would make the check decrypt, fail and end the program.
        Assert.Equal(String.Empty, Func.GetNodeValue("Application/TagUT"))
        Assert.Equal(0, CInt(DBCommon.ExecuteScalar("select count(*) from sysPara where Flag=1")))
        Using C As New TrialCheckControl
            C.DoUpdate()
        End Using
        Assert.Equal(String.Empty, Func.GetNodeValue("Application/TagUT"))
        Assert.Equal(0, CInt(DBCommon.ExecuteScalar("select count(*) from sysPara")))
    End Sub

    ' Job 63 (frm_SendRegApply): a wrong check code sends nothing; the request reaches the mailbox in the
    ' settings through the mail server with the company and this machine's apply code.
    <Fact>
    Public Sub Job63_SendRegApply_MailsTheRequest()
        Dim Port As Integer = StandIn.FreePort
        Dim Setting As New XMLFunc(String.Empty)
        Setting.WriteConfig("Email/SmtpServer", "127.0.0.1")
        Setting.WriteConfig("Email/SmtpPort", Port.ToString)
        Setting.WriteConfig("Email/From", "estate@example.com")
        MailCenter.ApplySetting(Setting)
        Func.WriteConfig("Register/Mailbox", "register@example.com")
        Using Server As New StandIn("MailServer", Port, Port.ToString, Folder), F As New frm_SendRegApply
            F.Show()
            SetText(F, "txtCompanyName", "花园物业")
            SetText(F, "txtUser", "张三")
            SetText(F, "txtPhone", "13800000000")
            SetText(F, "txtAddress", "花园路1号")
            SetText(F, "txtCode", "0")
            Click(F, "btnSend")
            Assert.True(WaitUntil(Function() Boxes.Messages.Contains("验证码错误")))
            SetText(F, "txtCode", Find(Of Label)(F, "lblCode").Text)
            Click(F, "btnSend")
            Assert.True(WaitUntil(Function() Boxes.Messages.Contains("发送成功")))
        End Using
        Dim Mail As String() = IO.File.ReadAllText(Assert.Single(IO.Directory.GetFiles(Folder, "*.eml"))).Split({vbCrLf & vbCrLf}, 2, StringSplitOptions.None)
        Assert.Matches("(?m)^To: register@example.com\r?$", Mail(0))
        Dim Body As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Mail(1)))
        Assert.Contains("公司名称:花园物业<br />", Body)
        Assert.Contains("注册申请码:" & Solledex.Para.GetDiskSerialNo & "<br />", Body)
    End Sub

    ''' <summary>
    ''' Closes the batch send's window once every message went, as the user would.
    ''' </summary>
    Private Shared Function BatchSent() As Boolean
        Dim S As frmSendSMS = Application.OpenForms.OfType(Of frmSendSMS).SingleOrDefault
        If S Is Nothing OrElse S.Text <> "执行完成" Then Return False
        S.Close()
        Return True
    End Function

    Private Sub SaveSmsSetting(ByVal Setup As Action(Of frm_SMS))
        Boxes.Messages.Clear()
        Using F As New frm_SMS
            F.Show()
            Setup(F)
            Assert.Empty(Boxes.Messages)
            Click(F, "btnSave")
            Assert.Equal({"保存成功"}, Boxes.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' frm_Email saved with the mail server on 127.0.0.1:Port, then as Setup sets it.
    ''' </summary>
    Private Sub SaveMailSetting(ByVal Port As Integer, Optional ByVal Setup As Action(Of frm_Email) = Nothing)
        Boxes.Messages.Clear()
        Using F As New frm_Email
            F.Show()
            SetText(F, "txtSmtpServer", "127.0.0.1")
            SetText(F, "txtSmtpPort", Port.ToString)
            SetText(F, "txtPassword", "secret")
            SetText(F, "txtFrom", "estate@example.com")
            If Setup IsNot Nothing Then Setup(F)
            Assert.Empty(Boxes.Messages)
            Click(F, "btnSave")
            Assert.Equal({"保存成功"}, Boxes.Messages)
        End Using
    End Sub

    Private Function Mails() As IEnumerable(Of String())
        Return IO.Directory.GetFiles(Folder, "*.eml").Select(Function(f) IO.File.ReadAllText(f).Split({vbCrLf & vbCrLf}, 2, StringSplitOptions.None))
    End Function

    ' Job 54 (frm_SMS): the modem's port saved, in force at once and shown again; a batch message to a
    ' number typed in reaches the modem stand-in and is logged.
    <Fact>
    Public Sub Job54_SmsSetting_SavedAndBatchSentToTheModem()
        Dim Port As Integer = StandIn.FreePort
        Func.WriteConfig("Devices/COM7", "127.0.0.1:" & Port)
        SaveSmsSetting(Sub(F) Find(Of ComboBox)(F, "cmbCOMPort").SelectedIndex = 6)
        Assert.Equal(7, SMSCenter.ComPort)
        Using Modem As New StandIn("SmsModem", Port, Port.ToString, Folder), F As New frm_SMS
            F.Show()
            Assert.Equal("COM7", Find(Of ComboBox)(F, "cmbCOMPort").Text)
            ShowTab(F, "TabTr3")
            SetText(F, "txtSMSMessage", "明日停水")
            SetText(F, "txtPhoneNumberManaul", "13800000001")
            Click(F, "btnAddPhoneManual")
            Click(F, "btnSendSMS")
            Assert.True(WaitUntil(AddressOf BatchSent))
        End Using
        Assert.Equal("13800000001" & vbLf & "明日停水", IO.File.ReadAllText(Assert.Single(IO.Directory.GetFiles(Folder, "sms-*.txt"))))
        Assert.Equal(1, CInt(DBCommon.ExecuteScalar("select count(*) from SMSLog where LogType=0 and IsSuccess=1 and Phone='13800000001'")))
    End Sub

    ' Job 55 (frm_Email): the server and account saved where Pool's MailCenter reads them (the password
    ' encrypted); a setting changed and saved again is the one in force, so a batch mail to an address
    ' typed in reaches the mail server and is logged.
    <Fact>
    Public Sub Job55_MailSetting_SavedChangedAndBatchSent()
        Dim Port As Integer = StandIn.FreePort
        SaveMailSetting(Port + 1)
        SaveMailSetting(Port)
        Dim Stored As New XMLFunc(Tools.GetStringFromBytes(DBStore.GetOneSysPara(Solledex.Para.SysParaType.EmailNotify).Data))
        Assert.Equal(Port.ToString, Stored.GetNodeValue("Email/SmtpPort"))
        Assert.NotEqual("secret", Stored.GetNodeValue("Email/Password"))
        Assert.Equal("secret", Encrypt.DeEncryptString(Stored.GetNodeValue("Email/Password")))
        Using Server As New StandIn("MailServer", Port, Port.ToString, Folder), F As New frm_Email
            F.Show()
            Assert.Equal(Port.ToString, Find(Of TextBox)(F, "txtSmtpPort").Text)
            ShowTab(F, "TabTr3")
            SetText(F, "txtMessage", "明日停水")
            SetText(F, "txtAddressManual", "owner@example.com")
            Click(F, "btnAddAddressManual")
            Click(F, "btnSend")
            Assert.True(WaitUntil(AddressOf BatchSent))
        End Using
        Dim Mail As String() = Assert.Single(Mails)
        Assert.Matches("(?m)^To: owner@example.com\r?$", Mail(0))
        Assert.Equal("明日停水", Text.Encoding.UTF8.GetString(Convert.FromBase64String(Mail(1))))
        Assert.Equal(1, CInt(DBCommon.ExecuteScalar("select count(*) from SMSLog where LogType=1 and IsSuccess=1 and Phone='owner@example.com'")))
    End Sub

    ' Job 76 (AutoSMSControl(Email), one of MainForm's background jobs): at the minute set in frm_Email the
    ' owing check mails the notice to a house whose fee has run out, and logs it, though 邮件通知 mailed a
    ' house whose Did is that house's ID just before (2-201 in department 2, then 2-202 with House.ID 2);
    ' at the next set minute, with no house owing, a car place owing is mailed. A house with no address
    ' is logged as such and the others are still mailed.
    <Fact>
    Public Sub Job76_AutoEmail_OwingNoticeMailedAtTheSetMinute()
        Dim HouseID As ULong = AddHouse(Solledex.Para.TypeOfDepartment.Owner, "欠费小区", "9-901")
        DBCommon.ExecuteNonQuery("update House set Email=N'owing@example.com' where ID=" & HouseID)
        ' The batch mails the first house of that Did, which may be another test's: each gets an address.
        DBStore.AddHouse(New House With {.HouseNo = "9-902", .Department = HouseID.ToString, .Email = "batch@example.com"})
        DBCommon.ExecuteNonQuery("update House set Email=N'batch@example.com' where Department=N'" & HouseID & "'")
        ' Listed first, a house with no department or address stored is logged as having no address.
        Dim NoMail As ULong = HouseID + 100000UL
        DBCommon.ExecuteNonQuery("insert into House(HNo,Department,DepType) values(N'9-903',N'" & NoMail & "',0)")
        ' The timer first ticks a minute after the start, in the minute after this one.
        If Now.Second >= 45 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        Dim SendAt As Date = Now.AddMinutes(1)
        Dim Port As Integer = StandIn.FreePort
        SaveMailSetting(Port, Sub(F)
                                  Find(Of CheckBox)(F, "chkIsEnabled").Checked = True
                                  Find(Of CheckBox)(F, "chkEnableOweFee").Checked = True
                                  SetText(F, "txtOweFeeMessage", "物业费已到期")
                                  Find(Of DateTimePicker)(F, "dtpZQ1").Value = SendAt
                              End Sub)
        Using Server As New StandIn("MailServer", Port, Port.ToString, Folder), Host As New Form
            Dim Batch As New frmSendSMS("明日停水", SMSLog.TypeOfLog.Email) With {.OwnerList = New List(Of ULong) From {NoMail, HouseID}}
            Batch.Show()
            Assert.True(WaitUntil(AddressOf BatchSent))
            Host.Controls.Add(New AutoSMSControl(SMSLog.TypeOfLog.Email))
            Host.Show()
            Try
                Assert.True(WaitUntil(AddressOf BatchSent, 100))
                ' Every house told, none owes: a car place with no fee paid is still mailed at the next set minute.
                For Each Row As DataRow In DBCommon.GetDatatable("select ID from House").Rows
                    DBStore.WriteEmailLog(New SMSLog With {.PersonID = CULng(Row("ID")), .IsSuccess = True})
                Next
                DBStore.AddCarPlace(New CarPlace With {.PlaceNo = "P-76", .CarUserEmail = "car@example.com"})
                SaveMailSetting(Port, Sub(F) Find(Of DateTimePicker)(F, "dtpZQ1").Value = Now.AddMinutes(1))
                Assert.True(WaitUntil(AddressOf BatchSent, 100))
            Finally
                SaveMailSetting(Port) ' off: the control stops its timers
            End Try
        End Using
        Dim Mail As String() = Mails.Single(Function(m) m(0).Contains("To: owing@example.com"))
        Assert.Equal("物业费已到期", Text.Encoding.UTF8.GetString(Convert.FromBase64String(Mail(1))))
        Assert.Equal("自动欠费发送", DBCommon.ExecuteScalar("select SendReason from SMSLog where LogType=1 and IsSuccess=1 and DepType=0 and PersonID=" & HouseID))
        Assert.Single(Mails, Function(m) m(0).Contains("To: car@example.com"))
        Assert.Equal("未设置邮件地址", DBCommon.ExecuteScalar("select top 1 Note from SMSLog where PersonID=(select ID from House where HNo=N'9-903')"))
    End Sub

    ' Job 75 (AutoSMSControl(SMS)): a terminal's real-time log of an event chosen in frm_SMS sends the
    ' notice to the number set there through the modem.
    <Fact>
    Public Sub Job75_AutoSms_RealtimeEventNoticeReachesTheModem()
        Dim Port As Integer = StandIn.FreePort
        Func.WriteConfig("Devices/COM8", "127.0.0.1:" & Port)
        SaveSmsSetting(Sub(F)
                           Find(Of CheckBox)(F, "chkIsSMSEnabled").Checked = True
                           Find(Of ComboBox)(F, "cmbCOMPort").SelectedIndex = 7
                           ShowTab(F, "TabTr1")
                           Dim Events As CheckedListBox = Find(Of CheckedListBox)(F, "clb1")
                           Events.SetItemChecked(Events.Items.Cast(Of String).ToList.FindIndex(Function(i) i.StartsWith("6:")), True)
                           SetText(F, "txtPhone", "13900000009")
                           Click(F, "btnAddPhone")
                       End Sub)
        Using Modem As New StandIn("SmsModem", Port, Port.ToString, Folder), Host As New Form
            Host.Controls.Add(New AutoSMSControl(SMSLog.TypeOfLog.SMS))
            Host.Show()
            Try
                Using Online As New OnlineTerminal
                    Online.T.Tell("log 1 2 6 1001 12345678")
                    Assert.True(WaitUntil(Function() IO.Directory.GetFiles(Folder, "sms-*.txt").Length > 0))
                End Using
            Finally
                SaveSmsSetting(Sub(F) Find(Of CheckBox)(F, "chkIsSMSEnabled").Checked = False) ' off: the control lets go of the event
            End Try
        End Using
        Assert.StartsWith("13900000009" & vbLf & "事件:Unauthorized User,", IO.File.ReadAllText(IO.Directory.GetFiles(Folder, "sms-*.txt").Min))
    End Sub

    ' Job 77 (AutoSyncPersonControl): 立即同步 in frm_Sync runs the sync, which uploads every active person
    ' to the online terminal; the terminal then holds the person.
    <Fact>
    Public Sub Job77_AutoSync_ActivePersonRegisteredOnTheTerminal()
        DBStore.AddOwner(New Owner With {.UserID = 7701, .UserName = "王五", .CardNo = "", .PersonalPassword = "", .DepType = Solledex.Para.TypeOfPerson.House, .CardState = 1,
                                         .CardExpireFrom = Today, .CardExpireDate = Today.AddYears(1)})
        ' The forms store a person's empty texts as ""; persons other tests put in through the store may hold
        ' NULL there, which the sync cannot send.
        DBCommon.ExecuteNonQuery("update Persons set CardNo='' where CardNo is null update Persons set PersonalPassword='' where PersonalPassword is null")
        Using Host As New Form, F As New frm_Sync
            Host.Controls.Add(New AutoSyncPersonControl)
            Host.Show()
            Using Online As New OnlineTerminal
                F.Show()
                Click(F, "btnExecuteNow")
                Dim Read As TaldaLia.Service.ExecuteArgz = Nothing
                Assert.True(WaitUntil(Function()
                                          Read = New TaldaLia.Service.Actor(New TaldaLia.Service.ExecuteArgz(Online.T.Channel, New TaldaLia.Request.GetUserDataRequest(1, 7701))).SendAndReceive()
                                          Return Read.IsCompleted
                                      End Function, 60))
                Assert.Equal("王五", CType(Read.CallbackEntity, TaldaLia.Entity.GetUserDataEntity).UserName)
                ' The run's window closes once every upload is answered; the terminal stays until then.
                Assert.True(WaitUntil(Function() Not AutoSyncPersonControl.IsRunning, 60))
            End Using
        End Using
    End Sub

    ' Job 56 (frm_SysPara): the card types saved on the sysPara rows and shown again, a Bluetooth entrance
    ' renamed through frm_OwnerCarBlue; a licence file the redacted trial key cannot read is refused,
    ' nothing is stored and the list it would extend stays empty.
    <Fact>
    Public Sub Job56_SysPara_CardTypesAndBluetoothNames_LicenceRefused()
        ' The card types sit on the rows the first start writes; a settings record stands in for them.
        DBStore.AddSysPara(New SysPara With {.Flag = Solledex.Para.SysParaType.SysSettings, .Data = {}})
        Dim Licence As String = IO.Path.Combine(Folder, "mac.lic")
        IO.File.WriteAllText(Licence, Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("<lists><Data>00-11-22-33-44-77</Data></lists>")))
        Using F As New frm_SysPara
            F.Show()
            Find(Of ComboBox)(F, "cmbCarCardType").SelectedIndex = 1
            Click(F, "btnSaveCardType")
            Boxes.Answer(Of frm_OwnerCarBlue)(Sub(B)
                                           B.DataGridView1.Rows(0).Cells(1).Value = "东门入口"
                                           B.Button1.PerformClick()
                                       End Sub)
            Click(F, "btnBlueIn")
            SetText(F, "txtFile", Licence)
            Click(F, "btnImportMac")
            Dim Count As String = Nothing
            Boxes.Answer(Of frm_SysPara_View)(Sub(V)
                                           Count = V.lblCount.Text
                                           V.Close()
                                       End Sub)
            Click(F, "btnViewMac")
            Assert.Equal("数量:0", Count)
        End Using
        Assert.Equal({"保存成功", "保存成功", "无法识别的授权文件"}, Boxes.Messages)
        Using F As New frm_SysPara
            F.Show()
            Assert.Equal("蓝牙卡", Find(Of ComboBox)(F, "cmbCarCardType").Text)
        End Using
        Assert.Equal({"东门入口", "出口1"}, DBCommon.GetDatatable("select SName from sysblue where [NO]=1 order by stype").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Assert.Equal(0, CInt(DBCommon.ExecuteScalar("select count(*) from sysPara where Flag=4")))
    End Sub
End Class
