' Hosts the main window. The constructor runs the start-up steps behind the splash screen: a
' database probe with one retry through a connection dialog, a data update, a registration check,
' and logon. The Load handler then initializes shared modules, attaches background controls,
' embeds the default page, hides optional menus based on configuration and starts the network
' listeners. Menu handlers give each form a numeric Tag and pass it to AddForm, which embeds it in
' SplitContainer1.Panel2, or to PopDialog, which shows it modally. Both helpers apply the same
' permission rule to that Tag.
Imports Pool
Imports TaldaLia

Public Class MainForm
    ''' <summary>
    ''' Runs before the window appears, in this order: connection, data update, registration, logon.
    ''' Any step that reaches End stops the process, so Load never fires.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        Me.Text = Pool.PubDefine.ApplicationTitle
        ' The splash screen is cast to uSplashScreen only to reach SetMessage, which shows
        ' progress text during start-up.
        Dim sp As uSplashScreen = CType(My.Application.SplashScreen, uSplashScreen)
        sp.SetMessage("正在连接数据库...")

        Try
            ' DoEvents lets the splash screen repaint its new message before the connection
            ' attempt blocks the UI thread.
            Application.DoEvents()
            ' Opening and closing a fresh connection only checks that the configured database is
            ' reachable; nothing is read.
            Dim cn As Common.DbConnection = DBFactory.CreateConnection
            cn.Open()
            cn.Close()
            cn = Nothing
        Catch ex As Exception
            ' After the first failure the connection dialog opens preset to SQL Server so the
            ' settings can be corrected. When it closes, the probe is repeated exactly once.
            Dim f As New frm_DatabaseConnection With {.DBType = frm_DatabaseConnection.DatabaseType.SQLServer}
            f.ShowDialog()

            Try
                Application.DoEvents()
                Dim cn As Common.DbConnection = DBFactory.CreateConnection
                cn.Open()
                cn.Close()
                cn = Nothing
            Catch exx As Exception
                ' A second failure shows the message and ends the process with End, so none of the
                ' later start-up steps run.
                MessageBox.Show("无法连接到数据库，程序结束。")
                End
            End Try
        End Try

        sp.SetMessage("正在更新数据...")
        ' This is reached only after one of the two probes has succeeded, so DBHelp.ini always
        ' runs with a reachable database.
        DBHelp.ini()

        sp.SetMessage("正在获取注册数据...")
        Law.ini()
        ' In trial mode the registration dialog opens modally. Either way, RefreshRegInfo then
        ' sets the label and, if still in trial, starts the hourly timer.
        If Law.IsInTrial Then
            Dim f As New frm_Reg()
            f.ShowDialog()
        End If
        RefreshRegInfo()


        sp.SetMessage("已完成")
        Dim FLogon As New frm_Logon
        ' Any result other than OK, including closing the logon dialog, ends the application, so
        ' the main window only opens after this dialog returns OK.
        If Not FLogon.ShowDialog() = DialogResult.OK Then
            End
        End If

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form stays hidden while initialization runs and the first page is embedded, then is
        ' shown once all of it is in place.
        Me.Visible = False
        MainInitialize.DoIni(Me)
        Pool.ini.DoIni()
        WelsarexEventCenter.ini()
        AddBackground()
        ' The menu handler is reused to embed the house and owner page as the start page, so the
        ' same permission check for tag 201 applies.
        mnuInfo_HouseAndOwner_Click(sender, e)
        Me.Visible = True

        ' Each option below hides its menu unless the stored value is exactly "1". An empty or
        ' missing value also hides it.
        Dim sTemp As String = String.Empty
        sTemp = Func.GetNodeValue("Option/dtgl")
        If Not sTemp = "1" Then
            mnuLift.Visible = False
        End If

        sTemp = Func.GetNodeValue("Option/fkgl")
        If Not sTemp = "1" Then
            mnuVisitor.Visible = False
        End If

        sTemp = Func.GetNodeValue("Option/ssjk")
        If Not sTemp = "1" Then
            mnuMonitor.Visible = False
        End If

        ' Listening starts last, after logon has finished in the constructor, so
        ' StartTerminalListen can read Para.LogonUser for the CloudServer account.
        StartTerminalListen()
    End Sub

    ''' <summary>
    ''' These controls go on the form itself, not in Panel2, so AddForm's cleanup loop, which only
    ''' walks Panel2, never closes them. Two AutoSMSControl instances are created, one for SMS logs
    ''' and one for email logs.
    ''' </summary>
    Private Sub AddBackground()
        Me.Controls.Add(New TrialCheckControl)
        Me.Controls.Add(New AutoSMSControl(DBData.SMSLog.TypeOfLog.SMS))
        Me.Controls.Add(New AutoSMSControl(DBData.SMSLog.TypeOfLog.Email))
        Me.Controls.Add(New AutoSyncPersonControl)
        Me.Controls.Add(New DeleteCapturedImageControl)

    End Sub

    ''' <summary>
    ''' Called from the constructor, from Timer_Reg_Tick and after the registration dialog. In trial
    ''' it writes the remaining days to lblRegInfo; otherwise it shows the registered text and stops
    ''' the timer.
    ''' </summary>
    Public Sub RefreshRegInfo()
        If Law.IsInTrial Then
            lblRegInfo.Text = "试用剩余天数:" & Law.GetAvailableTrialDays & "天"
            ' The interval is only set when the timer is off, so repeated calls leave a running
            ' timer alone. 1000 * 60 * 60 ms = 3,600,000 ms, which is one refresh per hour.
            If Timer_Reg.Enabled = False Then
                Timer_Reg.Interval = 1000 * 60 * 60
                Timer_Reg.Enabled = True
            End If
        Else
            lblRegInfo.Text = "已注册"
            Timer_Reg.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Starts two listeners: Service.CurrentService on ListenPort (default 2000) and CloudServer on
    ''' ClientPortSDK (default 2001). Any exception from either step skips the remaining steps and
    ''' is reported in one message box titled BeginListen.
    ''' </summary>
    Private Sub StartTerminalListen()
        Try
            Dim sPort As String = Func.GetNodeValue("Option/ListenPort")
            ' An empty or non-numeric value falls back to "2000": "abc" becomes "2000", while
            ' "3000" is kept as is.
            If String.IsNullOrEmpty(sPort) Then
                sPort = "2000"
            Else
                If Not IsNumeric(sPort) Then
                    sPort = "2000"
                End If
            End If

            Dim sIP As String = Func.GetNodeValue("Option/ListenIP")

            Dim isIPv4 As Boolean = False

            ' ListenIPMode "1" passes ListenIP together with the port. Any other value, including
            ' empty, uses the port-only overload; in that case isIPv4 is True and sIP is ignored.
            Dim sIPMode As String = Func.GetNodeValue("Option/ListenIPMode")
            If sIPMode = "1" Then
                isIPv4 = False
            Else
                isIPv4 = True
            End If

            If isIPv4 = False Then
                Service.CurrentService.StartListen(sIP, CType(sPort, UShort))
            Else
                Service.CurrentService.StartListen(CType(sPort, UShort))
            End If

            If True Then
                ' CloudServer receives its CloudHelper through Initialize before Open is called
                ' further down.
                CloudServer.Current.Initialize(New CloudHelper)

                Dim sPortClient As String = Func.GetNodeValue("Option/ClientPortSDK")
                If String.IsNullOrEmpty(sPortClient) Then
                    sPortClient = "2001"
                Else
                    If Not IsNumeric(sPortClient) Then
                        sPortClient = "2001"
                    End If
                End If

                ' The server account is only set when a user object exists; otherwise
                ' ServerAccount is left untouched.
                If Not IsNothing(Para.LogonUser) Then
                    CloudServer.Current.ServerAccount = Para.LogonUser.UserName
                End If
                ' The same mode switch as for the terminal listener chooses between opening on IP
                ' plus port and opening on the port alone.
                If isIPv4 = False Then
                    CloudServer.Current.Open(sIP, CType(sPortClient, UShort))
                Else
                    CloudServer.Current.Open(CType(sPortClient, UShort))
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "BeginListen", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "ShowDialog"
    ''' <summary>
    ''' For non-administrators whose form has a Tag, the Tag text is converted to an Integer
    ''' permission id. If Read is False the form is refused; otherwise a form implementing
    ''' Pool.IForm receives the AppAccession through SetRight. Administrators and untagged forms
    ''' skip both steps, so SetRight is not called for them.
    ''' </summary>
    Private Sub AddForm(ByVal frm As System.Windows.Forms.Form)
        Try
            If Para.LogonUser.UserType = DBData.UserEntity.LogonUserType.Administrator Then
            Else
                If Not IsNothing(frm.Tag) Then
                    ' A Tag that does not convert to an Integer throws here, and the Catch at the
                    ' end reports it in a message box.
                    Dim acs As Pool.AppAccession = Para.GetAccession(CType(frm.Tag.ToString(), Integer))
                    If acs.Read = False Then
                        MessageBox.Show("您无权限开启此窗口", frm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If TypeOf frm Is Pool.IForm Then
                        Dim f As Pool.IForm = CType(frm, Pool.IForm)
                        f.SetRight(acs)
                    End If
                End If
            End If

            ' Panel2 holds one page at a time. If frm is already hosted the method returns without
            ' adding it again; otherwise the other hosted forms are closed first. Handlers that
            ' reuse a default form instance therefore leave the page as it is on a second click.
            For Each frmx As System.Windows.Forms.Form In Me.SplitContainer1.Panel2.Controls
                If frmx Is frm Then
                    Exit Sub
                Else
                    frmx.Close()
                End If
            Next

            With frm
                .Size = Me.Size
                .ShowIcon = False
                ' TopLevel must be False before a Form can be added as a child control. Dock Fill
                ' with no border then makes it fill Panel2.
                .TopLevel = False
                .Dock = DockStyle.Fill
                .FormBorderStyle = Windows.Forms.FormBorderStyle.None

                Me.SplitContainer1.Panel2.Controls.Add(frm)
                .Show()
            End With
            ' The window title becomes the application title followed by the embedded page's
            ' caption.
            Me.Text = Pool.PubDefine.ApplicationTitle & " - " & frm.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same permission rule as AddForm but shows the form modally, without minimize or
    ''' maximize buttons, and leaves the main title unchanged.
    ''' </summary>
    Private Sub PopDialog(ByVal frm As System.Windows.Forms.Form)
        Try
            If Para.LogonUser.UserType = DBData.UserEntity.LogonUserType.Administrator Then
            Else
                If Not IsNothing(frm.Tag) Then
                    Dim acs As Pool.AppAccession = Para.GetAccession(CType(frm.Tag.ToString(), Integer))
                    If acs.Read = False Then
                        MessageBox.Show("您无权限开启此窗口", frm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If TypeOf frm Is Pool.IForm Then
                        Dim f As Pool.IForm = CType(frm, Pool.IForm)
                        f.SetRight(acs)
                    End If
                End If
            End If

            With frm
                .MinimizeBox = False
                .MaximizeBox = False
            End With

            frm.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Friend Sub mnuInfo_HouseAndOwner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo_HouseAndOwner.Click
        ' Tags are the permission ids checked in AddForm and PopDialog. Handlers that use the
        ' default instance reuse one form object across clicks, while handlers that call New build
        ' a fresh form each time.
        frm_HouseAndOwner.Tag = 201
        AddForm(frm_HouseAndOwner)
    End Sub

    Friend Sub mnuInfo_Company_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo_Company.Click
        frm_CompanyAndEmployee.Tag = 202
        AddForm(frm_CompanyAndEmployee)
    End Sub

    Friend Sub mnuInfo_Car_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo_Car.Click
        frm_CarPlace.Tag = 203
        AddForm(frm_CarPlace)
    End Sub

    Friend Sub mnuFee_Ratio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFee_Ratio.Click
        frm_Ratio.Tag = 301
        PopDialog(frm_Ratio)
    End Sub

    Friend Sub mnuFee_Owner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFee_Owner.Click
        frm_Fee_Owner.Tag = 302
        AddForm(frm_Fee_Owner)

    End Sub

    Friend Sub mnuFee_Company_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFee_Company.Click
        frm_Fee_Company.Tag = 303
        AddForm(frm_Fee_Company)
    End Sub

    Friend Sub mnuFee_OwnerCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFee_OwnerCar.Click
        frm_Fee_CarStatic.Tag = 304
        AddForm(frm_Fee_CarStatic)
    End Sub


    ''' <summary>
    ''' The default instance is closed and a new frm_Devices is created, so every click opens a new
    ''' page. Tags 801 and 802 give the two menus separate permissions on the same form type.
    ''' </summary>
    Friend Sub mmfrm_devices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmfrm_devices.Click
        frm_Devices.Close()
        Dim a As New frm_Devices
        a.Tag = 801
        AddForm(a)
    End Sub
    Friend Sub mmfrm_devicesWB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmfrm_devicesWB.Click
        frm_Devices.Close()
        Dim a As New frm_Devices
        a.Tag = 802
        AddForm(a)
    End Sub
    Friend Sub mmGuanggao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmGuanggao.Click
        ' The same pattern applies to frm_DevicesWB, with tags 803 and 804 for its two menus.
        frm_DevicesWB.Close()
        Dim a As New frm_DevicesWB
        a.Tag = 803
        AddForm(a)
    End Sub
    Friend Sub mmGuanggaoWB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmGuanggaoWB.Click
        frm_DevicesWB.Close()
        Dim a As New frm_DevicesWB
        a.Tag = 804
        AddForm(a)
    End Sub


    Friend Sub mnuVisitor_SignIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisitor_SignIn.Click
        Dim f As New frm_Visitor_Add
        f.Tag = 501
        PopDialog(f)
    End Sub

    Friend Sub mnuVisitor_SignOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisitor_SignOut.Click
        Try
            ' The user first picks a record in frm_Visitor_Find, and cancelling stops here. On OK
            ' a new frm_Visitor_Add in edit mode (IsAdd False) is filled from SelectedRow before
            ' PopDialog checks permission 502.
            If frm_Visitor_Find.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If


            Dim fm As New frm_Visitor_Add
            fm.IsAdd = False
            fm.SetValue(frm_Visitor_Find.SelectedRow)
            fm.Tag = 502
            PopDialog(fm)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Friend Sub mnuVisitor_Log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisitor_Log.Click
        frm_Visitor_InOutLog.Tag = 503
        AddForm(frm_Visitor_InOutLog)
    End Sub

    Friend Sub mnuReportBasic_House_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBasic_House.Click
        ' Report pages of one class are told apart by a constructor argument plus a Tag. For
        ' example, frmReportBasic_Owner arguments 0 to 4 map to tags 704, 705, 706, 707 and 709,
        ' so each report keeps its own permission id.
        Dim f As New frmReportBasic_House(0)
        f.Tag = 701
        AddForm(f)
    End Sub

    '702商铺公司报表
    Friend Sub mnuReportBasic_Company_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBasic_Company.Click
        Dim f As New frmReportBasic_House(1)
        f.Tag = 702
        AddForm(f)
    End Sub

    '703 车位信息表
    Friend Sub mnuReportBasic_CarPlace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBasic_CarPlace.Click
        frmReportBasic_CarPlace.Tag = 703
        AddForm(frmReportBasic_CarPlace)
    End Sub

    '704 人员信息表
    Friend Sub mnuReportBasic_Owner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBasic_Owner.Click
        Dim f As New frmReportBasic_Owner(0)
        f.Tag = 704
        AddForm(f)
    End Sub

    '705 车辆信息表
    Friend Sub mnuReportBasic_Car_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBasic_Car.Click
        Dim f As New frmReportBasic_Owner(1)
        f.Tag = 705
        AddForm(f)
    End Sub

    '706 商户信息表
    Friend Sub mnuReportBasic_Employee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBasic_Employee.Click
        Dim f As New frmReportBasic_Owner(2)
        f.Tag = 706
        AddForm(f)
    End Sub

    '707 车辆通行权限表
    Friend Sub mnuReportCar_Accession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportCar_Accession.Click
        Dim f As New frmReportBasic_Owner(3)
        f.Tag = 707
        AddForm(f)
    End Sub

    '708 车辆进出记录表
    Friend Sub mnuReportCar_Log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportCar_Log.Click
        ' frmReportCar_Log is shared in the same way: argument 0 uses tag 708 and argument 1 uses
        ' tag 710.
        Dim f As New frmReportCar_Log(0)
        f.Tag = 708
        AddForm(f)
    End Sub

    '709 人员通行权限表
    Friend Sub mnuReportAccession_UserAccession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportAccession_UserAccession.Click
        Dim f As New frmReportBasic_Owner(4)
        f.Tag = 709
        AddForm(f)

    End Sub

    '710 人员进出记录表
    Friend Sub mnuReportAccession_UserLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportAccession_UserLog.Click
        Dim f As New frmReportCar_Log(1)
        f.Tag = 710
        AddForm(f)
    End Sub

    '711 人行通道权限报表
    Friend Sub mnuReportDoor_Access_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportDoor_UserAccess.Click
        ' Para.TypeOfDoor chooses which door type the shared report form covers, with tags 711 and
        ' 712 kept apart.
        Dim f As New frmReportDoor_Access(Para.TypeOfDoor.UserWay)
        f.Tag = 711
        AddForm(f)
    End Sub

    '712 车行通道权限报表
    Private Sub mnuReportDoor_CarAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportDoor_CarAccess.Click
        Dim f As New frmReportDoor_Access(Para.TypeOfDoor.CarWay)
        f.Tag = 712
        AddForm(f)
    End Sub

    '713 物业缴费明细表
    Friend Sub mnuReportFee_Owner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportFee_Owner.Click
        Dim f As New frmReportFee_Owner(0)
        f.Tag = 713
        AddForm(f)
    End Sub

    '714停车缴费表
    Friend Sub mnuReportFee_Car_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportFee_Car.Click
        Dim f As New frmReportFee_Owner(1)
        f.Tag = 714
        AddForm(f)
    End Sub

    '715临时停车收费明细表
    Friend Sub mnuReportFee_TempCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportFee_TempCar.Click
        frmReportFee_TempCar.Tag = 715
        AddForm(frmReportFee_TempCar)

    End Sub

    '716收费汇总表
    Friend Sub mnuReportFee_Sum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportFee_Sum.Click
        frmReportFee_Sum.Tag = 716
        AddForm(frmReportFee_Sum)

    End Sub


    '717短信发送记录
    Friend Sub mnuReportLog_SMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLog_SMS.Click
        ' The TypeOfLog passed in selects which log frm_SMSLog shows, matching the two
        ' AutoSMSControl instances added in AddBackground.
        Dim f As New frm_SMSLog(DBData.SMSLog.TypeOfLog.SMS)
        f.Tag = 717
        AddForm(f)
    End Sub


    '718邮件发送记录
    Friend Sub mnuReportLog_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLog_Email.Click
        Dim f As New frm_SMSLog(DBData.SMSLog.TypeOfLog.Email)
        f.Tag = 718
        AddForm(f)
    End Sub

    '719操作日志
    Friend Sub mnuReportLog_SystemLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLog_SystemLog.Click
        frm_SystemLog.Tag = 719
        AddForm(frm_SystemLog)
    End Sub

    Friend Sub mnuMonitor_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonitor_Image.Click
        ' The monitor pages are embedded like the information pages. Their menu can also be hidden
        ' at load by the ssjk option.
        frm_Monitor_Door.Tag = 401
        AddForm(frm_Monitor_Door)
    End Sub

    Friend Sub mnuMonitor_Map_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonitor_Map.Click
        frm_Monitor_Map.Tag = 402
        AddForm(frm_Monitor_Map)
    End Sub

    Friend Sub mnuMonitor_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonitor_Text.Click
        frm_Monitor_Text.Tag = 403
        AddForm(frm_Monitor_Text)
    End Sub

    Friend Sub mnuMonitor_Data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonitor_Data.Click
        frm_ControlCenter.Tag = 404
        AddForm(frm_ControlCenter)
    End Sub

    Friend Sub mnuLift_Person_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLift_Person.Click
        frm_PersonLift.Tag = 601
        AddForm(frm_PersonLift)
    End Sub

    Friend Sub mnuSys_Terminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Terminal.Click
        frm_TerminalAndDoor.Tag = 101
        AddForm(frm_TerminalAndDoor)
    End Sub

    Friend Sub mnuSys_Door_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Door.Click
        frm_Monitor_Door_Setting.Tag = 102
        ' The settings dialogs from here down mostly use PopDialog, so they open modally and leave
        ' the page embedded in Panel2 untouched.
        PopDialog(frm_Monitor_Door_Setting)
    End Sub

    Friend Sub mnuSys_CapImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_CapImage.Click
        frm_CapImageSetting.Tag = 103
        PopDialog(frm_CapImageSetting)
    End Sub

    Friend Sub mnuSys_SMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_SMS.Click
        Dim f As New frm_SMS
        f.Tag = 104
        PopDialog(f)
    End Sub

    Friend Sub mnuSys_Mail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Mail.Click
        frm_Email.Tag = 105
        PopDialog(frm_Email)
    End Sub

    Friend Sub mnuSys_Parameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Parameter.Click
        frm_SysPara.Tag = 106
        PopDialog(frm_SysPara)
    End Sub

    Friend Sub mnuSys_Users_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Users.Click
        frm_Users.Tag = 107
        AddForm(frm_Users)
    End Sub

    Friend Sub mnuSys_Roles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Roles.Click
        frm_Roles.Tag = 108
        AddForm(frm_Roles)
    End Sub

    Friend Sub mnuSys_Database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Database.Click
        frm_DatabaseConnection.Tag = 109
        PopDialog(frm_DatabaseConnection)
    End Sub

    Friend Sub mnuSys_Sync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Sync.Click
        Dim f As New frm_Sync
        f.Tag = 110
        PopDialog(f)
    End Sub

    Friend Sub mnuSys_Option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSys_Option.Click
        frm_Option.Tag = 111
        PopDialog(frm_Option)
    End Sub

    Friend Sub mnuInfo_PersonUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo_PersonUpload.Click
        ' The batch upload form takes argument 4 for people (tag 112) and argument 3 for cars (tag
        ' 113).
        Dim f As New frm_OwnerBatchUpload(4)
        f.Tag = 112
        AddForm(f)
    End Sub

    Friend Sub mnuInfo_CarUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo_CarUpload.Click
        Dim f As New frm_OwnerBatchUpload(3)
        f.Tag = 113
        AddForm(f)
    End Sub

    Friend Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        ' frm_About gets no Tag, so PopDialog skips the permission check and any user can open it.
        PopDialog(frm_About)
    End Sub
#End Region

    Private Sub mnuHelpSendRegApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSendRegApply.Click
        ' The registration request dialog is only offered while in trial; otherwise just the
        ' registered notice appears.
        If Law.IsInTrial = False Then
            MessageBox.Show("软件已注册。谢谢使用!")
        Else
            PopDialog(frm_SendRegApply)
        End If
    End Sub

    Private Sub mnuHelpReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpReg.Click
        If Law.IsInTrial = False Then
            MessageBox.Show("软件已注册。谢谢使用!")
        Else
            ' After the registration dialog closes, RefreshRegInfo updates the label. If
            ' registration now reports done, it also stops the hourly timer.
            PopDialog(frm_Reg)
            RefreshRegInfo()
        End If
    End Sub

    ''' <summary>
    ''' Fires once an hour while in trial, so the remaining-days label stays current without user
    ''' action.
    ''' </summary>
    Private Sub Timer_Reg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Reg.Tick
        RefreshRegInfo()
    End Sub
End Class
