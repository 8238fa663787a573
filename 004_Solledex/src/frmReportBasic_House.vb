' Shows either residential units or shops in a paged grid, depending on the integer passed to the
' constructor. The constructor sets the caption and calls ini, which builds the paging grid with a
' page loader, defines its columns, and fills the search-field combo from the visible columns.
' btnFind_Click builds an SQL filter fragment from the checked search options and passes it to the
' grid's LoadFirstPage. Printing and exporting go through the same grid. The fee checkbox shows or
' hides three arrears columns, and SetRight disables buttons by permission.
Imports System.Globalization
Imports Pool

Public Class frmReportBasic_House : Implements Pool.IForm
    Dim MultiCtr As Pool.MultiPageDatagridviewControl = Nothing
    ''' <summary>
    ''' A value of 0 selects the house loader and hides the shop columns. Any other value selects
    ''' the company loader in ini, but the caption and shop headers are set only for 1.
    ''' </summary>
    Dim DepType As Integer = 0 '默认为0（住宅），1为商铺

    '初始化函数
    Public Sub New(ByVal Dep As Integer)
        MyBase.New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DepType = Dep
        If (DepType = 0) Then
            Me.Text = "住宅信息表"
        ElseIf (DepType = 1) Then
            Me.Text = "商铺信息表"
        End If

        ' ini has to run after InitializeComponent because it adds the grid to SplitContainer1 and
        ' reads chk_FeeMoney and cmbItem.
        Call ini() '初始化设置
        ' The selected index of this combo is used directly as the HRentState value in the search
        ' filter.
        Me.cmbIsRent.SelectedIndex = 0
        Return
    End Sub

    Private Sub frmReportBasic_House_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Return
    End Sub
#Region "初始化函数"
    '初始化函数
    Private Sub ini()

        '*****************************************************************************
        '读取数据
        If (DepType = 0) Then
            ' The grid control is built around a page-loading delegate; LoadFirstPage in
            ' btnFind_Click passes the filter through it.
            MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf Module1.DBStore.LoadHousePage)
        Else
            MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf Module1.DBStore.LoadCompanyPage)
        End If
        With MultiCtr
            .Dock = DockStyle.Fill
            '控制和表的关系
            .AutoGenerateColumns = False
            ' Each column's Name equals its DataPropertyName. The search combo stores the same
            ' string as its key, and btnFind_Click pastes that key into the SQL text as a column
            ' name.
            For Each Item As String In New String() { _
            "ID", "HNo", "Department", "HSize", "OwnerName", "OwnerPhone", _
            "FamilyPhone", "Email", "HStyle", "HJFDate", "HLife", _
            "FName", "HRentStateString", "FullName", "ShortName", "Products", _
            "WorkTimeBegin", "WorkTimeEnd", "BossName", "BossPhone", "Note", "endDate", _
            "feeMoneyCC", "feeMoney"}
                Dim gridCol As New DataGridViewColumn(New DataGridViewTextBoxCell())
                gridCol.Name = Item
                gridCol.DataPropertyName = Item
                gridCol.SortMode = DataGridViewColumnSortMode.Automatic
                .Columns.Add(gridCol)
            Next
            ' Hidden columns are skipped when the search list is built, so ID is never offered as
            ' a search field.
            .Columns("ID").Visible = False
            .Columns("HNo").HeaderText = "房号"
            .Columns("Department").HeaderText = "物业地址"
            .Columns("HSize").HeaderText = "住房面积"
            .Columns("OwnerName").HeaderText = "户主姓名"
            .Columns("OwnerPhone").HeaderText = "联系电话"
            .Columns("FamilyPhone").HeaderText = "家庭电话"
            .Columns("Email").HeaderText = "电子邮件"
            .Columns("HStyle").HeaderText = "户型"
            .Columns("HJFDate").HeaderText = "交房时间"
            .Columns("HLife").HeaderText = "产权年限"
            .Columns("FName").HeaderText = "费率"
            .Columns("HRentStateString").HeaderText = "自住/出租"
            .Columns("Note").HeaderText = "备注"
            .Columns("endDate").HeaderText = "最近物业缴费到期日"
            .Columns("feeMoneyCC").HeaderText = "欠费月数"
            .Columns("feeMoney").HeaderText = "欠费金额"

            .Columns("WorkTimeBegin").DefaultCellStyle.Format = "HH:mm"
            .Columns("WorkTimeEnd").DefaultCellStyle.Format = "HH:mm"

            ' Shop mode renames shared columns such as HNo and OwnerName. House mode hides the
            ' shop-only columns and Note.
            If (DepType = 1) Then
                '商铺
                .Columns("FullName").HeaderText = "商铺全称"
                .Columns("ShortName").HeaderText = "商铺简称"
                .Columns("Products").HeaderText = "经营产品"
                .Columns("WorkTimeBegin").HeaderText = "营业时间起始"
                .Columns("WorkTimeEnd").HeaderText = "营业时间结束"
                .Columns("BossName").HeaderText = "负责人姓名"
                .Columns("BossPhone").HeaderText = "负责人电话"

                .Columns("HNo").HeaderText = "商铺号"
                .Columns("HSize").HeaderText = "面积"
                .Columns("OwnerName").HeaderText = "业主姓名"
            Else
                .Columns("FullName").Visible = False
                .Columns("ShortName").Visible = False
                .Columns("Products").Visible = False
                .Columns("BossName").Visible = False
                .Columns("BossPhone").Visible = False
                .Columns("WorkTimeBegin").Visible = False
                .Columns("WorkTimeEnd").Visible = False
                .Columns("Note").Visible = False
            End If

            .Columns("HNo").Width = 60
            .Columns("Department").Width = 200
            .Columns("HSize").Width = 60
            .Columns("HStyle").Width = 60
            .Columns("HLife").Width = 60

            ' This sets the arrears columns from the checkbox's initial state;
            ' chk_FeeMoney_CheckedChanged keeps them in step afterwards.
            .Columns("endDate").Visible = chk_FeeMoney.Checked
            .Columns("feeMoneyCC").Visible = chk_FeeMoney.Checked
            .Columns("feeMoney").Visible = chk_FeeMoney.Checked
        End With
        SplitContainer1.Panel1.Controls.Add(MultiCtr)

        '*****************************************************************************

        '初始化搜索列表
        Dim dt As New DataTable
        For Each Item As String In New String() {"Key", "Value"}
            Dim col As New DataColumn
            col.ColumnName = Item
            col.DataType = GetType(String)
            dt.Columns.Add(col)
        Next
        '添加行
        For Each dc As DataGridViewColumn In MultiCtr.Columns
            If dc.Visible = False Then Continue For
            Select Case dc.Name
                ' Rent state and fee rate are left out of the field-based search.
                Case "HRentStateString", "FName"
                    Continue For
            End Select
            Dim dr As DataRow = dt.NewRow()
            With dr
                .Item("Key") = dc.Name
                .Item("Value") = dc.HeaderText
            End With
            dt.Rows.Add(dr)
        Next
        With cmbItem
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = dt
        End With

        Return
    End Sub
#End Region
#Region "查找"
    '查找
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim sFilter As String = String.Empty '过滤字符串
            If (Me.chkItem.Checked) Then
                ' The search stops here when the value box is empty.
                If Not Pool.Verify.IsNotEmptyInTextBox(Me.txtValue) Then Exit Sub
                Dim sWhere As String = Me.txtValue.Text.Trim '值
                Dim sItem As String = CType(cmbItem.SelectedValue, String) '列
                ' Doubling single quotes keeps the typed value inside the N'...' literals below.
                sWhere = sWhere.Replace("'", "''")

                Select Case sItem
                    Case "HSize"  '面积 数字类型（输入的数据是不带单位的，但数据库中是带单位的）
                        Dim dSize As Decimal
                        ' The parse only validates the input; the trimmed text itself goes into
                        ' the SQL. For example, "85.5" becomes " AND HSize=85.5", while "85m" or
                        ' "1,000" fails and shows a message.
                        If Not Decimal.TryParse(sWhere, NumberStyles.AllowDecimalPoint Or NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, dSize) Then
                            MessageBox.Show("请输入数字")
                            Exit Sub
                        End If
                        sWhere = " AND " & sItem & "=" & sWhere
                    Case "Department"  '地址
                        ' The address is matched as a substring through a subquery on
                        ' DepartmentHouse.
                        sWhere = " AND House.Department IN(select Did from DepartmentHouse where Department like N'%" & sWhere & "%')"
                    Case Else  '其他都是字符串类型
                        ' This is a prefix match: "Li" with OwnerName gives " AND OwnerName like
                        ' N'Li%'".
                        sWhere = " AND " & sItem & " like N'" & sWhere & "%'"
                End Select

                ' Every fragment starts with " AND ", so the later conditions can be appended one
                ' after another.
                sFilter = sWhere
            End If
            If (Me.chkIsRent.Checked) Then
                ' HRentState is compared with the combo index, so the combo's item order must
                ' match the stored codes.
                sFilter &= " AND  HRentState=" & Me.cmbIsRent.SelectedIndex.ToString()
            End If
            If (chk_FeeMoney.Checked) Then
                ' Style 121 truncated to 10 characters gives yyyy-mm-dd strings, which compare by
                ' date without time. This keeps rows whose endDate, or HJFDate when endDate is
                ' null, is before today.
                sFilter &= " AND convert(varchar(10),isnull(df.endDate,house.HJFDate),121) < convert(varchar(10),GETDATE(),121) "
            End If

            Me.MultiCtr.LoadFirstPage(sFilter, Nothing)

        Catch ex As Exception
            ' Any failure while building the filter or loading the page is shown as a message
            ' instead of being thrown.
            MessageBox.Show(ex.Message)
        End Try
        Return
    End Sub
#End Region
#Region "打印和导出"
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The form caption, "住宅信息表" or "商铺信息表", is used as the print title.
        MultiCtr.Print(Me.Text)
        Return
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        MultiCtr.Export()
        Return
    End Sub

#End Region
#Region "控件状态变换"
    Private Sub chkItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkItem.CheckedChanged
        ' The field and value inputs are enabled only when the field search is checked.
        Me.cmbItem.Enabled = chkItem.Checked
        Me.txtValue.Enabled = chkItem.Checked
        Return
    End Sub
    Private Sub chkIsRent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIsRent.CheckedChanged
        Me.cmbIsRent.Enabled = chkIsRent.Checked
        Return
    End Sub
    '权限设置
    Public Sub SetRight(ByVal Acc As AppAccession) Implements IForm.SetRight
        '导出
        If (Not (Acc.Export)) Then
            Me.btnExport.Enabled = False
        End If
        If (Not (Acc.Print)) Then
            Me.btnPrint.Enabled = False
        End If
        Return
    End Sub
#End Region

    Private Sub chk_FeeMoney_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FeeMoney.CheckedChanged
        With MultiCtr
            ' Keeps the arrears columns in step with the checkbox used by the overdue filter in
            ' btnFind_Click.
            .Columns("endDate").Visible = chk_FeeMoney.Checked
            .Columns("feeMoneyCC").Visible = chk_FeeMoney.Checked
            .Columns("feeMoney").Visible = chk_FeeMoney.Checked
        End With
    End Sub

End Class
