' Shows a paged fee report for one of two fee kinds, chosen by the constructor's integer (0 or 1),
' which sets the window title and the page loader the grid uses. ini builds the grid's bound
' columns and then fills the search-field combo from the visible ones. btnFind_Click turns the
' checked filters into a SQL condition string and hands it to the grid to reload from its first
' page. SetRight applies the caller's permissions to the form and its print and export buttons.
Imports System.Runtime.InteropServices
Imports Pool
Public Class frmReportFee_Owner
    Implements IForm

    ''' <summary>
    ''' Created in ini; only DepType 0 or 1 assigns a control here.
    ''' </summary>
    Private MultiCtr As MultiPageDatagridviewControl = Nothing
    ''' <summary>
    ''' Chooses between LoadAllOwnerFeePage and LoadAllCarFeePage, and between the subqueries that
    ''' btnFind_Click builds.
    ''' </summary>
    Private DepType As Integer = 0
    Public Sub New(ByVal Dep As Integer)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DepType = Dep
        Select Case Dep
            Case 0
                Me.Text = "物业缴费明细"
            Case 1
                Me.Text = "停车缴费明细"
        End Select
        Me.ini()
    End Sub

    Private Sub frmReportBasic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The default range covers the whole current day, from midnight to 23:59:59.
        Me.dtpFrom.Value = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
        Me.dtpTo.Value = New Date(Now.Year, Now.Month, Now.Day, 23, 59, 59)
    End Sub

    Private Sub ini()
        Select Case DepType
            Case 0
                MultiCtr = New MultiPageDatagridviewControl(AddressOf DBStore.LoadAllOwnerFeePage)
            Case 1
                MultiCtr = New MultiPageDatagridviewControl(AddressOf DBStore.LoadAllCarFeePage)
        End Select

        With MultiCtr
            .Dock = DockStyle.Fill
            .AutoGenerateColumns = False
            ' Each name is both the column Name and its DataPropertyName, so a column binds to the
            ' same-named property of the rows the loader returns; the array bound 14 gives 15
            ' entries.
            For Each str As String In New String(14) {"ID", "Department", "FeeStyleString", "FeeStateString", _
                "FName", "FeeValue", "RawAmount", "Amount", "ExpireDate", "DiscountTypeString", "DiscountAmount", _
                "Memo", "Note", "Operator", "AddDate"}

                Dim column As New DataGridViewColumn(New DataGridViewTextBoxCell)
                column.Name = str
                column.DataPropertyName = str
                column.SortMode = DataGridViewColumnSortMode.Automatic
                .Columns.Add(column)
            Next str
            ' Hidden columns are also left out of the search combo built below.
            .Columns.Item("ID").Visible = False
            .Columns.Item("Note").Visible = False
            .Columns.Item("DiscountTypeString").Visible = False
            .Columns.Item("DiscountAmount").Visible = False
            .Columns.Item("FeeValue").Visible = False
            .Columns.Item("Department").HeaderText = "物业地址"
            .Columns.Item("FeeStyleString").HeaderText = "缴费方式"
            .Columns.Item("FName").HeaderText = "费率名称"
            .Columns.Item("Amount").HeaderText = "实缴金额"
            .Columns.Item("RawAmount").HeaderText = "应缴金额"
            .Columns.Item("ExpireDate").HeaderText = "到期日期"
            .Columns.Item("Memo").HeaderText = "折扣说明"
            .Columns.Item("Operator").HeaderText = "操作员"
            .Columns.Item("AddDate").HeaderText = "缴费日期"
            .Columns.Item("FeeStateString").HeaderText = "缴费状态"
            .Columns.Item("Department").Width = 200
            .Columns.Item("AddDate").Width = 120
        End With
        Me.SplitContainer1.Panel1.Controls.Add(Me.MultiCtr)
        '================初始余选项
        Dim dt As New DataTable
        Dim cols As String() = {"Key", "Value"}

        For Each value As String In cols
            Dim column As New DataColumn
            column.ColumnName = value
            column.DataType = GetType(String)
            dt.Columns.Add(column)
        Next
        ' The combo lists visible columns except the two dates, which have their own pickers; for
        ' example ID is hidden and never appears, while Department appears under its header text.
        For Each column As DataGridViewColumn In Me.MultiCtr.Columns
            If column.Visible = False Then Continue For
            Select Case column.Name
                Case "AddDate", "ExpireDate"
                    Continue For
            End Select
            Dim row As DataRow = dt.NewRow()
            With row
                .Item("Key") = column.Name
                .Item("Value") = column.HeaderText
            End With
            dt.Rows.Add(row)
        Next
        ' SelectedValue then yields the column Name, which btnFind_Click uses as the filter key.
        With Me.cmbItem
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = dt
        End With
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ' Each filter appends a fragment starting with "and", so any combination can be
            ' joined, and an empty string means no filter.
            Dim where As String = String.Empty
            If Me.chkDate.Checked Then
                where &= " and Fee.AddDate between '" & Tools.DateTimeToSQLString(Me.dtpFrom.Value) & _
                    "' and '" & Tools.DateTimeToSQLString(Me.dtpTo.Value) & "'"
            End If
            If Me.chkExpireDate.Checked Then
                where &= " and Fee.ExpireDate <'" & Tools.DateTimeToSQLString(Me.dtpExpireDate.Value, Tools.DateType.SimpleDate) & "'"
            End If
            If Me.chkItem.Checked Then
                ' Empty search text ends the handler without reloading the grid.
                If Verify.IsNotEmptyInTextBox(Me.txtValue) = False Then Exit Sub
                ' Doubling single quotes keeps the typed text inside the SQL string literals built
                ' below.
                Dim value As String = txtValue.Text.Trim.Replace("'", "''")
                Dim key As String = CStr(Me.cmbItem.SelectedValue)
                Select Case key
                    Case "Amount", "RawAmount"
                        ' Invariant culture fixes the decimal point, so "12.5" becomes " AND
                        ' Amount=12.5"; non-numeric text throws and is reported by the Catch
                        ' below.
                        value = " AND " & key & "=" & Decimal.Parse(value, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
                    Case "Department"
                        Select Case DepType
                            Case 0
                                ' The typed text is matched anywhere in DepartmentHouse names, and
                                ' matching rows are then reached through House for DepType 0 or
                                ' Persons for DepType 1.
                                value = " AND Fee.HouseID IN(select ID from House where Department IN(select Did from DepartmentHouse where Department like N'%" & value & "%'))"
                            Case 1
                                value = " AND Fee.HouseID IN(select ID from Persons where Department IN(select Did from DepartmentHouse where Department like N'%" & value & "%'))"
                        End Select
                    Case "FName"
                        Select Case DepType
                            Case 0
                                value = " AND Fee.FeeID IN(select FID from FeeHouse where FName like N'%" & value & "%')"
                            Case 1
                                value = " AND Fee.FeeID IN(select FID from FeeCar where FName like N'%" & value & "%')"
                        End Select
                    Case "FeeStyleString"
                        ' Either the label shown in the grid or its numeric code is accepted; any
                        ' other text gives an empty fragment, so that field adds no filter.
                        Select Case value
                            Case "固定规则", "1"
                                value = " AND Fee.FeeStyle=1"
                            Case "自由缴费", "2"
                                value = " AND Fee.FeeStyle=2"
                            Case Else
                                value = String.Empty
                        End Select
                    Case "FeeStateString"
                        Select Case value
                            Case "缴费成功", "0"
                                value = " AND Fee.FeeState=0"
                            Case "撤销缴费", "1"
                                value = " AND Fee.FeeState=1"
                            Case Else
                                value = String.Empty
                        End Select
                    Case "Memo", "Operator"
                        ' Memo and Operator match anywhere in the text; every other key only
                        ' matches at the start, e.g. "Ab" becomes like N'Ab%'.
                        value = " AND " & key & " like N'%" & value & "%'"
                    Case Else
                        value = " AND " & key & " like N'" & value & "%'"
                End Select
                where &= value
            End If
            ' Every search restarts paging from the first page with the new condition.
            Me.MultiCtr.LoadFirstPage(where)
        Catch ex As Exception
            ' On any failure the message is shown and the grid keeps its previous contents.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The title chosen in the constructor is passed as the printout heading.
        Me.MultiCtr.Print(Me.Text)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Me.MultiCtr.Export()
    End Sub

    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        Me.dtpFrom.Enabled = Me.chkDate.Checked
        Me.dtpTo.Enabled = Me.chkDate.Checked
    End Sub

    Private Sub chkItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItem.CheckedChanged
        Me.cmbItem.Enabled = Me.chkItem.Checked
        Me.txtValue.Enabled = Me.chkItem.Checked
    End Sub

    Private Sub chkExpireDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpireDate.CheckedChanged
        Me.dtpExpireDate.Enabled = Me.chkExpireDate.Checked
    End Sub

    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read access the whole form is disabled; otherwise Print can only turn its button
        ' off, while Export sets its button either way.
        If Acc.Read = False Then
            Me.Enabled = False
        Else
            If Acc.Print = False Then
                Me.btnPrint.Enabled = False
            End If
            Me.btnExport.Enabled = Acc.Export
        End If
    End Sub
End Class
