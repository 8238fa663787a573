Imports System.Data
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Text
Imports Solledex
Imports Solledex.DBData

''' <summary>
''' The slips of specs/solledex.md §3 that gave wrong results, each through the form or store method
''' that carried it.
''' </summary>
<Collection("SqlServer")>
Public Class SlipTests
    Public Sub New()
        Gate.LogOn()
    End Sub

    ' Items 1 and 2: the role editor saves a right under the tag MainForm gives the same menu item
    ' (MainForm.vb), which is the id the permission check reads.
    <Fact>
    Public Sub RoleEditor_SavesRightsUnderMainFormsTags()
        Dim Tags As New Dictionary(Of String, Integer) From {{"人行通道权限报表", 711}, {"车行通道权限报表", 712}, {"物业缴费明细表", 713},
            {"停车缴费明细表", 714}, {"临时停车收费明细表", 715}, {"收费汇总表", 716}, {"短信发送记录", 717}, {"邮件发送记录", 718},
            {"操作日志", 719}, {"用户管理", 107}, {"角色管理", 108}}
        Dim Saved As New Dictionary(Of String, Integer), Role As New RoleEntity
        Using Editor As New RolesModuleAccessionControl
            Dim Rows As DataTable = CType(Find(Of DataGridView)(Editor, "DataGridView1").DataSource, DataTable)
            For Each Name As String In Tags.Keys
                For Each Row As DataRow In Rows.Rows
                    Row("Read") = (CStr(Row("ModuleName")) = Name)
                Next
                Editor.GetValue(Role)
                Saved(Name) = Role.AccessionList.Single().ModuleID
            Next
        End Using
        Assert.Equal(Tags, Saved)
    End Sub

    ' Item 12: the receipt names a fee's style as the fee reports do (1 固定规则, 2 自由缴费). There is no
    ' printer, so the page is drawn on a bitmap and its style words compared with the words drawn alone.
    <Fact>
    Public Sub Receipt_NamesTheFeeStyleAsTheReports()
        Dim Receipt As Type = GetType(frm_Fee_Owner).Assembly.GetType("Solledex.PrintOwnerFee")
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static
        ' The receipt of a fee of that style, or for a string the style line alone where the receipt draws it.
        Dim Draw = Function(What As Object) As Bitmap
                       Dim Bmp As New Bitmap(850, 500)
                       Using G As Graphics = Graphics.FromImage(Bmp)
                           G.Clear(Color.White)
                           If TypeOf What Is String Then
                               G.DrawString("缴费方式:" & CStr(What), New Font("宋体", 14, FontStyle.Regular), Brushes.Black, 100, 0)
                           Else
                               Receipt.GetField("En", Flags).SetValue(Nothing, New DetailFeeOwner With {.FeeStyle = CType(What, Para.TypeOfFeeStyle)})
                               Receipt.GetMethod("PrintDoc_BeginPrint", Flags).Invoke(Nothing, {Nothing, New PrintEventArgs})
                               Receipt.GetMethod("PrintDoc_PrintPage", Flags).Invoke(Nothing, {Nothing, New PrintPageEventArgs(G, New Rectangle(50, 50, 750, 400), New Rectangle(0, 0, 850, 500), Nothing)})
                           End If
                       End Using
                       Return Bmp
                   End Function
        ' The pixels of A in the box where A and B differ.
        Dim Words = Function(A As Bitmap, B As Bitmap) As List(Of Integer)
                        Dim Box As New List(Of Point)
                        For x As Integer = 0 To A.Width - 1
                            For y As Integer = 0 To A.Height - 1
                                If A.GetPixel(x, y) <> B.GetPixel(x, y) Then Box.Add(New Point(x, y))
                            Next
                        Next
                        Dim Ink As New List(Of Integer)
                        For x As Integer = Box.Min(Function(p) p.X) To Box.Max(Function(p) p.X)
                            For y As Integer = Box.Min(Function(p) p.Y) To Box.Max(Function(p) p.Y)
                                Ink.Add(A.GetPixel(x, y).ToArgb)
                            Next
                        Next
                        Return Ink
                    End Function
        Assert.Equal(Words(Draw("固定规则"), Draw("自由缴费")), Words(Draw(Para.TypeOfFeeStyle.Monthly), Draw(Para.TypeOfFeeStyle.DirectCash)))
    End Sub

    ' Item 13: a user whose role keeps to one company sees only its shops and its staff.
    <Fact>
    Public Sub CompanyScope_KeepsAUserToItsCompany()
        For Each Area As String In {"甲座", "乙座"}
            Dim ID As ULong = AddHouse(Para.TypeOfDepartment.Company, Area, Area)
            DBStore.AddOwner(New Owner With {.UserID = If(Area = "甲座", 15131UI, 15132UI), .UserName = Area, .DepType = Para.TypeOfPerson.Company, .CardState = 1,
                                             .Department = Pool.DBCommon.ExecuteScalar("select Department from House where ID=" & ID).ToString, .CardExpireFrom = Today, .CardExpireDate = Today})
        Next
        Para.LogonUser = New UserEntity With {.UserName = "admin", .IsCompanyEnabled = True, .CompanyName = "甲座"}
        Try
            Assert.Equal({"甲座"}, DBStore.LoadCompanyPage(1, 50, String.Empty, 0, Nothing).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("HNo"))))
            Assert.Equal({"甲座"}, DBStore.LoadAllOwner(String.Empty).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("UserName"))))
        Finally
            Gate.LogOn()
        End Try
    End Sub

    ' Item 18: a stay shorter than the first time band costs that band's fee, not nothing.
    <Fact>
    Public Sub TempCarFee_ShorterThanTheFirstBand_CostsItsFee()
        Pool.DBCommon.ExecuteNonQuery("delete from FeeTempCar") ' only these two bands
        DBStore.AddFeeRatioTempCar(New FeeRatioTempCar With {.FeeID = 1, .FeeName = "首段", .StartTime = 15, .EndTime = 60, .FeeValue = 5D})
        DBStore.AddFeeRatioTempCar(New FeeRatioTempCar With {.FeeID = 2, .FeeName = "次段", .StartTime = 61, .EndTime = 120, .FeeValue = 8D})
        Try
            Using Frm As New frm_Fee_TempCar
                Frm.Show()
                Frm.ReadCard("T-18", Now.AddMinutes(-5))
                Assert.Equal("5", Find(Of TextBox)(Frm, "txtFee").Text)
            End Using
        Finally
            DBStore.DeleteFeeRatioTempCar(1)
            DBStore.DeleteFeeRatioTempCar(2)
        End Try
    End Sub

    ' Item 19: once the highest user ID is taken, a new person gets a free one.
    <Fact>
    Public Sub NewUserID_AfterTheHighestIsTaken_IsAFreeOne()
        DBStore.AddOwner(New Owner With {.UserID = Para.MaxUserID, .UserName = "末号", .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today})
        Try
            Dim ID As UInteger = DBStore.GetOneAvailableUserID()
            Assert.InRange(ID, 1UI, Para.MaxUserID - 1UI)
            Assert.Equal(0, CInt(Pool.DBCommon.ExecuteScalar("select count(*) from Persons where UserID=" & ID)))
        Finally
            Pool.DBCommon.ExecuteNonQuery("delete from Persons where UserID=" & Para.MaxUserID)
        End Try
    End Sub

    ' Item 20: two undos of a shared water fee reverse the two payments, not the first undo.
    <Fact>
    Public Sub CommonFee_SecondUndo_ReversesTheEarlierPayment()
        For Each Frm As Form In {New frm_Fee_Owner, New frm_Fee_Company}
            Dim Kind As Para.TypeOfDepartment = If(TypeOf Frm Is frm_Fee_Owner, Para.TypeOfDepartment.Owner, Para.TypeOfDepartment.Company)
            Dim ID As ULong = AddHouse(Kind, "撤销" & Kind.ToString, "1")
            For Each Paid As String In {"100,'2025-01-01'", "50,'2025-07-01'"}
                Pool.DBCommon.ExecuteNonQuery("insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" & ID & ",'2025-01-01','2025-12-31'," & Paid & ",0,'0','admin')")
            Next
            Using Main As Form = Gate.AddForm(Frm), D As New Dialogs(DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
                Find(Of TreeView)(Main, "TreeView1").SelectedNode = Find(Of TreeView)(Main, "TreeView1").Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "撤销" & Kind.ToString).Nodes(0)
                Find(Of TabControl)(Main, "TabControl1").SelectedTab = Find(Of TabPage)(Main, "TabPage4")
                Find(Of RadioButton)(Main, "rbtn_water").Checked = True
                For i As Integer = 1 To 2
                    Find(Of Button)(Main, "btn_feeGongtanUn").PerformClick()
                Next
            End Using
            Assert.Equal({100D, 50D, -50D, -100D}, Pool.DBCommon.GetDatatable("select fcFee from DetaiFeeCommon where HouseID=" & ID & " order by ID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))))
        Next
    End Sub

    ' Items 17 and 20 on the fixed-car fee form, the car found through 查找: two months of a 1000-per-3-months
    ' rate cost 666.67, not 666; two undos of a shared water fee reverse the two payments.
    <Fact>
    Public Sub CarStatic_MonthFeeKeepsItsCents_SecondUndoReversesTheEarlierPayment()
        DBStore.AddFeeRatioCar(New FeeRatioCar With {.FeeID = 17, .FeeName = "季卡", .FeeValue = 1000D, .CarType = 1, .CountNumber = 3, .CountUnit = FeeRatioCar.UnitDefine.月})
        DBStore.AddCarPlace(New CarPlace With {.PlaceNo = "静-17", .FeeRatio = 17, .CarNo = "粤B1717", .JFDate = Today, .CardExpireDate = Today})
        DBStore.AddOwner(New Owner With {.UserID = 15017, .UserName = "王五", .DepType = Para.TypeOfPerson.CompanyCar, .CarNo = "粤B1717", .CarColor = "", .PersonalPhone = "",
                                         .Email = "", .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today})
        Dim ID As ULong = CULng(Pool.DBCommon.ExecuteScalar("select ID from Persons where UserID=15017"))
        For Each Paid As String In {"100,'2025-01-01'", "50,'2025-07-01'"}
            Pool.DBCommon.ExecuteNonQuery("insert into DetaiFeeCommonStaticCar(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" & ID & ",'2025-01-01','2025-12-31'," & Paid & ",0,0,'admin')")
        Next
        Try
            Using Main As Form = Gate.AddForm(New frm_Fee_CarStatic), D As New Dialogs(DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
                D.Answer(Of frmFindOwner)(Sub(Finder)
                                              Find(Of ComboBox)(Finder, "cmbBox").SelectedValue = "CarNo"
                                              Find(Of TextBox)(Finder, "txtValue").Text = "粤B1717"
                                              Click(Finder, "btnFind")
                                              Find(Of DataGridView)(Finder, "DataGridView1").Rows(0).Selected = True
                                              Click(Finder, "btnOK")
                                          End Sub)
                Find(Of Button)(Main, "btnFind").PerformClick()
                Find(Of TextBox)(Main, "txtMonthCount").Text = "2"
                Assert.Equal("666.67", Find(Of TextBox)(Main, "txtShouldFee").Text)

                Find(Of TabControl)(Main, "TabControl1").SelectedTab = Find(Of TabPage)(Main, "TabPage2")
                Find(Of RadioButton)(Main, "rbtn_water").Checked = True
                For i As Integer = 1 To 2
                    Find(Of Button)(Main, "btn_feeGongtanUn").PerformClick()
                Next
            End Using
            Assert.Equal({100D, 50D, -50D, -100D}, Pool.DBCommon.GetDatatable("select fcFee from DetaiFeeCommonStaticCar where HouseID=" & ID & " order by ID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))))
        Finally
            DBStore.DeleteFeeRatioCar(17)
        End Try
    End Sub

    ' Item 21: the trial record (TrialCheckControl.WriteDB, every half hour) stays one row, updated.
    <Fact>
    Public Sub TrialRecord_IsUpdatedInPlace()
        Try
            For Each Value As String In {"30", "60"}
                DBStore.AddSysPara(New SysPara With {.Flag = Para.SysParaType.TrialInfo, .Data = Encoding.UTF8.GetBytes(Value)})
            Next
            Dim Rows As DataRow() = DBStore.LoadSysPara().Select("Flag=" & CInt(Para.SysParaType.TrialInfo))
            Assert.Equal("60", Encoding.UTF8.GetString(CType(Rows.Single()("Data"), Byte())))
        Finally
            Pool.DBCommon.ExecuteNonQuery("delete from sysPara where Flag=" & CInt(Para.SysParaType.TrialInfo))
        End Try
    End Sub
End Class
