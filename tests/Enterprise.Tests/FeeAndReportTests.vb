Imports Solledex
Imports Solledex.DBData

''' <summary>
''' The fee forms' pay, undo and print, the temporary-car fee, the batch upload to the terminal, the
''' reports and the about box, driven as the user drives them (message boxes answered by Boxes).
''' </summary>
<Collection("SqlServer")>
Public Class FeeAndReportTests

    Public Sub New(ByVal Server As SqlServerFixture)
        Gate.LogOn()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub Click(ByVal Parent As Control, ByVal Name As String)
        Find(Of Button)(Parent, Name).PerformClick()
    End Sub

    ''' <summary>
    ''' Answers the message boxes the form opens, in turn, with Replies (Cancel once they run out),
    ''' as the user would press the buttons, and keeps their texts.
    ''' </summary>
    Private Class Boxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly Tick As New Timer With {.Interval = 50}

        Public Sub New(ByVal ParamArray Replies As DialogResult())
            Dim Seen As New HashSet(Of Form)
            AddHandler Tick.Tick, Sub()
                                      Dim Box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso Not Seen.Contains(f))
                                      If Box Is Nothing Then Return
                                      Seen.Add(Box)
                                      Texts.Add(CStr(Box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box)))
                                      Box.DialogResult = If(Texts.Count <= Replies.Length, Replies(Texts.Count - 1), DialogResult.Cancel)
                                  End Sub
            Tick.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tick.Dispose()
        End Sub
    End Class

    Private Shared ReadOnly Yes As DialogResult = DialogResult.Yes
    Private Shared ReadOnly No As DialogResult = DialogResult.No
    Private Shared ReadOnly OK As DialogResult = DialogResult.OK

    ''' <summary>
    ''' A house or shop under a new area of the tree, with its rate; returns the house's ID.
    ''' </summary>
    Private Shared Function AddHouse(ByVal T As Para.TypeOfDepartment, ByVal Area As String, ByVal No As String, ByVal FeeID As Integer) As ULong
        Dim Dep As New CommonDepartment With {.Department = Area}
        Dim House As New CommonDepartment With {.Department = Area & "\" & No, .DType = Para.DepartmentLevel.Level1}
        Dim Did As String
        If T = Para.TypeOfDepartment.Owner Then
            DBStore.AddOwnerDepartment(Dep)
            Did = DBStore.AddOwnerDepartment(House)
        Else
            DBStore.AddCompanyDepartment(Dep)
            Did = DBStore.AddCompanyDepartment(House)
        End If
        DBStore.AddHouse(New House With {.HouseNo = No, .Department = Did, .DepType = T, .HouseSize = 80, .FeeRatio = FeeID, .OwnerName = "王五"})
        Dim Page As DataTable = If(T = Para.TypeOfDepartment.Owner, DBStore.LoadHousePage(1, 50, " AND House.Department=N'" & Did & "'", 0, Nothing), DBStore.LoadCompanyPage(1, 50, " AND House.Department=N'" & Did & "'", 0, Nothing))
        Return CULng(Page.Rows(0)("ID"))
    End Function

    Private Shared Sub SelectHouse(ByVal Main As Form, ByVal Area As String)
        Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
        Tree.SelectedNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = Area).Nodes(0)
    End Sub

    ''' <summary>
    ''' The card reader stand-in with the card put on it, and the settings pointing at it.
    ''' </summary>
    Private Shared Function CardReader(ByVal CardNo As String) As StandIn
        Dim Port As Integer = StandIn.FreePort
        Dim Cards As String = IO.Path.Combine(IO.Path.GetTempPath(), "cards-" & Guid.NewGuid.ToString("N") & ".txt")
        Pool.Func.WriteConfig("Devices/MifareReader", "127.0.0.1:" & Port)
        Dim Reader As New StandIn("MifareReader", Port, Cards, "serve", Port.ToString)
        StandIn.Run("MifareReader", Cards, "put", CardNo)
        Return Reader
    End Function

    ''' <summary>
    ''' Opens a report as MainForm does (with the menu's Tag), searches Column for Value when given
    ''' (查询条件), presses 查找 and returns the host window.
    ''' </summary>
    Private Shared Function Report(ByVal Frm As Form, ByVal Tag As Integer, Optional ByVal Column As String = Nothing, Optional ByVal Value As String = Nothing) As Form
        Frm.Tag = Tag
        Dim Main As Form = Gate.AddForm(Frm)
        If Column IsNot Nothing Then
            Find(Of CheckBox)(Frm, "chkItem").Checked = True
            Find(Of ComboBox)(Frm, "cmbItem").SelectedValue = Column
            Find(Of TextBox)(Frm, "txtValue").Text = Value
        End If
        Click(Frm, "btnFind")
        Return Main
    End Function

    ''' <summary>
    ''' The texts of one column of a grid of the window (the report's paged grid unless named).
    ''' </summary>
    Private Shared Function Cells(ByVal Main As Form, ByVal Column As String, Optional ByVal Grid As String = "DataGridView1") As List(Of String)
        Return Find(Of DataGridView)(Main, Grid).Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(Column).Value)).ToList
    End Function

    ' Job 15: 1.5 a square metre a month for 80 m², 3 months: 360 paid from the start date, shown in
    ' the house's history and in 物业缴费明细表; undone, the house has no fee left.
    <Fact>
    Public Sub Job15_HouseFeePaid_ShowsInHistoryAndReport_ThenUndone()
        DBStore.AddFeeRatioHouse(New FeeRatio With {.FeeID = 151, .FeeName = "住宅", .FeeValue = 1.5D, .Note = "住宅1.5元"})
        Dim HouseID As ULong = AddHouse(Para.TypeOfDepartment.Owner, "翠湖苑", "2-202", 151)
        Using Main As Form = Gate.AddForm(New frm_Fee_Owner)
            SelectHouse(Main, "翠湖苑")
            Dim Start As Date = Find(Of DateTimePicker)(Main, "dtpStartDate").Value.Date
            Find(Of TextBox)(Main, "txtMonthCount").Text = "3"
            Using B As New Boxes(Yes, No)
                Click(Main, "btnFee")
                Assert.Equal("缴费成功，打印缴费凭条吗?", B.Texts.Last)
            End Using
            Dim Fee As DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
            Assert.Equal({360D, 3D, 151D, 1.5D, CDec(Para.TypeOfFeeStyle.Monthly)}, {Fee.Amount, Fee.RawAmount, Fee.FeeID, Fee.FeeValue, CDec(Fee.FeeStyle)})
            Assert.Equal({Start, Start.AddMonths(3)}, {Fee.BeginDate, Fee.ExpireDate})
            Assert.Equal({"固定规则", "3", "360.00"}, {"FeeStyleString", "RawAmount", "Amount"}.Select(Function(c) Cells(Main, c)(0)))

            Using Rep As Form = Report(New frmReportFee_Owner(0), 713, "Department", "翠湖苑")
                Assert.Equal({"翠湖苑\2-202", "住宅1.5元", "360.00", "缴费成功"}, {"Department", "FName", "Amount", "FeeStateString"}.Select(Function(c) Cells(Rep, c)(0)))
            End Using

            Using B As New Boxes(Yes, OK)
                Click(Main, "btnUnFee")
                Assert.Equal("撤销成功", B.Texts.Last)
            End Using
            Assert.Null(DBStore.GetLatestOwnerFeeDetail(HouseID))
            Assert.Equal({"撤销缴费", "缴费成功"}, Cells(Main, "FeeStateString"))
        End Using
    End Sub

    ' Job 16: a shop pays a free amount up to a date of its choosing (缴费方式2), then its water: 30
    ' units at 2.5 from a first reading of 0 is 75, undone by a reversing row.
    <Fact>
    Public Sub Job16_ShopPaysAFreeAmountAndItsWater_WaterUndone()
        Dim HouseID As ULong = AddHouse(Para.TypeOfDepartment.Company, "金街商场", "A-16", 0)
        Using Main As Form = Gate.AddForm(New frm_Fee_Company)
            SelectHouse(Main, "金街商场")
            Dim Start As Date = Find(Of DateTimePicker)(Main, "dtpStartDate").Value.Date
            Find(Of RadioButton)(Main, "radFee2").Checked = True
            Find(Of TextBox)(Main, "txtFeeValue2").Text = "500"
            Find(Of DateTimePicker)(Main, "dtpExpireDate").Value = Start.AddMonths(6)
            Using B As New Boxes(Yes, No)
                Click(Main, "btnFee")
                Assert.Equal(2, B.Texts.Count)
            End Using
            Dim Fee As DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
            Assert.Equal({500D, CDec(Para.TypeOfFeeStyle.DirectCash)}, {Fee.Amount, CDec(Fee.FeeStyle)})
            Assert.Equal({Start, Start.AddMonths(6)}, {Fee.BeginDate, Fee.ExpireDate})
            Assert.Equal(1, CInt(Pool.DBCommon.ExecuteScalar("select DepType from DetailFeeOwner where ID=" & Fee.ID)))

            Find(Of TabControl)(Main, "TabControl1").SelectedIndex = 1
            Find(Of TextBox)(Main, "edtFeeValue").Text = "30"
            Find(Of TextBox)(Main, "edtAmount").Text = "2.5"
            Assert.Equal("75.00", Find(Of TextBox)(Main, "edtAmountTotal").Text)
            Using B As New Boxes(Yes, OK)
                Click(Main, "btn_feeWater")
                Assert.Equal("缴费成功", B.Texts.Last)
            End Using
            Using B As New Boxes(Yes, OK)
                Click(Main, "btn_feeWaterUn")
                Assert.Equal("撤销成功", B.Texts.Last)
            End Using
            Assert.Equal({"撤销记录", "已撤销"}, Cells(Main, "状态", "dgv_waterlist"))
            Assert.Equal({"-75.00", "75.00"}, Cells(Main, "缴费总额", "dgv_waterlist"))
        End Using
    End Sub
End Class
