' Shows a searchable, paged log of visitor check-ins. The constructor sets a default date range of
' today, builds a MultiPageDatagridviewControl fed by DBStore.LoadVisitorInOutLogPage, and fills
' three field-choice combo boxes from that grid's columns. btnFind_Click turns the checked filters
' into a SQL condition string and passes it to LoadData, which asks the grid for its first page. A
' detail panel, collapsed by default, lists the companion rows of the selected visitor, and it
' loads them only while the panel is open. SetRight disables the whole form or single buttons
' according to the access flags it receives.
Imports Pool

Public Class frm_Visitor_InOutLog
    Implements Pool.IForm
    ''' <summary>
    ''' InitializeComponent must run first so that the designer controls exist before ini touches
    ''' them. Starting with Panel2 collapsed makes dgv_SelectionChanged skip detail loads until
    ''' btnViewDetail opens the panel.
    ''' </summary>
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        dgvDetail.AutoGenerateColumns = False
        SplitContainer1.Panel2Collapsed = True
        ini()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Private Sub frm_Visitor_InOutLog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Everything runs inside one Try, so an exception shows its message and leaves the remaining
    ''' setup steps undone, for example leaving the combo boxes unfilled.
    ''' </summary>
    Private Sub ini()
        Try
            ' The default range covers the whole current day, 00:00:00 through 23:59:59.
            ' btnFind_Click uses it only when chkdate is checked.
            dtpFrom.Value = New DateTime(Now.Year, Now.Month, Now.Day, 0, 0, 0)
            dtpTo.Value = New DateTime(Now.Year, Now.Month, Now.Day, 23, 59, 59)

            ' The grid receives the page loader as a delegate, and LoadFirstPage later passes the
            ' filter string through to it.
            dgv = New MultiPageDatagridviewControl(AddressOf Module1.DBStore.LoadVisitorInOutLogPage)
            With dgv
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False

                ' Each key becomes both the column Name and its DataPropertyName, so it must match
                ' a field of the data the loader returns. The hidden ID column is still read by
                ' dgv_SelectionChanged.
                Dim ColumnsKey() = {
                "ID",
                "UserName",
                "Sex",
                "CredentialTypeString",
                "CredentialNo",
                "CardNo",
                "Reason",
                "TotalNumber",
                "AddDate",
                "OutDate",
                "WorkUnit",
                "Address",
                "CarNo",
                "CarTypeString",
                "Belonging",
                "OwnerName",
                "OwnerPersonalPhone",
                "OwnerDepartment",
                "Note"
            }

                Dim col As DataGridViewColumn
                For Each item In ColumnsKey
                    col = New DataGridViewColumn(New DataGridViewTextBoxCell)
                    col.Name = item
                    col.DataPropertyName = item
                    col.SortMode = DataGridViewColumnSortMode.Automatic
                    .Columns.Add(col)
                Next

                ' Hiding ID also keeps it out of the field list, because the loop below skips
                ' invisible columns.
                .Columns("ID").Visible = False
                .Columns("UserName").HeaderText = "姓名"
                .Columns("Sex").HeaderText = "性别"
                .Columns("CredentialTypeString").HeaderText = "证件类型"
                .Columns("CredentialNo").HeaderText = "证件号码"
                .Columns("CardNo").HeaderText = "卡号"
                .Columns("Reason").HeaderText = "来访事由"
                .Columns("TotalNumber").HeaderText = "总人数"
                .Columns("AddDate").HeaderText = "登记日期"
                .Columns("OutDate").HeaderText = "离开日期"
                .Columns("WorkUnit").HeaderText = "工作单位"
                .Columns("Address").HeaderText = "住址"
                .Columns("CarNo").HeaderText = "车牌号码"
                .Columns("CarTypeString").HeaderText = "车辆类型"
                .Columns("Belonging").HeaderText = "携带物品"
                .Columns("Note").HeaderText = "备注"
                .Columns("OwnerName").HeaderText = "被访人姓名"
                .Columns("OwnerPersonalPhone").HeaderText = "被访人手机"
                .Columns("OwnerDepartment").HeaderText = "被访人地址"

                .Columns("OwnerDepartment").Width = 130
                .Columns("Sex").Width = 50
                .Columns("CredentialNo").Width = 150
                .Columns("AddDate").Width = 130
                .Columns("OutDate").Width = 130
                ' Note takes whatever width is left over but never shrinks below 130.
                .Columns("Note").MinimumWidth = 130
                .Columns("Note").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
            SplitContainer1.Panel1.Controls.Add(dgv)

            ' Key holds the column name that goes into the SQL, and Value holds the header text
            ' the user sees. For example, the row for CardNo is Key "CardNo" and Value "卡号".
            Dim dt As New DataTable
            Dim colkey As New DataColumn
            With colkey
                .ColumnName = "Key"
                .DataType = GetType(String)
            End With
            dt.Columns.Add(colkey)
            Dim colvalue As New DataColumn
            With colvalue
                .ColumnName = "Value"
                .DataType = GetType(String)
            End With
            dt.Columns.Add(colvalue)

            Dim dr As DataRow
            For Each col As DataGridViewColumn In dgv.Columns
                ' Only visible columns can become search fields.
                If col.Visible = False Then
                    Continue For
                End If
                Select Case col.Name
                    ' ID, the type text columns, the two dates and the visited-person columns are
                    ' left out of the field list.
                    ' Every Key offered here is placed straight into the query as a Visitor column
                    ' under a LIKE prefix match.
                    Case "ID",
                        "CredentialTypeString",
                        "CarTypeString",
                        "AddDate",
                        "OutDate",
                        "OwnerName",
                        "OwnerPersonalPhone",
                        "OwnerDepartment"
                    Case Else
                        dr = dt.NewRow
                        With dr
                            .Item("Key") = col.Name
                            .Item("Value") = col.HeaderText
                        End With
                        dt.Rows.Add(dr)
                End Select

            Next

            cmbVisitor.DisplayMember = "Value"
            cmbVisitor.ValueMember = "Key"
            cmbVisitor.DataSource = dt

            ' A copy gives the companion combo its own rows, so removing rows from dt2 leaves
            ' cmbVisitor's list intact. The loop walks backwards so that RemoveAt does not shift
            ' rows it has not visited yet. AddDate and OutDate were already left out of dt, so
            ' only TotalNumber, Reason and WorkUnit are removed here. The remaining keys are used
            ' as VisitorMinor column names in btnFind_Click.
            Dim dt2 = dt.Copy
            For i = dt2.Rows.Count - 1 To 0 Step -1
                Select Case dt2.Rows(i).Item("Key")
                    Case "TotalNumber",
                        "Reason",
                        "WorkUnit",
                        "AddDate",
                        "OutDate"
                        dt2.Rows.RemoveAt(i)
                    Case Else
                End Select
            Next
            cmbVisitorMinor.DisplayMember = "Value"
            cmbVisitorMinor.ValueMember = "Key"
            cmbVisitorMinor.DataSource = dt2

            ' The item order is what btnFind_Click's Select Case relies on: 0 is user number, 1 is
            ' name (the default), 2 is phone and 3 is property address.
            With cmbOwner
                .Items.Add("用户编号")
                .Items.Add("姓名")
                .Items.Add("手机号码")
                .Items.Add("物业地址")
                .SelectedIndex = 1
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each active filter appends a fragment that starts with " AND ", and the result is an empty
    ''' string when nothing applies. Text inputs are trimmed, skipped when empty, have single quotes
    ''' doubled and are matched as a prefix. For example, O'Neil becomes LIKE N'O''Neil%'.
    ''' </summary>
    Private Sub btnFind_Click(sender As System.Object, e As System.EventArgs) Handles btnFind.Click
        Dim findstr As String = String.Empty
        If chkdate.Checked = True Then
            ' Both bounds are inclusive and are compared against Visitor.AddDate only.
            findstr &= " AND Visitor.Adddate >='" & Tools.DateTimeToSQLString(dtpFrom.Value, Tools.DateType.DateTime) & "' AND Visitor.AddDate<='" & Tools.DateTimeToSQLString(dtpTo.Value, Tools.DateType.DateTime) & "'"
        End If
        If chkVisitor.Checked = True Then
            Dim Visitor = txtVisitor.Text.Trim
            If Not String.IsNullOrEmpty(Visitor) Then
                findstr &= " AND Visitor." & cmbVisitor.SelectedValue & " LIKE N'" & Visitor.Replace("'", "''") & "%'"
            End If
        End If
        If chkVisitorMinor.Checked = True Then
            Dim VisitorMinor = txtVisitorMinor.Text.Trim
            If Not String.IsNullOrEmpty(VisitorMinor) Then
                ' A visitor matches when any of its VisitorMinor rows matches the chosen field.
                findstr &= " AND Visitor.ID IN(select VisitorID from VisitorMinor where " & cmbVisitorMinor.SelectedValue & " LIKE N'" & VisitorMinor.Replace("'", "''") & "%')"
            End If
        End If
        If chkOwner.Checked = True Then
            Dim str = txtOwner.Text.Trim
            If Not String.IsNullOrEmpty(str) Then
                Dim key As String = String.Empty
                Select Case cmbOwner.SelectedIndex
                    Case 0
                        Dim ownerID As Long
                        ' A number that is not a valid Long adds " AND 1=0", so typing "abc"
                        ' returns no rows instead of silently dropping the filter.
                        If Long.TryParse(str, ownerID) Then
                            findstr &= " AND Visitor.OwnerID=" & ownerID
                        Else
                            findstr &= " AND 1=0"
                        End If
                    Case 1
                        key = "UserName"
                    Case 2
                        key = "PersonalPhone"
                    Case 3
                        key = "Department"
                End Select
                ' Indexes 1 to 3 have set key by this point. Index 0 has already added its own
                ' condition, and -1 adds nothing.
                If cmbOwner.SelectedIndex > 0 Then
                    findstr &= " AND Visitor.OwnerID IN(select ID from Persons where " & key & " LIKE N'" & str.Replace("'", "''") & "%')"
                End If
            End If
        End If
        LoadData(findstr)
    End Sub
    Private Sub LoadData(ByVal Findstr As String)
        Try
            ' Load errors are shown here rather than being passed back to the click handler.
            dgv.LoadFirstPage(Findstr, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnViewDetail_Click(sender As System.Object, e As System.EventArgs) Handles btnViewDetail.Click
        ' When the panel opens, the detail is refreshed at once, because selection changes were
        ' ignored while it was collapsed.
        SplitContainer1.Panel2Collapsed = Not SplitContainer1.Panel2Collapsed
        If SplitContainer1.Panel2Collapsed = False Then
            dgv_SelectionChanged(sender, e)
        End If
    End Sub

    Private Sub chkdate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkdate.CheckedChanged
        dtpFrom.Enabled = chkdate.Checked
        dtpTo.Enabled = dtpFrom.Enabled
    End Sub

    Private Sub chkVisitor_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVisitor.CheckedChanged
        cmbVisitor.Enabled = chkVisitor.Checked
        txtVisitor.Enabled = cmbVisitor.Enabled
    End Sub
    Private Sub chkVisitorMinor_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVisitorMinor.CheckedChanged
        cmbVisitorMinor.Enabled = chkVisitorMinor.Checked
        txtVisitorMinor.Enabled = cmbVisitorMinor.Enabled
    End Sub
    Private Sub chkOwner_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkOwner.CheckedChanged
        cmbOwner.Enabled = chkOwner.Checked
        txtOwner.Enabled = cmbOwner.Enabled
    End Sub

    Private WithEvents dgv As MultiPageDatagridviewControl
    ''' <summary>
    ''' Detail rows come from the first selected row's ID. With no selection the detail grid is
    ''' cleared. A failed CULng conversion or load shows a message box.
    ''' </summary>
    Private Sub dgv_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgv.SelectionChanged
        If SplitContainer1.Panel2Collapsed = True Then
            Exit Sub
        End If
        If dgv.SelectedRows.Count = 0 Then
            dgvDetail.DataSource = Nothing
            Exit Sub
        End If
        Try
            Dim VisitorID As ULong = CULng(dgv.SelectedRows(0).Cells("ID").Value)
            dgvDetail.DataSource = Module1.DBStore.LoadVisitorMinorByVisitorID(VisitorID)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) Handles btnExport.Click
        dgv.Export()
    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        ' The title string is handed to the grid's print routine.
        dgv.Print("访客报表")
    End Sub

    ''' <summary>
    ''' When Read is false the whole form is disabled and the method returns before any other flag
    ''' is checked. The Print and Export checks only ever disable buttons and never re-enable them,
    ''' so repeated calls can only narrow access.
    ''' </summary>
    Public Sub SetRight(Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Acc.Read = False Then
            Me.Enabled = False
            Exit Sub
        End If
        If Acc.WriteDatabase = False Then

        End If
        If Acc.Print = False Then
            btnPrint.Enabled = False
        End If
        If Acc.Export = False Then
            btnExport.Enabled = False
        End If
    End Sub
End Class
