Imports Pool
Public Class frmReportBasic_Owner
    Implements Pool.IForm

    ''' <summary>
    ''' The paged grid that ini creates, with the loader chosen by DepType. It is declared
    ''' WithEvents so that MultiCtr_SelectionChanged receives its selection events. It stays Nothing
    ''' until ini runs, so any handler that touches it, such as chk_FeeMoney_CheckedChanged, depends
    ''' on the constructor having finished.
    ''' </summary>
    Private WithEvents MultiCtr As Pool.MultiPageDatagridviewControl = Nothing
    ''' <summary>
    ''' Report mode passed to the constructor and never changed afterwards. The code handles the
    ''' values 0 to 4, and the mode drives the title, page loader, visible columns and detail pane.
    ''' </summary>
    Private DepType As Integer = 0
    ''' <summary>
    ''' Builds the form for one report mode. DepType must be stored before ini runs, because ini
    ''' picks the page loader and columns from it. Panel2 starts collapsed, and only modes 3 and 4
    ''' open it. That collapsed state is also what MultiCtr_SelectionChanged checks before loading
    ''' door details.
    ''' </summary>
    Public Sub New(ByVal Dep As Integer)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        dgvDetail.AutoGenerateColumns = False
        SplitContainer1.Panel2Collapsed = True
        DepType = Dep
        Select Case DepType
            Case 0
                Me.Text = "住户信息表"
            Case 1
                Me.Text = "车辆信息表"
                ' Only the car report shows the fee checkbox, which adds the overdue-fee filter in
                ' btnFind_Click and shows the fee columns.
                chk_FeeMoney.Visible = True
            Case 2
                Me.Text = "商户信息表"
            Case 3
                Me.Text = "车辆通行权限"
                SplitContainer1.Panel2Collapsed = False
            Case 4
                Me.Text = "人员通行权限"
                SplitContainer1.Panel2Collapsed = False
        End Select
        ' Runs after DepType and the Panel2 state are set, since it depends on both.
        ini()
        ' The order of these items must match the SelectedIndex cases in btnFind_Click; moving one
        ' without the other filters on the wrong column.
        With Me.cmbIs
            .Items.Add("是否检查过期")
            .Items.Add("是否启用")
            .Items.Add("是否业主")
            .Items.Add("是否租户")
            .SelectedIndex = 0
        End With
    End Sub
    Private Sub frmReportBasic_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Creates the paged grid, defines its columns, and then fills cmbItem from whichever columns
    ''' ended up visible. The search list therefore differs by mode.
    ''' </summary>
    Private Sub ini()

        Select Case DepType
            Case 0
                MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadOwnerPage)
            ' The vehicle report and the vehicle access report share the car loader and differ
            ' only in the columns they show and in the detail pane.
            Case 1, 3
                MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadAllCarPage)
            Case 2
                MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadCompanyEmployeePage)
            Case 4
                MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadAllOwnerPage)
        End Select
        With Me.MultiCtr
            .Dock = DockStyle.Fill
            .AutoGenerateColumns = False

            ' Each name is both the grid's DataPropertyName and the column name that btnFind_Click
            ' puts into the SQL condition through cmbItem's Key. A name must exist in every
            ' loader's result and be valid in its query.
            Dim ColumnNames() As String = New String() {"ID", "UserID", "UserName", _
                                                "CardNo", "CheckExpire", "CardExpireDate", _
                                                "CardState", "LiftGroup", "SexString", _
                                              "Department", "Email", "CredentialNo", "BirthDate", _
                                              "Nation", "BirthPlace", "PersonalPhone", _
                                              "FamilyPhone", "IsOwner", "IsRenter", _
                                              "CarNo", "CarStyle", "CarColor", "CarPlaceNo", _
                                              "Note", "AddDate", "Operator", "endDate", "feeMoneyCC", "feeMoney"}
            For Each columnName As String In ColumnNames
                Select Case columnName
                    ' These four flag columns become checkbox cells. The same four are left out of
                    ' the text search list and are filtered through cmbIs instead.
                    Case "CheckExpire", "CardState", "IsOwner", "IsRenter"
                        Dim newColumn As New DataGridViewColumn(New DataGridViewCheckBoxCell())
                        newColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        newColumn.DataPropertyName = columnName
                        newColumn.Name = columnName
                        newColumn.SortMode = DataGridViewColumnSortMode.Automatic
                        .Columns.Add(newColumn)
                    Case Else
                        Dim newColumn As New DataGridViewColumn(New DataGridViewTextBoxCell())
                        newColumn.DataPropertyName = columnName
                        newColumn.Name = columnName
                        newColumn.SortMode = DataGridViewColumnSortMode.Automatic
                        .Columns.Add(newColumn)
                End Select

            Next

            ' Hidden, so ID is never offered as a search field.
            .Columns("ID").Visible = False
            .Columns("UserID").Width = 60
            .Columns("UserID").HeaderText = "编号"
            .Columns("Department").HeaderText = "物业地址"
            .Columns("UserName").HeaderText = "姓名"
            .Columns("CardNo").HeaderText = "卡号"
            .Columns("CheckExpire").HeaderText = "是否检查过期"
            .Columns("FamilyPhone").HeaderText = "家庭电话"
            .Columns("Email").HeaderText = "电子邮件"
            .Columns("CardExpireDate").HeaderText = "有效期截止"
            .Columns("CardState").HeaderText = "是否启用"
            .Columns("LiftGroup").HeaderText = "电梯群组"
            .Columns("SexString").HeaderText = "性别"
            .Columns("CredentialNo").HeaderText = "证件号码"
            .Columns("BirthDate").HeaderText = "出生日期"
            .Columns("Nation").HeaderText = "民族"
            .Columns("BirthPlace").HeaderText = "籍贯"
            .Columns("PersonalPhone").HeaderText = "手机"
            .Columns("IsOwner").HeaderText = "是否业主"
            .Columns("IsRenter").HeaderText = "是否租户"
            .Columns("Note").HeaderText = "备注"
            .Columns("AddDate").HeaderText = "开户时间"
            .Columns("Operator").HeaderText = "操作员"
            .Columns("AddDate").Width = 120
            ' The "d" format shows only the short date part of the expiry value.
            .Columns("CardExpireDate").DefaultCellStyle.Format = "d"

            ' Car columns and their headers apply only to modes 1 and 3. The fee columns follow
            ' chk_FeeMoney as it stands at build time, and chk_FeeMoney_CheckedChanged updates
            ' them later.
            Select Case Me.DepType

                Case 1, 3
                    .Columns("CarNo").HeaderText = "车牌号"
                    .Columns("CarStyle").HeaderText = "车型"
                    .Columns("CarColor").HeaderText = "车身颜色"
                    .Columns("CarPlaceNo").HeaderText = "停车位"
                    .Columns("PersonalPhone").HeaderText = "车主电话"
                    .Columns("endDate").HeaderText = "最近物业缴费到期日"
                    .Columns("feeMoneyCC").HeaderText = "欠费月数"
                    .Columns("feeMoney").HeaderText = "欠费金额"
                    .Columns("endDate").Visible = chk_FeeMoney.Checked
                    .Columns("feeMoneyCC").Visible = chk_FeeMoney.Checked
                    .Columns("feeMoney").Visible = chk_FeeMoney.Checked
                Case Else
                    .Columns("CarNo").Visible = False
                    .Columns("CarStyle").Visible = False
                    .Columns("CarColor").Visible = False
                    .Columns("CarPlaceNo").Visible = False
            End Select

            Select Case Me.DepType

                ' The vehicle access report hides the personal and household columns, which also
                ' removes them from the search list built below.
                Case 3
                    .Columns("SexString").Visible = False
                    .Columns("Email").Visible = False
                    .Columns("LiftGroup").Visible = False
                    .Columns("Nation").Visible = False
                    .Columns("CredentialNo").Visible = False
                    .Columns("BirthDate").Visible = False
                    .Columns("FamilyPhone").Visible = False
                    .Columns("BirthPlace").Visible = False
                    .Columns("IsOwner").Visible = False
                    .Columns("IsRenter").Visible = False

            End Select
            .Columns("Department").Width = 200

        End With
        Me.SplitContainer1.Panel1.Controls.Add(Me.MultiCtr)

        ' A two-column Key/Value table: Key holds the grid column name used in SQL, and Value
        ' holds the header text shown to the user.
        Dim dtSource As New DataTable


        Dim DataColumn As DataColumn

        Dim ColumnNames2 As String() = New String() {"Key", "Value"}

        For Each strColumnName As String In ColumnNames2

            DataColumn = New DataColumn()
            DataColumn.ColumnName = strColumnName
            DataColumn.DataType = GetType(String)
            'Add the Column to the DataColumnCollection.
            dtSource.Columns.Add(DataColumn)
        Next

        ' Only columns that are visible and not checkboxes become search fields. In mode 0, for
        ' example, CarNo is hidden above and never appears. Fee columns appear only if
        ' chk_FeeMoney was already checked when ini ran, because the list is not rebuilt later.
        For Each C As DataGridViewColumn In Me.MultiCtr.Columns
            If Not C.Visible Then Continue For
            Select Case C.Name
                Case "CheckExpire", "CardState", "IsOwner", "IsRenter"
                    Continue For
            End Select
            Dim dataRow As DataRow = dtSource.NewRow
            With dataRow
                .Item("Key") = C.Name
                .Item("Value") = C.HeaderText
            End With
            dtSource.Rows.Add(dataRow)
        Next C

        With Me.cmbItem
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = dtSource
        End With

    End Sub

    ''' <summary>
    ''' Builds a SQL fragment from the enabled filters, each fragment prefixed with AND, and hands
    ''' it to LoadFirstPage. An empty Condition loads without extra filtering. Any exception is
    ''' shown in a message box.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim Condition As String = String.Empty

            If Me.chkItem.Checked Then
                If Not Pool.Verify.IsNotEmptyInTextBox(Me.txtValue) Then Exit Sub
                ' Doubling single quotes keeps the value inside the SQL literal, so O'Neil becomes
                ' O''Neil.
                Dim strCon As String = Me.txtValue.Text.Trim.Replace("'", "''")
                Dim selCol As String = cmbItem.SelectedValue
                ' HSize is compared as a bare value with "=". Department is matched through a
                ' subquery on DepartmentHouse containing the text. Every other field is a prefix
                ' match, so "abc" produces like N'abc%'.
                Select Case selCol
                    Case "HSize"
                        strCon = " AND " & selCol & "=" & strCon
                    Case "Department"
                        strCon = " AND Persons.Department IN(select Did from DepartmentHouse where Department like N'%" & strCon & "%')"
                    Case Else
                        strCon = " AND " & selCol & " like N'" & strCon & "%'"
                End Select
                Condition = strCon
            End If

            If Me.chkIs.Checked Then
                Dim strIs As String = String.Empty

                ' The index follows the order in which the constructor added items to cmbIs.
                Select Case Me.cmbIs.SelectedIndex
                    Case 0
                        strIs = "CheckExpire"
                    Case 1
                        strIs = "CardState"
                    Case 2
                        strIs = "IsOwner"
                    Case 3
                        strIs = "IsRenter"
                End Select
                ' radYes gives 1 and otherwise 0, so a check for owners becomes " AND IsOwner=1".
                Condition &= " AND " & strIs & "=" & IIf(Me.radYes.Checked, 1, 0)
            End If

            If Me.chk_FeeMoney.Checked Then
                ' Style 121 truncated to ten characters gives yyyy-mm-dd text, which sorts like a
                ' date. The fee end date falls back to CardExpireFrom when it is null, and a row
                ' is kept when that date is earlier than today.
                Condition &= "AND convert(varchar(10),isnull(df.endDate,persons.CardExpireFrom),121) < convert(varchar(10),GETDATE(),121) "
            End If

            Me.MultiCtr.LoadFirstPage(Condition, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.MultiCtr.Print(Me.Text)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Me.MultiCtr.Export()
    End Sub


    ''' <summary>
    ''' Loads the doors available to the selected user into dgvDetail, and only while the detail
    ''' pane is open.
    ''' </summary>
    Private Sub MultiCtr_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MultiCtr.SelectionChanged

        If Me.SplitContainer1.Panel2Collapsed Then Exit Sub
        Try
            ' Clearing the detail grid when nothing is selected stops it from showing the previous
            ' user's doors.
            If Me.MultiCtr.SelectedRows.Count = 0 Then
                Me.dgvDetail.DataSource = Nothing
                Return
            End If
            ' Lets pending window messages run before the database call.
            System.Windows.Forms.Application.DoEvents()
            ' The cell value is converted to ULong, and an empty or non-numeric value throws into
            ' the message box below.
            Dim vUserID As ULong = Me.MultiCtr.SelectedRows(0).Cells("UserID").Value
            Select Case Me.DepType
                Case 3, 4
                    ' Both access reports use the same lookup by user ID.
                    Me.dgvDetail.DataSource = DBStore.GetAccessibleDoorTableByUserID(vUserID)
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The text search inputs are enabled only while chkItem is checked, which is also the only
    ''' time btnFind_Click reads them.
    ''' </summary>
    Private Sub chkItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkItem.CheckedChanged

        Me.cmbItem.Enabled = Me.chkItem.Checked
        Me.txtValue.Enabled = Me.chkItem.Checked
    End Sub

    ''' <summary>
    ''' The flag selector and the yes/no buttons follow chkIs in the same way.
    ''' </summary>
    Private Sub chkIs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIs.CheckedChanged

        Me.cmbIs.Enabled = Me.chkIs.Checked
        Me.radNo.Enabled = Me.chkIs.Checked
        Me.radYes.Enabled = Me.chkIs.Checked
    End Sub

    ''' <summary>
    ''' Only disables buttons and never re-enables them, so calling it again with wider rights has
    ''' no effect.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Acc.Export Then
            Me.btnExport.Enabled = False
        End If
        If Not Acc.Print Then
            Me.btnPrint.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the three fee columns when the box changes. The cmbItem search list keeps the
    ''' fields it was built with in ini.
    ''' </summary>
    Private Sub chk_FeeMoney_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_FeeMoney.CheckedChanged
        With Me.MultiCtr
            .Columns("endDate").Visible = Me.chk_FeeMoney.Checked
            .Columns("feeMoneyCC").Visible = Me.chk_FeeMoney.Checked
            .Columns("feeMoney").Visible = Me.chk_FeeMoney.Checked
        End With

    End Sub

End Class
