Imports Solledex
Imports Solledex.DBData
Imports NPOI.XSSF.UserModel

''' <summary>
''' The information forms (houses, shops, car places), the person and car dialogs, the finders and the
''' Excel import, driven as a user drives them. Their modal dialogs (InputBox, message boxes, the
''' person and car dialogs, the finders, the file dialog) are answered by Dialogs; every message box is
''' one a test expects.
''' </summary>
<Collection("SqlServer")>
Public Class HouseAndOwnerTests
    Implements IDisposable

    Private ReadOnly D As New Dialogs()

    Public Sub New(ByVal Server As SqlServerFixture)
        Gate.LogOn()
    End Sub

    ' A dialog a test waited for in vain must not be answered in the next test.
    Public Sub Dispose() Implements IDisposable.Dispose
        D.Dispose()
        Assert.Empty(D.Unanswered)
    End Sub

    ' Fills the car dialog and saves the car.
    Private Shared Sub SaveCar(ByVal F As Form, ByVal UserID As String, ByVal CarNo As String, ByVal FeeID As Integer)
        Find(Of TextBox)(F, "txtUserID").Text = UserID
        Find(Of TextBox)(F, "txtCarNo").Text = CarNo
        Find(Of TextBox)(F, "txtUserName").Text = "车主" & UserID
        Find(Of ComboBox)(F, "cmbCarStyle").SelectedIndex = 3
        Find(Of ComboBox)(F, "cmbHouseFeeRatio").SelectedValue = FeeID
        Click(F, "btnOK")
    End Sub

    Private Shared Function Node(ByVal Parent As TreeNode, ByVal Text As String) As TreeNode
        Return Parent.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = Text)
    End Function

    <Fact>
    Public Sub Job9_HouseAddedUnderANode_WithOwnerAndCar_ShownInItsGrids()
        DBStore.AddOwnerDepartment(New CommonDepartment With {.Department = "九号院"})
        DBStore.AddFeeRatioHouse(New FeeRatio With {.FeeID = 901, .FeeName = "住宅", .FeeValue = 2D, .Note = "住宅2元"})
        DBStore.AddFeeRatioCar(New FeeRatioCar With {.FeeID = 902, .FeeName = "月卡", .FeeValue = 150D, .CountNumber = 1, .Note = "月卡150元"})
        Using Main As Form = Gate.AddForm(New frm_HouseAndOwner)
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            Dim Yard As TreeNode = Node(Tree.Nodes(0), "九号院")
            Tree.SelectedNode = Yard
            D.Input("9-101")
            Click(Main, "btnAddHouse")
            Dim House As TreeNode = Node(Yard, "9-101")
            Tree.SelectedNode = House
            Find(Of TextBox)(Main, "txtHouseSIze").Text = "89.5"
            Find(Of TextBox)(Main, "txtHouseUsername").Text = "王五"
            Find(Of TextBox)(Main, "txtHouseFamilyPhone").Text = "025-1234"
            Find(Of ComboBox)(Main, "cmbHouseFeeRatio").SelectedValue = 901
            Find(Of ComboBox)(Main, "cmbHouseIsRent").SelectedIndex = 1
            Click(Main, "btnSaveHouse")

            D.Answer(Of frm_OwnerAdd)(Sub(F)
                                       Find(Of TextBox)(F, "txtUserID").Text = "9101"
                                       Find(Of TextBox)(F, "txtUserName").Text = "王五"
                                       Click(F, "btnOK")
                                   End Sub)
            Click(Main, "btnAddUser")
            D.Answer(Of frm_OwnerCarAdd)(Sub(F) SaveCar(F, "9102", "苏A9102", 902))
            Click(Main, "btnAddCar")
            Assert.Equal("王五", Find(Of DataGridView)(Main, "dgvOwner").Rows.Cast(Of DataGridViewRow).Single().Cells("UserName").Value)
            Dim Car As DataGridViewRow = Find(Of DataGridView)(Main, "dgvCar").Rows.Cast(Of DataGridViewRow).Single()
            Assert.Equal({"苏A9102", "电动车", "902"}, {Car.Cells("CarNo").Value, Car.Cells("CarStyleString").Value, Car.Cells("carFeeRatiobz").Value.ToString})
            ' Opened to modify, the person dialog may upload: the administrator may operate terminals.
            Dim CanUpload As Boolean
            D.Answer(Of frm_OwnerAdd)(Sub(F)
                                       CanUpload = Find(Of Button)(F, "btnUpload").Enabled
                                       F.Close()
                                   End Sub)
            Find(Of TabPage)(Main, "TabOwner").ContextMenuStrip.Items("btnModifyUser").PerformClick()
            Assert.True(CanUpload)

            ' Back on the house, its saved fields show again.
            Tree.SelectedNode = Yard
            Assert.Equal("", Find(Of TextBox)(Main, "txtHouseUsername").Text)
            Tree.SelectedNode = House
            Assert.Equal({"王五", "025-1234", "89.5"}, {"txtHouseUsername", "txtHouseFamilyPhone", "txtHouseSIze"}.Select(Function(n) Find(Of TextBox)(Main, n).Text))
            Assert.Equal(1, Find(Of ComboBox)(Main, "cmbHouseIsRent").SelectedIndex)
            Assert.Equal(901, CInt(Find(Of ComboBox)(Main, "cmbHouseFeeRatio").SelectedValue))
        End Using
        Assert.Equal({"保存成功"}, D.Messages)
    End Sub

    <Fact>
    Public Sub Job10_ShopAddedAndSaved_ItsCarAddedAndDeleted()
        DBStore.AddCompanyDepartment(New CommonDepartment With {.Department = "十号商场"})
        DBStore.AddFeeRatioCompany(New FeeRatio With {.FeeID = 1001, .FeeName = "商铺", .FeeValue = 5D, .Note = "商铺5元"})
        Using Main As Form = Gate.AddForm(New frm_CompanyAndEmployee)
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            Dim Mall As TreeNode = Node(Tree.Nodes(0), "十号商场")
            Tree.SelectedNode = Mall
            D.Input("10-01")
            Click(Main, "btnAddHouse")
            Tree.SelectedNode = Node(Mall, "10-01")
            Find(Of TextBox)(Main, "txtHouseSIze").Text = "120"
            Find(Of TextBox)(Main, "txtHouseFullname").Text = "十号商场便利店"
            Find(Of ComboBox)(Main, "cmbHouseFeeRatio").SelectedValue = 1001
            Click(Main, "btnSaveHouse")

            D.Answer(Of frm_OwnerCarAdd)(Sub(F) SaveCar(F, "9201", "苏A9201", 0))
            Click(Main, "btnAddCar")
            Dim Cars As DataGridView = Find(Of DataGridView)(Main, "dgvCar")
            Assert.Equal("苏A9201", Cars.Rows.Cast(Of DataGridViewRow).Single().Cells("CarNo").Value)
            Cars.Rows(0).Selected = True
            Find(Of TabPage)(Main, "TabCar").ContextMenuStrip.Items("btnDeleteCar").PerformClick()
            Assert.Equal(0, Cars.RowCount)
        End Using
        Dim Shop As DataRow = DBStore.LoadCompanyPage(1, 50, " AND HNo=N'10-01'", 0, Nothing).Rows(0)
        Assert.Equal({"十号商场便利店", "120", "1001"}, {Shop("FullName"), Shop("HSize").ToString, Shop("HFeeRatio").ToString})
        Assert.False(DBStore.IsOwnerCarNoInUsing("苏A9201"))
        Assert.Equal({"保存成功", "是否删除选定的车辆?"}, D.Messages)
    End Sub

    <Fact>
    Public Sub Job11_CarPlaceAdded_ItsCarFoundAndSaved()
        DBStore.AddCarDepartment(New CommonDepartment With {.Department = "十一号车库"})
        DBStore.AddFeeRatioCar(New FeeRatioCar With {.FeeID = 1101, .FeeName = "年卡", .FeeValue = 1200D, .CountNumber = 1, .CountUnit = FeeRatioCar.UnitDefine.年, .Note = "年卡1200元"})
        Using Car As New frm_OwnerCarAdd(Para.TypeOfPerson.HouseCar)
            Car.Show()
            SaveCar(Car, "9301", "苏A9301", 1101)
        End Using
        Using Main As Form = Gate.AddForm(New frm_CarPlace)
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            Dim Garage As TreeNode = Node(Tree.Nodes(0), "十一号车库")
            Tree.SelectedNode = Garage
            D.Input("P-11")
            Click(Main, "btnAdd")
            Tree.SelectedNode = Node(Garage, "P-11")
            Find(Of TextBox)(Main, "txtHouseSIze").Text = "12"
            Find(Of ComboBox)(Main, "cmbHouseFeeRatio").SelectedValue = 1101
            D.Answer(Of frmFindOwner)(Sub(F)
                                       Find(Of ComboBox)(F, "cmbBox").SelectedValue = "CarNo"
                                       Find(Of TextBox)(F, "txtValue").Text = "苏A93"
                                       Click(F, "btnFind")
                                       Find(Of DataGridView)(F, "DataGridView1").Rows(0).Selected = True
                                       Click(F, "btnOK")
                                   End Sub)
            Click(Main, "btnFindCar")
            Assert.Equal("苏A9301", Find(Of TextBox)(Main, "txtCarNo").Text)
            Click(Main, "btnSaveHouse")
            Assert.Equal("车主9301", Find(Of TextBox)(Main, "txtCarUserName").Text)
        End Using
        Dim Place As DataRow = DBStore.LoadCarPlacePage(1, 50, " AND PlaceNo=N'P-11'", 0, Nothing).Rows(0)
        Assert.Equal({"苏A9301", "12", "1101"}, {Place("CarNo"), Place("HSize").ToString, Place("HFeeRatio").ToString})
        Assert.Equal("P-11", DBStore.LoadAllCar(" AND CarNo=N'苏A9301'").Rows(0)("CarPlaceNo"))
        Assert.Equal({"保存成功"}, D.Messages)
    End Sub

    <Fact>
    Public Sub Job66_LostCardReplaced_ThroughThePersonDialog()
        AddHouse(Para.TypeOfDepartment.Owner, "六六号院", "66-101")
        ' The card numbers Law.ini would load from the licence (Law is Friend).
        GetType(frm_OwnerAdd).Assembly.GetType("Solledex.Law").GetMethod("AddCardNo").Invoke(Nothing, {New String() {"660001", "660002"}})
        ' A door of a terminal that is offline: the upload before the person is saved stores its right.
        DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 66, .TerminalName = "六六号门", .Department = DBStore.AddTerminalDepartment(New CommonDepartment With {.Department = "六六区"})})
        Dim Door As New Door With {.DoorName = "六六号门", .TerminalID = 66, .DoorIndex = 1, .DoorType = Para.TypeOfDoor.UserWay}
        DBStore.AddDoor(Door)
        Using Main As Form = Gate.AddForm(New frm_HouseAndOwner)
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            Tree.SelectedNode = Node(Node(Tree.Nodes(0), "六六号院"), "66-101")
            ' A person whose card is lost, with the validity of the card.
            D.Answer(Of frm_OwnerAdd)(Sub(F)
                                       Find(Of TextBox)(F, "txtUserID").Text = "9401"
                                       Find(Of TextBox)(F, "txtUserName").Text = "吴十"
                                       Find(Of TextBox)(F, "txtCardNo").Text = "660001"
                                       Find(Of ComboBox)(F, "cmbCardState").SelectedIndex = 2
                                       Find(Of CheckBox)(F, "chkCheckExpire").Checked = True
                                       Find(Of DateTimePicker)(F, "dtpCardExpireFrom").Value = #3/1/2025#
                                       Find(Of DateTimePicker)(F, "dtpCardExpireTo").Value = #2/28/2026#
                                       Find(Of TreeView)(Find(Of Control)(F, "Tab_Door"), "TreeView1").Nodes.Find(CStr(Door.DoorID), True).Single(Function(N) N.Tag.Equals(Para.DepartmentLevel.DoorLevel)).Checked = True
                                       Click(F, "btnUpload")
                                       Click(F, "btnOK")
                                   End Sub)
            Click(Main, "btnAddUser")
            Assert.Equal({Door.DoorID}, DBStore.GetAccessibleDoorListByUserID(9401))
            Find(Of DataGridView)(Main, "dgvOwner").Rows(0).Selected = True
            ' 补卡: the new number is typed into frmInputCardNo, sent (no terminal is online) and saved.
            D.Answer(Of frm_OwnerAdd)(Sub(F)
                                       Find(Of TextBox)(F, "txtPersonalPhone").Text = "13900009401"
                                       D.Answer(Of frmInputCardNo)(Sub(Dlg)
                                                                      Find(Of TextBox)(Dlg, "txtCardNo").Text = "660002"
                                                                      Click(Dlg, "btnOK")
                                                                  End Sub)
                                       Click(F, "btnChangeCardNo")
                                   End Sub)
            Find(Of TabPage)(Main, "TabOwner").ContextMenuStrip.Items("btnModifyUser").PerformClick()
            Assert.Equal("660002", Find(Of DataGridView)(Main, "dgvOwner").Rows(0).Cells("CardNo").Value)
        End Using
        Dim Person As Owner = DBStore.GetOneOwnerEntityByCardNo("660002")
        Assert.Equal({"吴十", "13900009401", "1"}, {Person.UserName, Person.PersonalPhone, Person.CardState.ToString})
        Assert.Equal({#3/1/2025#, #2/28/2026#}, {Person.CardExpireFrom, Person.CardExpireDate})
        Assert.Empty(D.Messages)
    End Sub

    <Fact>
    Public Sub Job67_CarEdited_WithItsBluetoothEntranceAndExit()
        AddHouse(Para.TypeOfDepartment.Owner, "六七号院", "67-101")
        Dim Seen As New List(Of String)
        Using Main As Form = Gate.AddForm(New frm_HouseAndOwner)
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            Tree.SelectedNode = Node(Node(Tree.Nodes(0), "六七号院"), "67-101")
            Dim Menu As ContextMenuStrip = Find(Of TabPage)(Main, "TabCar").ContextMenuStrip
            D.Answer(Of frm_OwnerCarAdd)(Sub(F)
                                          Find(Of TextBox)(F, "txtUserID").Text = "9501"
                                          Find(Of TextBox)(F, "txtCarNo").Text = "苏A9501"
                                          Find(Of ComboBox)(F, "cmbCarColor").Text = "白"
                                          Find(Of CheckedListBox)(F, "lstBlueIn").SetItemChecked(0, True)
                                          Find(Of CheckedListBox)(F, "lstBlueOut").SetItemChecked(1, True)
                                          Click(F, "btnOK")
                                      End Sub)
            Click(Main, "btnAddCar")
            ' Opened again, the dialog shows the car and the doors it saved; the colour is changed.
            Find(Of DataGridView)(Main, "dgvCar").Rows(0).Selected = True
            D.Answer(Of frm_OwnerCarAdd)(Sub(F)
                                          Seen.Add(Find(Of TextBox)(F, "txtCarNo").Text)
                                          For Each Name As String In {"lstBlueIn", "lstBlueOut"}
                                              Seen.Add(String.Join(",", Find(Of CheckedListBox)(F, Name).CheckedItems.Cast(Of String)))
                                          Next
                                          Find(Of ComboBox)(F, "cmbCarColor").Text = "黑"
                                          Click(F, "btnOK")
                                      End Sub)
            Menu.Items("btnModifyCar").PerformClick()
            Assert.Equal("黑", Find(Of DataGridView)(Main, "dgvCar").Rows(0).Cells("CarColor").Value)
        End Using
        Assert.Equal({"苏A9501", "入口1", "出口2"}, Seen)
        Assert.Equal("2", Pool.DBCommon.ExecuteScalar("select DoorID from PersonDoorAccessionBlueOut where UserID=9501").ToString)
        Assert.Empty(D.Messages)
    End Sub

    <Fact>
    Public Sub Job69_Finders_PickAHouse_AndFilterPersons()
        Dim Did As String = Nothing
        AddHouse(Para.TypeOfDepartment.Owner, "六九号院", "69-101", 0, Did)
        DBStore.AddOwner(New Owner With {.UserID = 9601, .UserName = "冯二", .Department = Did, .DepType = Para.TypeOfPerson.House, .CardState = 1,
                                         .CardExpireFrom = Today, .CardExpireDate = Today})
        Using Main As Form = Gate.AddForm(New frm_Fee_Owner)
            D.Answer(Of frmFindHouse)(Sub(F)
                                       Find(Of ComboBox)(F, "cmbBox").SelectedValue = "HNo"
                                       Find(Of TextBox)(F, "txtValue").Text = "69-1"
                                       Click(F, "btnFind")
                                       Find(Of DataGridView)(F, "DataGridView1").Rows(0).Selected = True
                                       Click(F, "btnOK")
                                   End Sub)
            Click(Main, "btnFind")
            Assert.Equal({"69-101", "王五"}, {Find(Of TextBox)(Main, "txtHouseNo").Text, Find(Of TextBox)(Main, "txtHouseUsername").Text})
        End Using
        Using Main As Form = Gate.AddForm(New frm_PersonLift)
            Find(Of ToolStrip)(Main, "ToolStrip1").Items("btn_Find").PerformClick()
            Using Finder As frmFind = Application.OpenForms.OfType(Of frmFind).Single()
                Find(Of ComboBox)(Finder, "cbo_Name").SelectedValue = "UserName"
                Find(Of TextBox)(Finder, "txt_value").Text = "冯二"
                Click(Finder, "btn_Find")
            End Using
            Dim Rows = Find(Of DataGridView)(Main, "DataGridView1").Rows.Cast(Of DataGridViewRow)
            Assert.Equal("9601", Rows.Single().Cells("UserID").Value.ToString)
        End Using
        Assert.Empty(D.Messages)
    End Sub

    <Fact>
    Public Sub Job70_ExcelSheetOfHouses_Imported()
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath(), "houses-" & Guid.NewGuid.ToString("N") & ".xlsx")
        Dim Book As New XSSFWorkbook
        Dim Sheet = Book.CreateSheet("住宅")
        Dim Data As String(,) = {{"房号", "地址", "面积", "业主"}, {"70-101", "七十号院", "88", "钱七"}, {"70-102", "七十号院", "96", "陈三"}}
        For r As Integer = 0 To 2
            Dim Row = Sheet.CreateRow(r)
            For c As Integer = 0 To 3
                Row.CreateCell(c).SetCellValue(Data(r, c))
            Next
        Next
        Using S As New IO.FileStream(File, IO.FileMode.Create)
            Book.Write(S)
        End Using
        ' Mono's file dialog opens in the folder it showed last (kept in ~/.mono/mwf_config), or on the
        ' desktop when that folder is gone; here the folder of the sheet.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", IO.Path.GetTempPath()})
        Using Main As Form = Gate.AddForm(New frm_HouseAndOwner)
            D.Answer(Of frm_InputExcel)(Sub(F)
                                         D.Answer(Of Form)(Sub(Dlg)
                                                               Dlg.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = File
                                                               Dlg.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick()
                                                           End Sub, Function(Dlg) Dlg.GetType.Name = "DialogForm")
                                         Click(F, "btnSelFilePath")
                                         Click(F, "btn_input")
                                     End Sub)
            Click(Main, "btn_inputZZ")
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            Dim Yard As TreeNode = Node(Tree.Nodes(0), "七十号院")
            Assert.Equal({"70-101", "70-102"}, Yard.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s))
            Tree.SelectedNode = Node(Yard, "70-102")
            Assert.Equal({"陈三", "96"}, {Find(Of TextBox)(Main, "txtHouseUsername").Text, Find(Of TextBox)(Main, "txtHouseSIze").Text})
        End Using
        IO.File.Delete(File)
        Assert.Equal({"确定导入 [住宅] 信息吗？", "导入完成"}, D.Messages)
    End Sub
End Class
