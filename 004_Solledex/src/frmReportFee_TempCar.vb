''' <summary>
''' Shows temporary-car fee records in a paged grid, lets the user filter them by one chosen field
''' and/or a fee-date range, and prints or exports the current results. The constructor builds the
''' grid and a search-field list taken from its visible non-date columns. The Load handler then
''' defaults the date range to today. The search handler builds a SQL condition string out of " AND
''' ..." fragments and hands it to the grid, which pages the data through its loader delegate. Print
''' and export work on that grid, and SetRight enables or disables controls by the caller's access
''' rights.
''' </summary>
Public Class frmReportFee_TempCar
    Implements Pool.IForm
    Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because ini adds to SplitContainer1 and binds cmbItem.
        ini()
    End Sub
    Private Sub frmReportBasic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Covers the whole of today, from 00:00:00 to 23:59:59, to match the inclusive >= and <=
        ' bounds used in the search.
        dtpFrom.Value = New DateTime(Now.Year, Now.Month, Now.Day, 0, 0, 0)
        dtpTo.Value = New DateTime(Now.Year, Now.Month, Now.Day, 23, 59, 59)
    End Sub
    ''' <summary>
    ''' Shared by search, print and export, and stays Nothing until the constructor has run ini.
    ''' </summary>
    Dim MultiCtr As Pool.MultiPageDatagridviewControl = Nothing
    Private Sub ini()
        ' The grid calls this loader for each page it needs.
        MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadTempCarFeePage)
        With MultiCtr
            .Dock = DockStyle.Fill
            .AutoGenerateColumns = False
            ' Each name is both the column name and the bound property name, so it must match the
            ' fields returned by the loader. The array order is also the display order.
            Dim Columns() As String = {"ID", "CardNo", "Amount", "FeeStateString", "InTime", "OutTime", "FeeID", "Memo", "Operator", "AddDate", "Note"}
            For Each Item As String In Columns
                Dim newCol As New DataGridViewColumn(New DataGridViewTextBoxCell())
                With newCol
                    .Name = Item
                    .DataPropertyName = Item
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(newCol)
            Next
            ' Hidden columns stay bound but are left out of the search-field list below.
            .Columns.Item("ID").Visible = False
            .Columns.Item("FeeID").Visible = False
            .Columns.Item("Memo").Visible = False
            .Columns.Item("Note").Visible = False
            .Columns.Item("CardNo").HeaderText = "卡号"
            .Columns.Item("InTime").HeaderText = "进入小区时间"
            .Columns.Item("OutTime").HeaderText = "离开小区时间"
            .Columns.Item("Amount").HeaderText = "金额"
            .Columns.Item("Operator").HeaderText = "操作员"
            .Columns.Item("AddDate").HeaderText = "缴费日期"
            .Columns.Item("FeeStateString").HeaderText = "缴费状态"
            .Columns.Item("InTime").Width = 120
            .Columns.Item("OutTime").Width = 120
            .Columns.Item("AddDate").Width = 120
        End With
        SplitContainer1.Panel1.Controls.Add(MultiCtr)

        Dim dt As New DataTable
        Dim Columns2() As String = {"Key", "Value"}
        For Each Item As String In Columns2
            Dim dataColumn As New DataColumn()
            dataColumn.ColumnName = Item
            dataColumn.DataType = GetType(String)
            dt.Columns.Add(dataColumn)
        Next
        ' Only visible, non-date columns become search items, which gives CardNo, Amount,
        ' FeeStateString and Operator in that order. Dates are filtered separately through
        ' chkDate.
        For Each Col As DataGridViewColumn In MultiCtr.Columns
            If Not Col.Visible Then Continue For
            Select Case Col.Name
                Case "InTime", "OutTime", "AddDate"
                    ' Jumps to the label just before Next, so it works like Continue For.
                    GoTo 100
            End Select

            Dim dr As DataRow = dt.NewRow()

            With dr
                .Item("Key") = Col.Name
                .Item("Value") = Col.HeaderText
            End With
            dt.Rows.Add(dr)
100:
        Next
        With cmbItem
            .DisplayMember = "Value"
            .ValueMember = "Key"
            ' DataSource is set after the member names, so SelectedValue yields the Key, which is
            ' the column name.
            .DataSource = dt
        End With
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ' Stays empty or becomes a run of fragments, each starting with " AND ", so the pieces
            ' can be concatenated.
            Dim Condition As String = String.Empty
            If chkItem.Checked = True Then
                If Not Pool.Verify.IsNotEmptyInTextBox(txtValue) Then Exit Sub
                Dim ItemValue As String = txtValue.Text.Trim()
                Dim Item As String = cmbItem.SelectedValue
                Select Case Item
                    Case "FeeStateString"
                        ' Accepts either the Chinese label or its digit, so "1" becomes " AND
                        ' FeeState=1". Any other text drops the item filter completely.
                        Select Case ItemValue
                            Case "缴费成功", "0"
                                ItemValue = " AND FeeState=0"
                            Case "撤销缴费", "1"
                                ItemValue = " AND FeeState=1"
                            Case Else
                                ItemValue = String.Empty
                        End Select
                    Case "Amount"
                        Dim amountValue As Decimal
                        If Not Decimal.TryParse(ItemValue, amountValue) Then
                            MessageBox.Show("金额必须为数字")
                            Exit Sub
                        End If
                        ' For example, "12.5" gives " AND Amount=12.5". Invariant culture keeps
                        ' the decimal point whatever the locale.
                        ItemValue = " AND " & Item & "=" & amountValue.ToString(Globalization.CultureInfo.InvariantCulture)
                    Case Else
                        ' Works as a prefix match: "A'1" gives " AND CardNo like N'A''1%'".
                        ' Doubling the quotes keeps the text inside the literal, and N marks it as
                        ' Unicode.
                        ItemValue = " AND " & Item & " like N'" & ItemValue.Replace("'", "''") & "%'"
                End Select

                Condition = ItemValue
            End If

            If chkDate.Checked Then
                ' Both bounds are inclusive on AddDate.
                Condition &= " AND AddDate>='" & Pool.Tools.DateTimeToSQLString(dtpFrom.Value, Pool.Tools.DateType.DateTime) & "' AND AddDate<='" & Pool.Tools.DateTimeToSQLString(dtpTo.Value, Pool.Tools.DateType.DateTime) & "'"
            End If
            ' Restarts paging from the first page with the new condition.
            MultiCtr.LoadFirstPage(Condition, Nothing)

        Catch ex As Exception
            ' Any failure while building the condition or loading is shown as a message box.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        MultiCtr.Print(Me.Text)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        MultiCtr.Export()
    End Sub

    Private Sub chkItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItem.CheckedChanged
        cmbItem.Enabled = chkItem.Checked
        txtValue.Enabled = chkItem.Checked
    End Sub

    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        dtpFrom.Enabled = chkDate.Checked
        dtpTo.Enabled = chkDate.Checked
    End Sub

    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read rights the whole form is disabled. Otherwise print is only ever switched
        ' off here and never back on, while export follows its right directly.
        If Not Acc.Read Then
            Me.Enabled = False
        Else
            If Not Acc.Print Then Me.btnPrint.Enabled = False
            Me.btnExport.Enabled = Acc.Export
        End If
    End Sub
End Class
