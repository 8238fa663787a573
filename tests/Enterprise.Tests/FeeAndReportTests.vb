Imports Solledex
Imports Solledex.DBData

''' <summary>
''' The fee forms' pay and undo, the temporary-car fee, the batch upload to the terminal, the reports
''' and the about box, driven as the user drives them (message boxes answered by Dialogs). The receipts
''' are not printed: Mono has no printer here ("No printers are installed.").
''' </summary>
<Collection("SqlServer")>
Public Class FeeAndReportTests

    Public Sub New(ByVal Server As SqlServerFixture)
        Gate.LogOn()
    End Sub

    Private Shared ReadOnly Yes As DialogResult = DialogResult.Yes
    Private Shared ReadOnly No As DialogResult = DialogResult.No
    Private Shared ReadOnly OK As DialogResult = DialogResult.OK

    Private Shared Sub SelectHouse(ByVal Main As Form, ByVal Area As String)
        Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
        Tree.SelectedNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = Area).Nodes(0)
    End Sub

    ''' <summary>
    ''' Opens a report as MainForm does (with the menu's Tag), searches Column for Value when given
    ''' (查询条件), presses 查找 if it has one and returns the host window.
    ''' </summary>
    Private Shared Function Report(ByVal Frm As Form, ByVal Tag As Integer, Optional ByVal Column As String = Nothing, Optional ByVal Value As String = Nothing) As Form
        Frm.Tag = Tag
        Dim Main As Form = Gate.AddForm(Frm)
        If Column IsNot Nothing Then
            Find(Of CheckBox)(Frm, "chkItem").Checked = True
            Find(Of ComboBox)(Frm, "cmbItem").SelectedValue = Column
            Find(Of TextBox)(Frm, "txtValue").Text = Value
        End If
        If Frm.Controls.Find("btnFind", True).Length > 0 Then Click(Frm, "btnFind")
        Return Main
    End Function

    ''' <summary>
    ''' The texts of one column of a grid of the window (the report's paged grid unless named).
    ''' </summary>
    Private Shared Function Cells(ByVal Main As Form, ByVal Column As String, Optional ByVal Grid As String = "DataGridView1") As List(Of String)
        Return Find(Of DataGridView)(Main, Grid).Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(Column).Value)).ToList
    End Function

    ''' <summary>
    ''' The fee whose receipt the print button drew (its preview closed), or Nothing where it found none.
    ''' </summary>
    Private Shared Function Receipt(ByVal Main As Form, ByVal Button As String) As DetailFeeOwner
        Dim Printed As Reflection.FieldInfo = GetType(frm_Fee_Owner).Assembly.GetType("Solledex.PrintOwnerFee").GetField("En", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Printed.SetValue(Nothing, Nothing)
        Using D As New Dialogs(OK)
            D.Answer(Of PrintPreviewDialog)(Sub(F) F.Close())
            Click(Main, Button)
        End Using
        Return CType(Printed.GetValue(Nothing), DetailFeeOwner)
    End Function

    ''' <summary>
    ''' On the house and the shop fee forms: power paid from the peak meter alone (the valley boxes left
    ''' empty), and a fee of the house's own kind whose name holds an apostrophe; that fee's receipt runs
    ''' to its paid-until date, and once it is undone there is no receipt to print.
    ''' </summary>
    Private Shared Sub PowerAndOwnKindOfFeePaid(ByVal Main As Form)
        Find(Of TabControl)(Main, "TabControl1").SelectedIndex = 2
        SetText(Main, "edtFeeValuePower", "120", "edtAmountPower", "0.5")
        Using B As New Dialogs(Yes, OK)
            Click(Main, "btn_feePower")
            Assert.Equal("缴费成功", B.Messages.Last)
        End Using
        Find(Of TabControl)(Main, "TabControl1").SelectedIndex = 3
        Find(Of RadioButton)(Main, "rbtn_others").Checked = True
        Find(Of DateTimePicker)(Main, "edtfcoutdate").Value = Today.AddMonths(1)
        SetText(Main, "cbx_feeStyle", "Children's park", "edtfcFee", "30")
        Using B As New Dialogs(Yes, OK)
            Click(Main, "btn_feeGongtan")
            Assert.Equal("缴费成功", B.Messages.Last)
        End Using
        Dim Fee As DetailFeeOwner = Receipt(Main, "btn_feeGongtanPrint")
        Assert.Equal({30D, Today.AddMonths(1)}, {CObj(Fee.Amount), CObj(Fee.ExpireDate)})
        Using B As New Dialogs(Yes, OK)
            Click(Main, "btn_feeGongtanUn")
        End Using
        Assert.Null(Receipt(Main, "btn_feeGongtanPrint"))
    End Sub

    ' Job 15: 1.5 a square metre a month for 80 m², 3 months: 360 paid from the start date, shown in
    ' the house's history and in 物业缴费明细表; undone, the house has no fee left; then its power and a
    ' fee of its own kind.
    <Fact>
    Public Sub Job15_HouseFeePaid_ShowsInHistoryAndReport_ThenUndone()
        DBStore.AddFeeRatioHouse(New FeeRatio With {.FeeID = 151, .FeeName = "住宅", .FeeValue = 1.5D, .Note = "住宅1.5元"})
        Dim HouseID As ULong = AddHouse(Para.TypeOfDepartment.Owner, "翠湖苑", "2-202", 151)
        Using Main As Form = Gate.AddForm(New frm_Fee_Owner)
            SelectHouse(Main, "翠湖苑")
            Dim Start As Date = Find(Of DateTimePicker)(Main, "dtpStartDate").Value.Date
            Find(Of TextBox)(Main, "txtMonthCount").Text = "3"
            Using B As New Dialogs(Yes, No)
                Click(Main, "btnFee")
                Assert.Equal("缴费成功，打印缴费凭条吗?", B.Messages.Last)
            End Using
            Dim Fee As DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
            Assert.Equal({360D, 3D, 151D, 1.5D, CDec(Para.TypeOfFeeStyle.Monthly)}, {Fee.Amount, Fee.RawAmount, Fee.FeeID, Fee.FeeValue, CDec(Fee.FeeStyle)})
            Assert.Equal({Start, Start.AddMonths(3)}, {Fee.BeginDate, Fee.ExpireDate})
            Assert.Equal({"固定规则", "3", "360.00"}, {"FeeStyleString", "RawAmount", "Amount"}.Select(Function(c) Cells(Main, c)(0)))

            Using Rep As Form = Report(New frmReportFee_Owner(0), 713, "Department", "翠湖苑")
                Assert.Equal({"翠湖苑\2-202", "住宅1.5元", "360.00", "缴费成功"}, {"Department", "FName", "Amount", "FeeStateString"}.Select(Function(c) Cells(Rep, c)(0)))
            End Using

            Using B As New Dialogs(Yes, OK)
                Click(Main, "btnUnFee")
                Assert.Equal("撤销成功", B.Messages.Last)
            End Using
            Assert.Null(DBStore.GetLatestOwnerFeeDetail(HouseID))
            Assert.Equal({"撤销缴费", "缴费成功"}, Cells(Main, "FeeStateString"))
            PowerAndOwnKindOfFeePaid(Main)
        End Using
    End Sub

    ' Job 16: a shop pays a free amount up to a date of its choosing (缴费方式2), then its water: 30
    ' units at 2.5 from a first reading of 0 is 75, undone by a reversing row; then its power and a fee
    ' of its own kind.
    <Fact>
    Public Sub Job16_ShopPaysAFreeAmountAndItsWater_WaterUndone()
        Dim HouseID As ULong = AddHouse(Para.TypeOfDepartment.Company, "金街商场", "A-16", 0)
        Using Main As Form = Gate.AddForm(New frm_Fee_Company)
            SelectHouse(Main, "金街商场")
            Dim Start As Date = Find(Of DateTimePicker)(Main, "dtpStartDate").Value.Date
            Find(Of RadioButton)(Main, "radFee2").Checked = True
            Find(Of TextBox)(Main, "txtFeeValue2").Text = "500"
            Find(Of DateTimePicker)(Main, "dtpExpireDate").Value = Start.AddMonths(6)
            Using B As New Dialogs(Yes, No)
                Click(Main, "btnFee")
                Assert.Equal(2, B.Messages.Count)
            End Using
            Dim Fee As DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
            Assert.Equal({500D, CDec(Para.TypeOfFeeStyle.DirectCash)}, {Fee.Amount, CDec(Fee.FeeStyle)})
            Assert.Equal({Start, Start.AddMonths(6)}, {Fee.BeginDate, Fee.ExpireDate})
            Assert.Equal(1, CInt(Pool.DBCommon.ExecuteScalar("select DepType from DetailFeeOwner where ID=" & Fee.ID)))

            Find(Of TabControl)(Main, "TabControl1").SelectedIndex = 1
            Find(Of TextBox)(Main, "edtFeeValue").Text = "30"
            Find(Of TextBox)(Main, "edtAmount").Text = "2.5"
            Assert.Equal("75.00", Find(Of TextBox)(Main, "edtAmountTotal").Text)
            Using B As New Dialogs(Yes, OK)
                Click(Main, "btn_feeWater")
                Assert.Equal("缴费成功", B.Messages.Last)
            End Using
            ' The next bill is measured from the reading just paid; once undone, from none.
            Assert.Equal("30", Find(Of TextBox)(Main, "edtscFeeValue").Text)
            Using B As New Dialogs(Yes, OK)
                Click(Main, "btn_feeWaterUn")
                Assert.Equal("撤销成功", B.Messages.Last)
            End Using
            Assert.Equal("", Find(Of TextBox)(Main, "edtscFeeValue").Text)
            Assert.Equal({"撤销记录", "已撤销"}, Cells(Main, "状态", "dgv_waterlist"))
            Assert.Equal({"-75.00", "75.00"}, Cells(Main, "缴费总额", "dgv_waterlist"))
            PowerAndOwnKindOfFeePaid(Main)
        End Using
    End Sub

    ' Job 17: a car whose place has the rate 300 for 3 months, found by its number; 6 months cost 600
    ' (100 a month) and the new expiry goes onto the car (no phone or mail stored) and into 停车缴费明细表;
    ' undone; then the car, which a shared fee waits for, prepays its shared water, whose receipt runs
    ' to the paid-until date and is gone once the fee is undone.
    <Fact>
    Public Sub Job17_FixedCarFeePaid_ShowsInReport_ThenUndone_AndSharedWaterPaid()
        DBStore.AddFeeRatioCar(New FeeRatioCar With {.FeeID = 171, .FeeName = "月租", .FeeValue = 300, .CountNumber = 3, .CountUnit = FeeRatioCar.UnitDefine.月, .Note = "月租300"})
        DBStore.AddCarPlace(New CarPlace With {.PlaceNo = "P-171", .CarNo = "粤B17171", .FeeRatio = 171})
        DBStore.AddOwner(New Owner With {.UserID = 1717, .UserName = "赵六", .DepType = Para.TypeOfPerson.HouseCar, .CardNo = "", .CardState = 1,
                                         .CarNo = "粤B17171", .CarColor = "白", .PersonalPhone = "", .Email = "", .CardExpireFrom = Today, .CardExpireDate = Today})
        Dim CarID As ULong = CULng(DBStore.LoadAllCar(" AND Persons.UserID=1717").Rows(0)("ID"))
        Pool.DBCommon.ExecuteNonQuery("update Persons set PersonalPhone=NULL,Email=NULL where ID=" & CarID)
        ' A running system has its system parameters; the card type 0 there is the Mifare card, not Bluetooth.
        Pool.DBCommon.ExecuteNonQuery("insert into sysPara(Flag,carCardType) values(0,0)")
        Try
            Using Main As Form = Gate.AddForm(New frm_Fee_CarStatic)
                Find(Of TabControl)(Main, "TabControl1").SelectedIndex = 1
                Find(Of TextBox)(Main, "edtfcFee").Text = "120"
                Using B As New Dialogs(Yes)
                    Click(Main, "btn_feeGongtan")
                    Assert.Equal({"请先选择车辆"}, B.Messages)
                End Using
                Find(Of TabControl)(Main, "TabControl1").SelectedIndex = 0
                Using D As New Dialogs()
                    D.Answer(Of frmFindOwner)(Sub(F)
                                                  Find(Of ComboBox)(F, "cmbBox").SelectedValue = "CarNo"
                                                  Find(Of TextBox)(F, "txtValue").Text = "粤B17171"
                                                  Click(F, "btnFind")
                                                  Find(Of DataGridView)(F, "DataGridView1").Rows(0).Selected = True
                                                  Click(F, "btnOK")
                                              End Sub)
                    Click(Main, "btnFind")
                End Using
                Assert.Equal({"赵六", "P-171"}, {Find(Of TextBox)(Main, "txtUserName").Text, Find(Of TextBox)(Main, "txtCarPlaceNo").Text})
                Dim Start As Date = Find(Of DateTimePicker)(Main, "dtpStartDate").Value.Date
                Find(Of TextBox)(Main, "txtMonthCount").Text = "6"
                Assert.Equal("600", Find(Of TextBox)(Main, "txtFeeValue1").Text)
                Using B As New Dialogs(Yes, No)
                    Click(Main, "btnFee")
                    Assert.Equal(2, B.Messages.Count)
                End Using
                Dim Fee As DetailFeeOwner = DBStore.GetLatestStaticCarFeeDetail(CarID)
                Assert.Equal({600D, 6D, 171D}, {Fee.Amount, Fee.RawAmount, Fee.FeeID})
                Assert.Equal({Start.AddMonths(6), Start.AddMonths(6)}, {Fee.ExpireDate, CDate(DBStore.LoadAllCar(" AND Persons.UserID=1717").Rows(0)("CardExpireDate"))})
                Assert.Equal("600.00", Cells(Main, "Amount")(0))
                Using Rep As Form = Report(New frmReportFee_Owner(1), 714)
                    Assert.Equal({"月租300", "600.00"}, {"FName", "Amount"}.Select(Function(c) Cells(Rep, c)(0)))
                End Using
                Using B As New Dialogs(Yes, OK)
                    Click(Main, "btnUnFee")
                    Assert.Equal("撤销成功", B.Messages.Last)
                End Using
                Assert.Null(DBStore.GetLatestStaticCarFeeDetail(CarID))

                Find(Of TabControl)(Main, "TabControl1").SelectedIndex = 1
                Find(Of RadioButton)(Main, "rbtn_water").Checked = True
                Find(Of DateTimePicker)(Main, "edtfcoutdate").Value = Today.AddMonths(1)
                Find(Of TextBox)(Main, "edtfcFee").Text = "120"
                Using B As New Dialogs(Yes, OK)
                    Click(Main, "btn_feeGongtan")
                    Assert.Equal("缴费成功", B.Messages.Last)
                End Using
                Assert.Equal({"水费", "120.00"}, {Cells(Main, "类型", "dgv_commonlist")(0), Cells(Main, "缴费总额", "dgv_commonlist")(0)})
                Assert.Equal(Today.AddMonths(1), Receipt(Main, "btn_feeGongtanPrint").ExpireDate)
                Using B As New Dialogs(Yes, OK)
                    Click(Main, "btn_feeGongtanUn")
                End Using
                Assert.Null(Receipt(Main, "btn_feeGongtanPrint"))
            End Using
        Finally
            Pool.DBCommon.ExecuteNonQuery("delete from sysPara")
        End Try
    End Sub

    ' Job 18: a temporary card issued at the gate and read out at once falls in the first band (up to
    ' 60 minutes, 5); paid, the card is marked paid and 临时停车收费明细表 shows the fee; undone.
    <Fact>
    Public Sub Job18_TempCarFeePaidFromItsCard_ShowsInReport_ThenUndone()
        DBStore.AddFeeRatioTempCar(New FeeRatioTempCar With {.FeeID = 181, .FeeName = "首小时", .StartTime = 0, .EndTime = 60, .FeeValue = 5})
        DBStore.AddFeeRatioTempCar(New FeeRatioTempCar With {.FeeID = 182, .FeeName = "全天", .StartTime = 61, .EndTime = 1440, .FeeValue = 20})
        Dim Msg As String = Nothing, Car As Pool.Mifare.TempCar = Nothing
        Dim Port As Integer = StandIn.FreePort, Cards As String = IO.Path.Combine(IO.Path.GetTempPath(), "FeeAndReportTests-cards.txt")
        IO.File.Delete(Cards)
        Pool.Func.WriteConfig("Devices/MifareReader", "127.0.0.1:" & Port)
        Using Reader As New StandIn("MifareReader", Port, Cards, "serve", Port.ToString)
            StandIn.Run("MifareReader", Cards, "put", "18001")
            Assert.True(Pool.MifareCenter.SetTempCarIn(Msg), Msg)
            ' As the gate monitor's 临时车出场 does once the card is checked: the fee dialog for the card read out.
            Assert.True(Pool.MifareCenter.ReadTempCarOut(Car, Msg), Msg)
            Using Frm As New frm_Fee_TempCar(Car, True)
                Frm.ReadCard(Car.CardNo, Car.InTime)
                Frm.Show()
                Assert.Equal("5", Find(Of TextBox)(Frm, "txtFee").Text)
                Using B As New Dialogs(OK)
                    Click(Frm, "btnFee")
                    Assert.Equal({"缴费成功!"}, B.Messages)
                End Using
                Assert.Equal(DialogResult.OK, Frm.DialogResult)
            End Using
            Assert.False(Pool.MifareCenter.ReadTempCarOut(Car, Msg))
            Assert.Equal("此卡已缴费", Msg)
        End Using
        IO.File.Delete(Cards)
        Using Rep As Form = Report(New frmReportFee_TempCar, 715)
            Assert.Equal({"18001", "5.00", "缴费成功"}, {"CardNo", "Amount", "FeeStateString"}.Select(Function(c) Cells(Rep, c)(0)))
        End Using
        Using Frm As New frm_Fee_TempCar
            Frm.Show()
            Frm.ReadCard("18001", Now)
            Using B As New Dialogs(Yes, OK)
                Click(Frm, "btnUnFee")
                Assert.Equal("撤销成功!", B.Messages.Last)
            End Using
        End Using
        Assert.Null(DBStore.GetLatestTempCarFeeDetail("18001"))
    End Sub

    ' Jobs 12 and 13: 人员批量上传 and 车辆批量上传 list the people and the cars; the selected ones reach
    ' the terminal of their doors (the stand-in) with the group of each door they may pass.
    <Fact>
    Public Sub Job12And13_PersonsAndCarsUploadedToTheTerminalsOfTheirDoors()
        DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 1, .TerminalName = "北门岗"})
        Dim UserDoor As New Door With {.DoorName = "北门", .TerminalID = 1, .DoorIndex = 1, .DoorType = Para.TypeOfDoor.UserWay}
        Dim CarDoor As New Door With {.DoorName = "北车道", .TerminalID = 1, .DoorIndex = 2, .DoorType = Para.TypeOfDoor.CarWay}
        DBStore.AddDoor(UserDoor)
        DBStore.AddDoor(CarDoor)
        DBStore.AddOwner(New Owner With {.UserID = 1201, .UserName = "钱七", .DepType = Para.TypeOfPerson.House, .CardState = 1, .CheckExpire = True,
                                         .CardExpireFrom = Today, .CardExpireDate = Today.AddYears(1), .DoorList = New List(Of Integer) From {UserDoor.DoorID}})
        DBStore.AddOwner(New Owner With {.UserID = 1301, .UserName = "孙八", .DepType = Para.TypeOfPerson.HouseCar, .CarNo = "粤B13131", .CardState = 1,
                                         .CardExpireFrom = Today, .CardExpireDate = Today.AddYears(1), .DoorList = New List(Of Integer) From {CarDoor.DoorID}})
        Try
            Using Online As New OnlineTerminal
                Dim Channel As String = Online.T.Channel
                For Each Upload In {New With {.Dep = 4, .Tag = 112, .Name = "钱七", .UserID = 1201UI, .Groups = {251, 0}},
                                    New With {.Dep = 3, .Tag = 113, .Name = "孙八", .UserID = 1301UI, .Groups = {0, 252}}}
                    Using Main As Form = Report(New frm_OwnerBatchUpload(Upload.Dep), Upload.Tag)
                        Find(Of TextBox)(Main, "txtValue").Text = Upload.Name
                        Click(Main, "btnFind")
                        Assert.Equal({Upload.Name}, Cells(Main, "UserName"))
                        Find(Of ToolStrip)(Main, "ToolStrip1").Items("btnSelectAll").PerformClick()
                        ' No message box: the batch's one note.
                        Using B As New Dialogs()
                            Find(Of ToolStrip)(Main, "ToolStrip1").Items("btnUpload").PerformClick()
                            Assert.StartsWith("执行成功", Assert.Single(B.Messages))
                        End Using
                    End Using
                    Dim Read As TaldaLia.Entity.GetUserDataEntity = New TaldaLia.Service.Actor(New TaldaLia.Service.ExecuteArgz(Channel, New TaldaLia.Request.GetUserDataRequest(1, Upload.UserID))).SendAndReceive().CallbackEntity
                    Assert.Equal(Upload.Name, Read.UserName)
                    Assert.Equal(Upload.Groups, {CInt(Read.Group01), CInt(Read.Group02)})
                Next
            End Using
        Finally
            DBStore.DeleteDoor(UserDoor.DoorID)
            DBStore.DeleteDoor(CarDoor.DoorID)
            DBStore.DeleteTerminal(1)
        End Try
    End Sub

    ' Jobs 33 to 40, 43 and 44: the information and access reports, opened as the menu opens them and
    ' searched by a column, show the houses, shops, car place, people and cars put in the database,
    ' with the doors each may pass and, per door, who may pass it; a page exports to Excel.
    <Fact>
    Public Sub Jobs33To40And43To44_InformationAndAccessReports_ShowTheRowsOfTheDatabase()
        Dim HouseDid As String = Nothing, ShopDid As String = Nothing
        AddHouse(Para.TypeOfDepartment.Owner, "报表花园", "5-501", 0, HouseDid)
        AddHouse(Para.TypeOfDepartment.Company, "报表广场", "B-02", 0, ShopDid)
        Dim TerDid As String = DBStore.AddTerminalDepartment(New CommonDepartment With {.Department = "报表楼"})
        DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 74, .TerminalName = "报表门岗", .Department = TerDid})
        Dim UserDoor As New Door With {.DoorName = "报表人行门", .TerminalID = 74, .DoorIndex = 1, .DoorType = Para.TypeOfDoor.UserWay}
        Dim CarDoor As New Door With {.DoorName = "报表车道", .TerminalID = 74, .DoorIndex = 2, .DoorType = Para.TypeOfDoor.CarWay}
        DBStore.AddDoor(UserDoor)
        DBStore.AddDoor(CarDoor)
        DBStore.AddOwner(New Owner With {.UserID = 3301, .UserName = "周一", .DepType = Para.TypeOfPerson.House, .Department = HouseDid, .CardState = 1,
                                         .CardExpireFrom = Today, .CardExpireDate = Today, .DoorList = New List(Of Integer) From {UserDoor.DoorID}})
        DBStore.AddOwner(New Owner With {.UserID = 3302, .UserName = "吴二", .DepType = Para.TypeOfPerson.HouseCar, .Department = HouseDid, .CarNo = "粤B33333",
                                         .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today, .DoorList = New List(Of Integer) From {CarDoor.DoorID}})
        DBStore.AddOwner(New Owner With {.UserID = 3303, .UserName = "郑三", .DepType = Para.TypeOfPerson.Company, .Department = ShopDid, .CardState = 1,
                                         .CardExpireFrom = Today, .CardExpireDate = Today})
        DBStore.AddCarPlace(New CarPlace With {.PlaceNo = "C-33", .CarNo = "粤B33333", .CarUserName = "吴二"})

        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "FeeAndReportTests-701.xlsx")
        Using Rep As Form = Report(New frmReportBasic_House(0), 701, "HNo", "5-501")
            Assert.Equal({"报表花园\5-501"}, Cells(Rep, "Department"))
            Pool.Export.ExportDGV(Find(Of DataGridView)(Rep, "DataGridView1"), FileName)
        End Using
        Using Book As New NPOI.XSSF.UserModel.XSSFWorkbook(FileName)
            Dim Sheet As NPOI.SS.UserModel.ISheet = Book.GetSheetAt(0)
            Assert.Equal({"房号", "物业地址"}, {Sheet.GetRow(0).GetCell(0).StringCellValue, Sheet.GetRow(0).GetCell(1).StringCellValue})
            Assert.Equal({"5-501", "报表花园\5-501"}, {Sheet.GetRow(1).GetCell(0).StringCellValue, Sheet.GetRow(1).GetCell(1).StringCellValue})
        End Using
        IO.File.Delete(FileName)
        Using Rep As Form = Report(New frmReportBasic_House(1), 702, "HNo", "B-02")
            Assert.Equal({"报表广场\B-02"}, Cells(Rep, "Department"))
        End Using
        Using Rep As Form = Report(New frmReportBasic_CarPlace, 703, "PlaceNo", "C-33")
            Assert.Equal({"粤B33333"}, Cells(Rep, "CarNo"))
        End Using
        For Each Owners In {New With {.Dep = 0, .Tag = 704, .Name = "周一", .Column = "Department", .Value = "报表花园\5-501"},
                            New With {.Dep = 1, .Tag = 705, .Name = "吴二", .Column = "CarNo", .Value = "粤B33333"},
                            New With {.Dep = 2, .Tag = 706, .Name = "郑三", .Column = "Department", .Value = "报表广场\B-02"},
                            New With {.Dep = 3, .Tag = 707, .Name = "吴二", .Column = "CarNo", .Value = "粤B33333"},
                            New With {.Dep = 4, .Tag = 709, .Name = "周一", .Column = "Department", .Value = "报表花园\5-501"}}
            Using Rep As Form = Report(New frmReportBasic_Owner(Owners.Dep), Owners.Tag, "UserName", Owners.Name)
                Assert.Equal({Owners.Value}, Cells(Rep, Owners.Column))
                If Owners.Dep >= 3 Then
                    Find(Of DataGridView)(Rep, "DataGridView1").Rows(0).Selected = True
                    Assert.Equal({If(Owners.Dep = 3, "报表车道", "报表人行门")}, Cells(Rep, "DoorName", "dgvDetail"))
                End If
            End Using
        Next
        For Each Way In {New With {.Type = Para.TypeOfDoor.UserWay, .Tag = 711, .Door = UserDoor, .Name = "周一"},
                         New With {.Type = Para.TypeOfDoor.CarWay, .Tag = 712, .Door = CarDoor, .Name = "吴二"}}
            Using Rep As Form = Report(New frmReportDoor_Access(Way.Type), Way.Tag)
                Dim Tree As TreeView = Find(Of TreeView)(Rep, "TreeView1")
                Tree.SelectedNode = Tree.Nodes.Find(CStr(Way.Door.DoorID), True).Single(Function(n) n.Text = Way.Door.DoorName)
                Assert.Equal({Way.Name}, Cells(Rep, "UserName", "dgvUser"))
            End Using
        Next
        DBStore.DeleteDoor(UserDoor.DoorID)
        DBStore.DeleteDoor(CarDoor.DoorID)
        DBStore.DeleteTerminal(74)
    End Sub

    ' Jobs 41, 42, 49, 50 and 51: the car and person door logs, the SMS and mail logs and the
    ' operation log show their newest rows first.
    <Fact>
    Public Sub Jobs41To42And49To51_LogReports_ShowTheNewestRows()
        DBStore.AddOwner(New Owner With {.UserID = 4101, .UserName = "冯四", .DepType = Para.TypeOfPerson.House, .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today})
        DBStore.AddOwner(New Owner With {.UserID = 4201, .UserName = "陈五", .DepType = Para.TypeOfPerson.HouseCar, .CarNo = "粤B42424", .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today})
        Pool.DBCommon.ExecuteNonQuery("insert into DoorLog(DateTime,TerminalID,DoorNo,LogIndex,UserID,CardNo,EventAlarmCode,DepType) values(getdate(),75,1,1,4101,'','Authorized User',0) " &
                                      "insert into DoorLog(DateTime,TerminalID,DoorNo,LogIndex,UserID,CardNo,EventAlarmCode,DepType) values(getdate(),75,2,2,4201,'','Authorized User',1)")
        DBStore.WriteSMSLog(New SMSLog With {.Phone = "13900004901", .Message = "物业费欠费通知", .IsSuccess = True, .LogType = SMSLog.TypeOfLog.SMS})
        DBStore.WriteSMSLog(New SMSLog With {.Phone = "owner50@example.com", .Message = "物业费欠费通知", .IsSuccess = True, .LogType = SMSLog.TypeOfLog.Email})
        Pool.Func.WriteLog("日志报表", "冯四")
        For Each Log In {New With {.Frm = CType(New frmReportCar_Log(0), Form), .Tag = 708, .Column = "UserName", .Value = "陈五"},
                         New With {.Frm = CType(New frmReportCar_Log(1), Form), .Tag = 710, .Column = "UserName", .Value = "冯四"},
                         New With {.Frm = CType(New frm_SMSLog(SMSLog.TypeOfLog.SMS), Form), .Tag = 717, .Column = "Phone", .Value = "13900004901"},
                         New With {.Frm = CType(New frm_SMSLog(SMSLog.TypeOfLog.Email), Form), .Tag = 718, .Column = "Phone", .Value = "owner50@example.com"},
                         New With {.Frm = CType(New frm_SystemLog, Form), .Tag = 719, .Column = "Detail", .Value = "冯四"}}
            Using Rep As Form = Report(Log.Frm, Log.Tag)
                Assert.Equal(Log.Value, Cells(Rep, Log.Column)(0))
                If TypeOf Log.Frm Is frm_SystemLog Then
                    ' With the details shown, the selected row's operation fills them.
                    Find(Of ToolStrip)(Rep, "ToolStrip1").Items("btn_ShowDetail").PerformClick()
                    Find(Of DataGridView)(Rep, "DataGridView1").ClearSelection()
                    Find(Of DataGridView)(Rep, "DataGridView1").Rows(0).Selected = True
                    Assert.Equal("日志报表", Find(Of TextBox)(Rep, "txt_Action").Text)
                End If
            End Using
        Next
    End Sub

    ' Job 48: 收费汇总表 over today counts the fees paid now, kind by kind and in total; over
    ' yesterday it has none.
    <Fact>
    Public Sub Job48_FeeSum_CountsTheFeesOfTheDateRange()
        Using Rep As Form = Report(New frmReportFee_Sum, 716)
            Dim Sum = Function() Cells(Rep, "ModuleName", "dgvSum").Zip(Cells(Rep, "Amount", "dgvSum"), Function(k, v) New With {k, v}).ToDictionary(Function(x) x.k, Function(x) Val(x.v))
            Find(Of DateTimePicker)(Rep, "dtpFrom").Value = Today
            Find(Of DateTimePicker)(Rep, "dtpTo").Value = Today
            Click(Rep, "btnFind")
            Dim Before = Sum()
            DBStore.AddOwnerFee(New DetailFeeOwner With {.HouseID = 4801, .Amount = 100, .BeginDate = Today, .ExpireDate = Today.AddMonths(1)})
            DBStore.AddStaticCarFee(New DetailFeeOwner With {.HouseID = 4802, .Amount = 50, .BeginDate = Today, .ExpireDate = Today.AddMonths(1)})
            DBStore.AddTempCarFee(New DetailFeeTempCar With {.CardNo = "48001", .Amount = 7, .InTime = Now, .OutTime = Now})
            Click(Rep, "btnFind")
            Dim After = Sum()
            Assert.Equal({100.0, 50.0, 7.0, 157.0}, {"物业缴费", "停车缴费", "临时车辆缴费", "合计"}.Select(Function(k) After(k) - Before(k)))
            Find(Of DateTimePicker)(Rep, "dtpFrom").Value = Today.AddDays(-1)
            Find(Of DateTimePicker)(Rep, "dtpTo").Value = Today.AddDays(-1)
            Click(Rep, "btnFind")
            Assert.Equal(0.0, Sum()("合计"))
        End Using
    End Sub

    ' Job 65: 关于 shows the program's title, version and copyright.
    <Fact>
    Public Sub Job65_AboutShowsTitleAndVersion()
        Using Frm As New frm_About
            Frm.Show()
            Assert.Equal({"物业管理系统", "版本 2.05", "Copyright © 2026"}, {"ApplicationTitle", "Version", "Copyright"}.Select(Function(n) Frm.Controls(n).Text))
            Click(Frm, "btnOK")
            Assert.True(Frm.IsDisposed)
        End Using
    End Sub
End Class
