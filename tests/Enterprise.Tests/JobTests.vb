' The jobs of specs/solledex.md §1 and the test that does each, through the program's own classes:
' job 1: JobTests.Job1_Splash_ShowsTheAssemblysTitleVersionCopyright_AndTheStartsMessages
' job 2: SchemaTests.DatabaseCheck_OpensTheConfiguredDatabase_FailsWhenTheServerIsDown
' job 3: ProgramDataTests.Start_DBHelpRestoresTheSchema
' job 4: ProgramDataTests.TrialGate_FirstStartCannotWriteTheTrialRecord
' jobs 5, 83: JobTests.Job5And83_InTrial_RegistrationThenTheTrialDaysLeft_RefreshedHourly
' job 6: ProgramDataTests.Logon_SystemOnAnEmptyTable_ThenAUserWithTheRightPasswordOnly
' jobs 7, 80: JobTests.Job7_StartAfterLogon_PanelDefaultViewMenusBackgroundAndListeners
' job 8: JobTests.Job8_PermissionGate_RefusesUnreadableModules_LocksReadOnlyOnes
' jobs 9 to 65, the menu item of each: JobTests.Jobs9To65_EachMenuItemOpensItsFormUnderItsTag
' jobs 9, 10, 11: HouseAndOwnerTests.Job9_HouseAddedUnderANode_WithOwnerAndCar_ShownInItsGrids, .Job10_ShopAddedAndSaved_ItsCarAddedAndDeleted,
'   .Job11_CarPlaceAdded_ItsCarFoundAndSaved
' jobs 12, 13: FeeAndReportTests.Job12And13_PersonsAndCarsUploadedToTheTerminalsOfTheirDoors
' job 14: JobTests.Job14_RatesOfEachKind_AddedChangedDeleted
' jobs 15, 45: FeeAndReportTests.Job15_HouseFeePaid_ShowsInHistoryAndReport_ThenUndone
' job 16: FeeAndReportTests.Job16_ShopPaysAFreeAmountAndItsWater_WaterUndone
' jobs 17, 46: FeeAndReportTests.Job17_FixedCarFeePaid_ShowsInReport_ThenUndone_AndSharedWaterPaid
' jobs 18, 47: FeeAndReportTests.Job18_TempCarFeePaidFromItsCard_ShowsInReport_ThenUndone
' jobs 19, 20: MonitorTests.Devices_Registered_AndTheirMaintenanceRecorded
' jobs 21, 22: MonitorTests.AdvertisingSlots_Registered_AndTheirPlacementsRecorded
' jobs 23, 24: MonitorTests.GateMonitor_OpensTheEntranceDoorItsSettingNames
' jobs 25, 72: MonitorTests.MapAdded_WithADoorWhoseLightFollowsTheTerminal
' jobs 26, 42, 79, 80: MonitorTests.RealtimeLog_IsSaved_AndShownInTheTextMonitorAndThePersonLog
' jobs 27, 71: MonitorTests.ControlCenter_OpensDoor_AndDownloadsTheTerminalsLogs
' job 28: MonitorControlTests.MonitorImage_ShowsActivatedEventInItsColour, MonitorTests.RealtimeLog_IsSaved_AndShownInTheTextMonitorAndThePersonLog
' jobs 29, 30, 31: MonitorTests.Visitor_SignedInWithATemporaryCard_AndSignedOut
' job 32: MonitorTests.PersonLift_BatchModifiesThePersonsFloors
' jobs 33 to 40, 43, 44: FeeAndReportTests.Jobs33To40And43To44_InformationAndAccessReports_ShowTheRowsOfTheDatabase
' jobs 41, 42, 49, 50, 51: FeeAndReportTests.Jobs41To42And49To51_LogReports_ShowTheNewestRows
' job 48: FeeAndReportTests.Job48_FeeSum_CountsTheFeesOfTheDateRange
' job 52: MonitorTests.TerminalAndDoor_Added_AndTheirParametersPushed
' jobs 53 to 56, 60, 61, 63, 64: SettingsTests.Job53_..., .Job54_..., .Job55_..., .Job56_..., .Job60_..., .Job61_..., .Job63_..., .Job64_...
' jobs 57, 58: JobTests.Job57And58_RoleWithItsRightsAndScope_AndAUserOfIt_AddedEditedDeleted
' job 59: JobTests.Job59_DatabaseDialog_TestsTheServer_CreatesTheDatabase_PointsTheProgramAtIt
' job 62: none; a hidden menu item with no handler does nothing
' job 65: FeeAndReportTests.Job65_AboutShowsTitleAndVersion
' jobs 66, 67, 69, 70: HouseAndOwnerTests.Job66_..., .Job67_..., .Job69_..., .Job70_...
' job 68: MonitorTests.SetAccession_UploadsACarsCarWay, ControlTests.DoorTree_ChecksThePersonsDoors_ReturnsThem
' job 73: MonitorTests.OwnerCarBlue_SavesTheEntranceNames
' jobs 74 to 77: SettingsTests.Job74_..., .Job75_..., .Job76_..., .Job77_...
' job 78: MonitorTests.DeleteCapturedImage_DeletesTheImagesPastTheirMonths
' job 81: ProgramDataTests.CloudServer_ClientLogsInListsTerminalsOpensADoorAndGetsRealtimeLogs
' job 82: JobTests.Job82_ConnectedTerminal_IsOnlineWithTheDefaultDoorGroups
Imports System.Reflection
Imports Solledex
Imports Solledex.DBData

''' <summary>
''' The jobs no other test did: the start (splash, trial status, the main window after the logon), the
''' permission gate and the menus of the main window, the rates, users, roles and database dialogs, and
''' the terminal registry, behind the trial gate.
''' </summary>
<Collection("SqlServer")>
Public Class JobTests
    Private ReadOnly Server As SqlServerFixture

    Public Sub New(ByVal Server As SqlServerFixture)
        Me.Server = Server
        Gate.LogOn()
    End Sub

    ' Job 1 (uSplashScreen): the title, version and copyright of the assembly; the start's messages come
    ' from another thread than the splash's.
    <Fact>
    Public Sub Job1_Splash_ShowsTheAssemblysTitleVersionCopyright_AndTheStartsMessages()
        Using Splash As New uSplashScreen
            Splash.Show()
            Assert.Equal({"物业管理系统", "版本 2.05", "Copyright © 2026"}, {Splash.ApplicationTitle.Text, Splash.Version.Text, Splash.Copyright.Text})
            Dim Start As New Threading.Thread(Sub() Splash.SetMessage("正在连接数据库..."))
            Start.Start()
            Assert.True(WaitUntil(Function() Splash.lb_Message.Text = "正在连接数据库..."))
            Start.Join()
        End Using
    End Sub

    ' Jobs 5 and 83 (MainForm.RefreshRegInfo, Timer_Reg): in trial the registration dialog comes (帮助 > 注册,
    ' as at the start); after it the status bar shows the trial days left (none: no trial record is written
    ' behind the gate) and the timer shows them again every hour.
    <Fact>
    Public Sub Job5And83_InTrial_RegistrationThenTheTrialDaysLeft_RefreshedHourly()
        Using Main As MainForm = MainWindow(), D As New Dialogs()
            Dim Reg As String = Nothing
            D.Answer(Of frm_Reg)(Sub(F)
                                     Reg = F.Name
                                     F.Close()
                                 End Sub)
            Main.mnuHelpReg.PerformClick()
            Assert.Equal("frm_Reg", Reg)
            Assert.Equal("试用剩余天数:0天", Main.lblRegInfo.Text)
            Assert.True(Main.Timer_Reg.Enabled)
            Assert.Equal(60 * 60 * 1000, Main.Timer_Reg.Interval)
            Main.lblRegInfo.Text = String.Empty
            GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.Timer_Reg, {EventArgs.Empty})
            Assert.Equal("试用剩余天数:0天", Main.lblRegInfo.Text)
        End Using
    End Sub

    ' Jobs 7 and 80 (MainForm_Load): the start after the logon builds the navigation panel, hosts the default
    ' view, adds the background jobs, shows the menus the options turn on and listens on the ports of the
    ' options: a terminal that connects is online, the cloud port takes clients; a link of the panel opens
    ' its form in place of the view.
    <Fact>
    Public Sub Job7_StartAfterLogon_PanelDefaultViewMenusBackgroundAndListeners()
        Dim Port As Integer = StandIn.FreePort, CloudPort As Integer = StandIn.FreePort
        Dim Options As New Dictionary(Of String, String) From {{"dtgl", "1"}, {"fkgl", "0"}, {"ssjk", ""}, {"ListenIPMode", "1"}, {"ListenIP", "127.0.0.1"},
                                                               {"ListenPort", Port.ToString}, {"ClientPortSDK", CloudPort.ToString}}
        Pool.Func.WriteConfig(Options, "Option")
        TaldaLia.Settings.MacAddressList.Add(TerminalFixture.Mac)
        Try
            Using Main As MainForm = MainWindow(), D As New Dialogs()
                GetType(MainForm).GetMethod("MainForm_Load", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {Main, EventArgs.Empty})
                Dim Panel As Custom.PanelParentControl = Main.SplitContainer1.Panel1.Controls.OfType(Of Custom.PanelParentControl).Single()
                Assert.Equal({"基本设置", "电梯管理", "物品设施", "充值缴费", "住户信息"}, Enumerable.Range(0, Panel.Count).Select(Function(i) Panel(i).Title))
                Assert.True(Panel(Panel.Count - 1).Collapsed)
                Dim Hosted = Function() Main.SplitContainer1.Panel2.Controls.OfType(Of Form).Single()
                Assert.IsType(Of frm_HouseAndOwner)(Hosted())
                Assert.Equal(Pool.PubDefine.ApplicationTitle & " - " & Hosted().Text, Main.Text)
                Assert.Equal({True, False, False}, {Main.mnuLift.Available, Main.mnuVisitor.Available, Main.mnuMonitor.Available})
                Assert.Equal({"TrialCheckControl", "AutoSMSControl", "AutoSMSControl", "AutoSyncPersonControl", "DeleteCapturedImageControl"},
                             Main.Controls.OfType(Of UserControl).Select(Function(C) C.GetType.Name))
                Using Term As New StandIn("Terminal", 0, "127.0.0.1", Port.ToString, "1", TerminalFixture.Mac & ",1,0")
                    Assert.True(WaitUntil(Function() Solledex.Terminal.GetChannelID(1) <> String.Empty))
                    Term.Tell("quit")
                    Term.Proc.WaitForExit(5000)
                End Using
                Assert.True(WaitUntil(Function() Solledex.Terminal.GetChannelID(1) = String.Empty))
                Using Client As New Net.Sockets.TcpClient("127.0.0.1", CloudPort)
                End Using
                Panel("住户信息").Controls.Cast(Of Control).SelectMany(Function(C) C.Controls.OfType(Of Button)).Single(Function(B) B.Text = "车位信息").PerformClick()
                Assert.IsType(Of frm_CarPlace)(Hosted())
                Assert.Empty(D.Messages)
            End Using
        Finally
            TaldaLia.Service.CurrentService.StopListen()
            CloudServer.Current.ShutDownAll()
            CloudServer.Current.Close()
            RemoveHandler TaldaLia.Service.CurrentService.OnConnected, AddressOf Solledex.Terminal.Add
            RemoveHandler TaldaLia.Service.CurrentService.OnDisconnected, AddressOf Solledex.Terminal.SetOffLine
            TaldaLia.Settings.MacAddressList.Remove(TerminalFixture.Mac)
            Pool.Func.WriteConfig(Options.ToDictionary(Function(O) O.Key, Function(O) String.Empty), "Option")
        End Try
    End Sub

    ' Job 8 (MainForm.AddForm, PopDialog) with a user of the role 出纳: a module the role may not read is refused
    ' and nothing opens; one it may read and write opens as it is; one it may only read opens with its edits
    ' locked (the car fees' shared fees too), in place of the one before; a gate monitor the role may not
    ' operate keeps its gate buttons off though its doors are set.
    <Fact>
    Public Sub Job8_PermissionGate_RefusesUnreadableModules_LocksReadOnlyOnes()
        Dim Role As New RoleEntity With {.RoleID = 8, .RoleName = "出纳"}
        Role.AccessionList.Add(New RoleEntity.RoleAccession With {.ModuleID = 201, .Accession = 1})
        Role.AccessionList.Add(New RoleEntity.RoleAccession With {.ModuleID = 302, .Accession = 3})
        Role.AccessionList.Add(New RoleEntity.RoleAccession With {.ModuleID = 304, .Accession = 1})
        Role.AccessionList.Add(New RoleEntity.RoleAccession With {.ModuleID = 401, .Accession = 3})
        Pool.Func.WriteConfig("Monitor/Door/InDoorID", "1")
        DBStore.AddRole(Role)
        ' The rights are read once a start; a start of this user has read none yet.
        GetType(Para).GetField("_UserAccessionTable", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        CType(GetType(Para).GetField("_AccessionDic", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Collections.IDictionary).Clear()
        Para.LogonUser = New UserEntity With {.UserName = "cashier", .RoleID = 8}
        Try
            Using Main As MainForm = MainWindow(), D As New Dialogs()
                Main.Show()
                Dim Hosted = Function() Main.SplitContainer1.Panel2.Controls.OfType(Of Form).SingleOrDefault()
                Main.mnuInfo_Car.PerformClick()
                Main.mnuFee_Ratio.PerformClick()
                Assert.Equal({"您无权限开启此窗口", "您无权限开启此窗口"}, D.Messages)
                Assert.Null(Hosted())
                Main.mnuFee_Owner.PerformClick()
                Assert.True(Find(Of Button)(Hosted(), "btnFee").Enabled)
                Main.mnuInfo_HouseAndOwner.PerformClick()
                Assert.IsType(Of frm_HouseAndOwner)(Hosted())
                Assert.Equal({True, False}, {Find(Of Panel)(Hosted(), "pnlLeft").Enabled, Find(Of Panel)(Hosted(), "pnlTop").Enabled})
                Main.mnuFee_OwnerCar.PerformClick()
                Assert.False(Find(Of Button)(Hosted(), "btn_feeGongtan").Enabled)
                Main.mnuMonitor_Image.PerformClick()
                Assert.False(Find(Of Button)(Hosted(), "btnInDoor").Enabled)
            End Using
        Finally
            Pool.Func.WriteConfig("Monitor/Door/InDoorID", "")
            DBStore.DeleteRole(New List(Of Integer) From {8})
            Gate.LogOn()
        End Try
    End Sub

    ' Jobs 9 to 65: each item of the main window's menus opens its form (the report or list of the item),
    ' hosted or as a dialog, under the Tag its right is kept by.
    <Fact>
    Public Sub Jobs9To65_EachMenuItemOpensItsFormUnderItsTag()
        Dim Menu As String() = {
            "mnuInfo_HouseAndOwner: frm_HouseAndOwner 201 住宅及住户信息",
            "mnuInfo_Company: frm_CompanyAndEmployee 202 商铺、公司及员工信息",
            "mnuInfo_Car: frm_CarPlace 203 车位信息",
            "mnuInfo_PersonUpload: frm_OwnerBatchUpload 112 人员批量上传",
            "mnuInfo_CarUpload: frm_OwnerBatchUpload 113 车辆批量上传",
            "mnuFee_Ratio: frm_Ratio 301 费率设置",
            "mnuFee_Owner: frm_Fee_Owner 302 住宅物业缴费",
            "mnuFee_Company: frm_Fee_Company 303 商铺物业缴费",
            "mnuFee_OwnerCar: frm_Fee_CarStatic 304 固定车辆缴费",
            "mmfrm_devices: frm_Devices 801 设备设施登记",
            "mmfrm_devicesWB: frm_Devices 802 设备设施登记",
            "mmGuanggao: frm_DevicesWB 803 广告位信息",
            "mmGuanggaoWB: frm_DevicesWB 804 广告位信息",
            "mnuSys_Door: frm_Monitor_Door_Setting 102 门岗设置",
            "mnuMonitor_Image: frm_Monitor_Door 401 门岗监控",
            "mnuMonitor_Map: frm_Monitor_Map 402 电子地图监控",
            "mnuMonitor_Text: frm_Monitor_Text 403 实时文字监控",
            "mnuMonitor_Data: frm_ControlCenter 404 数据管理",
            "mnuVisitor_SignIn: frm_Visitor_Add 501 访客登记",
            "mnuVisitor_SignOut: frm_Visitor_Find  选择要离开的访客",
            "mnuVisitor_Log: frm_Visitor_InOutLog 503 访客记录查询",
            "mnuLift_Person: frm_PersonLift 601 离线梯控",
            "mnuReportBasic_House: frmReportBasic_House 701 住宅信息表",
            "mnuReportBasic_Company: frmReportBasic_House 702 商铺信息表",
            "mnuReportBasic_CarPlace: frmReportBasic_CarPlace 703 车位信息表",
            "mnuReportBasic_Owner: frmReportBasic_Owner 704 住户信息表",
            "mnuReportBasic_Car: frmReportBasic_Owner 705 车辆信息表",
            "mnuReportBasic_Employee: frmReportBasic_Owner 706 商户信息表",
            "mnuReportCar_Accession: frmReportBasic_Owner 707 车辆通行权限",
            "mnuReportCar_Log: frmReportCar_Log 708 车辆进出记录表",
            "mnuReportAccession_UserAccession: frmReportBasic_Owner 709 人员通行权限",
            "mnuReportAccession_UserLog: frmReportCar_Log 710 人员进出记录表",
            "mnuReportDoor_UserAccess: frmReportDoor_Access 711 人行通道权限报表",
            "mnuReportDoor_CarAccess: frmReportDoor_Access 712 车行通道权限报表",
            "mnuReportFee_Owner: frmReportFee_Owner 713 物业缴费明细",
            "mnuReportFee_Car: frmReportFee_Owner 714 停车缴费明细",
            "mnuReportFee_TempCar: frmReportFee_TempCar 715 临时停车缴费明细表",
            "mnuReportFee_Sum: frmReportFee_Sum 716 收费汇总表",
            "mnuReportLog_SMS: frm_SMSLog 717 短信发送日志",
            "mnuReportLog_Email: frm_SMSLog 718 邮件发送日志",
            "mnuReportLog_SystemLog: frm_SystemLog 719 操作日志",
            "mnuSys_Terminal: frm_TerminalAndDoor 101 控制器及通道",
            "mnuSys_CapImage: frm_CapImageSetting 103 抓拍照片设置",
            "mnuSys_SMS: frm_SMS 104 短信通知",
            "mnuSys_Mail: frm_Email 105 邮件通知",
            "mnuSys_Parameter: frm_SysPara 106 系统参数",
            "mnuSys_Users: frm_Users 107 用户管理",
            "mnuSys_Roles: frm_Roles 108 权限管理",
            "mnuSys_Database: frm_DatabaseConnection 109 数据库安装",
            "mnuSys_Sync: frm_Sync 110 同步设置",
            "mnuSys_Option: frm_Option 111 选项",
            "mnuHelpSendRegApply: frm_SendRegApply  发送注册申请",
            "mnuHelpReg: frm_Reg  注册",
            "mnuHelpAbout: frm_About  关于 物业管理系统"}
        Dim Opened As New List(Of String), Shown As String = Nothing, Waiting As Boolean
        Using Main As MainForm = MainWindow(), D As New Dialogs()
            Main.Show()
            For Each Item As String In Menu.Select(Function(L) L.Split(":"c)(0))
                Shown = Nothing
                If Not Waiting Then D.Answer(Of Form)(Sub(F)
                                                          Shown = F.GetType.Name & " " & Convert.ToString(F.Tag) & " " & F.Text
                                                          Waiting = False
                                                          F.Close()
                                                      End Sub, Function(F) F.Modal)
                Waiting = True
                CType(GetType(MainForm).GetProperty(Item, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), ToolStripItem).PerformClick()
                Dim Hosted As Form = Main.SplitContainer1.Panel2.Controls.OfType(Of Form).SingleOrDefault()
                If Shown Is Nothing AndAlso Hosted IsNot Nothing Then Shown = Hosted.GetType.Name & " " & Convert.ToString(Hosted.Tag) & " " & Hosted.Text
                Opened.Add(Item & ": " & Shown)
            Next
            Assert.Empty(D.Messages)
        End Using
        Assert.Equal(Menu, Opened)
    End Sub

    ''' <summary>
    ''' Selects the one row of the grid whose Column holds Value.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal Grid As DataGridView, ByVal Column As String, ByVal Value As String)
        Grid.ClearSelection()
        Grid.Rows.Cast(Of DataGridViewRow).Single(Function(R) Convert.ToString(R.Cells(Column).Value) = Value).Selected = True
    End Sub

    ' Job 14 (frm_Ratio, 费率设置): on each tab a rate added, chosen in the grid and changed, then deleted; a
    ' fixed-car rate is found by its number and through the car place that uses it.
    <Fact>
    Public Sub Job14_RatesOfEachKind_AddedChangedDeleted()
        DBStore.AddCarPlace(New CarPlace With {.PlaceNo = "费率-14", .FeeRatio = 1401, .JFDate = Today, .CardExpireDate = Today})
        Dim Tabs = {New With {.Kind = "House", .Add = {"txtIDHourse", "1401", "txtNameHouse", "住宅", "txtFeeHouse", "1.5"}, .Change = {"txtFeeHouse", "1.8"}},
                    New With {.Kind = "Company", .Add = {"txtIDCompany", "1401", "txtNameCompany", "商铺", "txtFeeCompany", "3"}, .Change = {"txtFeeCompany", "3.5"}},
                    New With {.Kind = "TempCar", .Add = {"txtIDTempCar", "1401", "txtNameTempCar", "首小时", "txtStartTimeTempCar", "0", "txtEndTimeTempCar", "60", "txtFeeTempCar", "5"},
                              .Change = {"txtStartTimeTempCar", "15", "txtFeeTempCar", "4"}},
                    New With {.Kind = "Car", .Add = {"txtIDCar", "1401", "txtNameCar", "月卡", "txtNumberCar", "3", "cmbCarType", "中型车", "cmbUnitCar", "季度", "txtFeeCar", "600"},
                              .Change = {"txtNumberCar", "1", "cmbCarType", "大型车", "cmbUnitCar", "年", "txtFeeCar", "500"}}}
        Using Frm As New frm_Ratio, D As New Dialogs()
            Frm.Show()
            For Each T In Tabs
                Find(Of TabControl)(Frm, "TabControl1").SelectedTab = Find(Of TabPage)(Frm, "Tab" & T.Kind)
                SetText(Frm, T.Add)
                Click(Frm, "btnAdd" & T.Kind)
                SelectRow(Find(Of DataGridView)(Frm, "dgv" & T.Kind), T.Kind & "ID", "1401")
                SetText(Frm, T.Change)
                Click(Frm, "btnModify" & T.Kind)
            Next
            Assert.True(DBStore.IsExistFeeRatioHouse(1401) And DBStore.IsExistFeeRatioCompany(1401) And DBStore.IsExistFeeRatioTempCar(1401) And DBStore.IsExistFeeRatioCar(1401))
            Dim House As DataRow = DBStore.LoadFeeRatioHouse.Select("FID=1401")(0), Company As DataRow = DBStore.LoadFeeRatioCompany.Select("FID=1401")(0)
            Dim TempCar As DataRow = DBStore.LoadFeeRatioTempCar.Select("FID=1401")(0), Car As DataRow = DBStore.LoadFeeRatioCar.Select("FID=1401")(0)
            Assert.Equal({1.8D, 3.5D, 4D, 500D}, {CDec(House("FValue")), CDec(Company("FValue")), CDec(TempCar("FValue")), CDec(Car("FValue"))})
            Assert.Equal({"住宅 1.8元/㎡", "15", "大型车", "1年"}, {House("Note"), TempCar("FStartTime").ToString, Car("FCarTypeString"), Car("FCountString")})
            Assert.Equal(500D, DBStore.GetFeeRatioCarByCarPlaceNo("费率-14").FeeValue)
            Assert.Equal(FeeRatioCar.UnitDefine.年, DBStore.GetFeeRatioCarByCarFid("1401").CountUnit)
            For Each T In Tabs
                Find(Of TabControl)(Frm, "TabControl1").SelectedTab = Find(Of TabPage)(Frm, "Tab" & T.Kind)
                SelectRow(Find(Of DataGridView)(Frm, "dgv" & T.Kind), T.Kind & "ID", "1401")
                Click(Frm, "btnDelete" & T.Kind)
            Next
            Assert.Equal(Enumerable.Repeat("确定删除选定的记录?", 4), D.Messages)
        End Using
        Assert.False(DBStore.IsExistFeeRatioHouse(1401) Or DBStore.IsExistFeeRatioCompany(1401) Or DBStore.IsExistFeeRatioTempCar(1401) Or DBStore.IsExistFeeRatioCar(1401))
        Assert.Null(DBStore.GetFeeRatioCarByCarPlaceNo("费率-14"))
    End Sub

    ' Jobs 57 and 58 (frm_Users, frm_Roles and their dialogs): a role with a right and a house scope, and a
    ' user of it, added; the role changed to a lesser right and a terminal scope, the user's name and
    ' password changed; the role deleted leaves its user without a role, not an administrator; the user
    ' deleted.
    <Fact>
    Public Sub Job57And58_RoleWithItsRightsAndScope_AndAUserOfIt_AddedEditedDeleted()
        DBStore.AddOwnerDepartment(New CommonDepartment With {.Department = "五八小区"})
        DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 58, .TerminalName = "五八门岗"})
        Solledex.Terminal.LoadTerminalFromDB()
        ' The role's right on 住宅物业缴费 (302), as the wizard's first step shows it.
        Dim Right = Sub(Dlg As Form, Column As String, Value As Boolean) CType(Find(Of DataGridView)(Dlg, "DataGridView1").DataSource, DataTable).Select("ModuleID=302")(0)(Column) = Value
        Using Roles As Form = AddForm(New frm_Roles With {.Tag = 108}), Users As Form = AddForm(New frm_Users With {.Tag = 107}), D As New Dialogs()
            D.Answer(Of frm_Roles_Add)(Sub(F)
                                           SetText(F, "txt_RoleID", "58", "txt_Name", "收费员")
                                           Right(F, "Read", True)
                                           Right(F, "WriteDatabase", True)
                                           Click(F, "btnNext")
                                           Find(Of CheckBox)(F, "chkHouse").Checked = True
                                           SetText(F, "cmbHouse", "五八小区")
                                           Click(F, "btnFinish")
                                       End Sub)
            Find(Of ToolStrip)(Roles, "ToolStrip1").Items("btn_add").PerformClick()
            D.Answer(Of frm_Users_Add)(Sub(F)
                                           SetText(F, "txt_UserName", "li", "txt_NickName", "李四", "txt_Password", "1", "txt_PasswordConfirm", "1", "cbo_Roles", "收费员")
                                           Click(F, "btn_OK")
                                           F.Close()
                                       End Sub)
            Find(Of ToolStrip)(Users, "ToolStrip1").Items("btn_add").PerformClick()
            Assert.True(DBStore.IsExistRoleID(58))
            Assert.Equal("收费员", DBStore.LoadUsers.Select("UserName='li'")(0)("RoleName"))
            Dim Stored As RoleEntity = DBStore.Get_RoleEntityByID(58)
            Assert.True(Stored.IsHouseEnabled)
            Assert.Equal(CULng(Pool.DBCommon.ExecuteScalar("select ID from DepartmentHouse where Department=N'五八小区'")), Stored.HouseID)

            D.Answer(Of frm_Roles_Add)(Sub(F)
                                           SetText(F, "txt_Name", "出纳")
                                           Right(F, "WriteDatabase", False)
                                           Click(F, "btnNext")
                                           Find(Of CheckBox)(F, "chkHouse").Checked = False
                                           Find(Of CheckBox)(F, "chk_EnableTerminal").Checked = True
                                           Find(Of ListBox)(F, "lst_TerminalAvailable").SelectedItem = "58_五八门岗"
                                           Click(F, "btn_ToRight")
                                           Click(F, "btnFinish")
                                       End Sub)
            SelectRow(Find(Of DataGridView)(Roles, "DataGridView1"), "RoleID", "58")
            Find(Of ToolStrip)(Roles, "ToolStrip1").Items("btn_edit").PerformClick()
            D.Answer(Of frm_Users_Add)(Sub(F)
                                           SetText(F, "txt_NickName", "小李", "txt_Password", "2", "txt_PasswordConfirm", "2")
                                           Click(F, "btn_OK")
                                       End Sub)
            SelectRow(Find(Of DataGridView)(Users, "DataGridView1"), "UserName", "li")
            Find(Of ToolStrip)(Users, "ToolStrip1").Items("btn_edit").PerformClick()
            Stored = DBStore.Get_RoleEntityByID(58)
            Assert.Equal({False, True}, {Stored.IsHouseEnabled, Stored.IsTerminalEnabled})
            Assert.Equal({58}, Stored.TerminalList)
            Assert.Equal(1, CInt(DBStore.LoadRolesAccessionByRoleID(58).Rows(0)("Accession")))
            Assert.Equal("出纳", DBStore.LoadUserByUserName("li").Note)
            Assert.True(DBStore.IsUserNamePasswordMatch("li", Pool.Encrypt.EncryptString("2")))

            SelectRow(Find(Of DataGridView)(Roles, "DataGridView1"), "RoleID", "58")
            Find(Of ToolStrip)(Roles, "ToolStrip1").Items("btn_delete").PerformClick()
            Assert.Equal(0, DBStore.LoadRoles(" AND RoleID=58").Rows.Count + DBStore.LoadRolesAccessionByRoleID(58).Rows.Count)
            Assert.Equal(UserEntity.LogonUserType.Normal, DBStore.LoadUserByUserName("li").UserType)
            Find(Of ToolStrip)(Users, "ToolStrip1").Items("btn_Refresh").PerformClick()
            SelectRow(Find(Of DataGridView)(Users, "DataGridView1"), "UserName", "li")
            Find(Of ToolStrip)(Users, "ToolStrip1").Items("btn_delete").PerformClick()
            Assert.Equal({"确定删除选定记录吗", "确定删除选定的记录吗"}, D.Messages)
        End Using
        Assert.False(DBStore.IsExistUserName("li"))
    End Sub

    ' Job 59 (frm_DatabaseConnection, 数据库设置): the server of the settings tested, a new database created on
    ' it with the whole schema and the program pointed at it; the restart it offers is declined.
    <Fact>
    Public Sub Job59_DatabaseDialog_TestsTheServer_CreatesTheDatabase_PointsTheProgramAtIt()
        Try
            Using Frm As New frm_DatabaseConnection, D As New Dialogs(DialogResult.No)
                Frm.Show()
                Assert.Equal({"127.0.0.1," & Server.Port, "sa", "sa"}, {"txt_ServerName", "txt_Account", "txt_Password"}.Select(Function(N) Find(Of TextBox)(Frm, N).Text))
                Click(Frm, "Button1")
                Click(Frm, "btn_TestConnection")
                Click(Frm, "Button2")
                Find(Of TextBox)(Frm, "txt_DatabaseName").Text = "Job59"
                Click(Frm, "btnCreateDatabase")
                Assert.Equal({"连接成功", "创建成功", "保存成功,是否立即重启?"}, D.Messages)
            End Using
            Assert.Equal("Job59", Pool.Func.GetNodeValue("Connection/DatabaseName"))
            Assert.Equal(58, CInt(Pool.DBCommon.ExecuteScalar("select count(*) from sysobjects")))
        Finally
            SqlServerFixture.PointProgramAt("127.0.0.1," & Server.Port)
            Pool.Func.WriteConfig("Application/IsDatabaseUpdated", String.Empty)
        End Try
    End Sub

    ' Job 82 (Terminal): a terminal that connects is online in the program's terminal list and gets the
    ' default door groups 251 to 254, each opening its own door in time zone 1; it is offline once gone.
    <Fact>
    Public Sub Job82_ConnectedTerminal_IsOnlineWithTheDefaultDoorGroups()
        Using Online As New OnlineTerminal
            Dim Group = Function(ID As UShort) New TaldaLia.Service.Actor(New TaldaLia.Service.ExecuteArgz(Online.T.Channel, New TaldaLia.Request.GetOneGroupRequest(1, ID))).SendAndReceive()
            Assert.True(WaitUntil(Function() Group(254).IsCompleted))
            For Each ID As UShort In {251, 252, 253, 254}
                Dim G As TaldaLia.Entity.GroupEntity = Group(ID).CallbackEntity
                Assert.Equal({ID = 251, ID = 252, ID = 253, ID = 254}, {G.Door01Accessible, G.Door02Accessible, G.Door03Accessible, G.Door04Accessible})
                Assert.Equal(1, {G.TimeZoneID01, G.TimeZoneID02, G.TimeZoneID03, G.TimeZoneID04}(ID - 251))
            Next
        End Using
        Assert.Equal(String.Empty, Solledex.Terminal.GetChannelID(1))
    End Sub
End Class
