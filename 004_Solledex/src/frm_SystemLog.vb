Imports Pool

Public Class frm_SystemLog
    Implements IForm

    ''' <summary>
    ''' The paging grid is built with a page-loading delegate, so each page of log rows is fetched
    ''' on demand. WithEvents lets the SelectionChanged handler below attach to it.
    ''' </summary>
    Dim WithEvents MultiPageDatagridViewControl1 As New MultiPageDatagridviewControl(AddressOf DBStore.LoadSystemLogPage)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ini()
    End Sub

    Private Sub frm_SystemLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The detail pane starts hidden. The selection handler only fills the detail boxes while
        ' this pane is open.
        SplitContainer1.Panel2Collapsed = True
        Panel1.Dock = DockStyle.Top
        SplitContainer1.Dock = DockStyle.Fill

        chk_Date.Checked = True
        ' The default range runs from the first day of the current month up to now. The Load
        ' handler then queries straight away, so the grid opens on this month's entries.
        dtp_From.Value = New DateTime(Now.Year, Now.Month, 1)
        dtp_To.Value = Now

        btn_Query_Click(Nothing, Nothing)
    End Sub

    Sub ini()
        Try
            MultiPageDatagridViewControl1.Dock = DockStyle.Fill
            MultiPageDatagridViewControl1.AutoGenerateColumns = False
            SplitContainer1.Panel1.Controls.Add(MultiPageDatagridViewControl1)

            MultiPageDatagridViewControl1.AutoGenerateColumns = False
            ' LogDate and LogTime both bind to the same LogDate field. They differ only in the
            ' display formats set further down: date-only for one, time-only for the other.
            For Each s As String In {"ID", "UserName", "ClientIP", "LogDate", "LogTime", "Operation", "Detail"}
                Dim column As New DataGridViewColumn(New DataGridViewTextBoxCell)
                column.Name = s
                Select Case s
                    Case "LogDate", "LogTime"
                        column.DataPropertyName = "LogDate"
                    Case Else
                        column.DataPropertyName = s
                End Select
                column.SortMode = DataGridViewColumnSortMode.Automatic
                MultiPageDatagridViewControl1.Columns.Add(column)
            Next
            With MultiPageDatagridViewControl1
                .Columns("Operation").Width = 130
                .Columns("LogTime").Width = 60
            End With
            MultiPageDatagridViewControl1.Columns("UserName").HeaderText = "用户名"
            MultiPageDatagridViewControl1.Columns("ClientIP").HeaderText = "IP地址"
            MultiPageDatagridViewControl1.Columns("LogDate").HeaderText = "日期"
            MultiPageDatagridViewControl1.Columns("LogTime").HeaderText = "时间"
            MultiPageDatagridViewControl1.Columns("Operation").HeaderText = "操作"
            MultiPageDatagridViewControl1.Columns("Detail").HeaderText = "详细描述"

            MultiPageDatagridViewControl1.Columns("ID").Visible = False
            MultiPageDatagridViewControl1.Columns("LogDate").DefaultCellStyle.Format = "yyyy-MM-dd"
            MultiPageDatagridViewControl1.Columns("LogDate").Width = 100
            MultiPageDatagridViewControl1.Columns("LogTime").DefaultCellStyle.Format = "HH:mm:ss"
            MultiPageDatagridViewControl1.Columns("LogTime").Width = 100
            MultiPageDatagridViewControl1.Columns("Detail").MinimumWidth = 120
            MultiPageDatagridViewControl1.Columns("Detail").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' FindStr is a condition fragment handed to the grid's first-page load. An empty string loads
    ''' without a filter, and the query button passes an " AND ..." date condition. The find dialog
    ''' also calls this method through its delegate.
    ''' </summary>
    Sub LoadData(Optional ByVal FindStr As String = "")
        Try
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the load call blocks the UI thread.
            Application.DoEvents()

            MultiPageDatagridViewControl1.LoadFirstPage(FindStr, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Refresh simply reruns the query, so the current date filter is kept.
    ''' </summary>
    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        Call btn_Query_Click(sender, e)
    End Sub

    Private Sub btn_ShowDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ShowDetail.Click
        ' When the pane is opened, the selection handler is called by hand. It does nothing while
        ' the pane is collapsed, so the boxes would otherwise still show whatever row was selected
        ' before.
        SplitContainer1.Panel2Collapsed = Not SplitContainer1.Panel2Collapsed
        If Not SplitContainer1.Panel2Collapsed Then
            Call DataGridView1_SelectionChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiPageDatagridViewControl1.SelectionChanged
        ' With no selected row, the detail boxes keep their previous contents.
        If MultiPageDatagridViewControl1.SelectedRows.Count = 0 Then Exit Sub
        If Not SplitContainer1.Panel2Collapsed Then
            Dim r As DataGridViewRow = MultiPageDatagridViewControl1.SelectedRows(0)
            txt_UserName.Text = r.Cells("UserName").Value
            txt_ClientIP.Text = r.Cells("ClientIP").Value
            ' FormattedValue is used for the date and time so the boxes show the column formats,
            ' such as 2024-03-05 and 14:07:09, rather than the raw DateTime.
            txt_Date.Text = r.Cells("LogDate").FormattedValue
            txt_Time.Text = r.Cells("LogTime").FormattedValue
            txt_Action.Text = r.Cells("Operation").Value
            txt_Detail.Text = r.Cells("Detail").Value
        End If
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridViewControl1.Print(Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridViewControl1.Export()
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        ' The find dialog is shown without blocking and runs its search through LoadData. It is
        ' offered only the four text columns. Each entry pairs the visible header text (Name) with
        ' the bound field name (Value).
        Dim f As New frmFind.DoFindHandler(AddressOf LoadData)
        Dim frm As New frmFind(f, "")

        Dim dtSource As New DataTable
        dtSource.Columns.Add("Name")
        dtSource.Columns.Add("Value")
        For Each column As DataGridViewColumn In MultiPageDatagridViewControl1.Columns
            Select Case column.DataPropertyName
                Case "UserName", "ClientIP", "Operation", "Detail"
                    Dim ddr As DataRow = dtSource.NewRow
                    ddr("Name") = column.HeaderText
                    ddr("Value") = column.DataPropertyName
                    dtSource.Rows.Add(ddr)
            End Select
        Next

        frm.DataSource = dtSource
        frm.Show()
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        ' Deletion needs at least one selected row, plus a Yes to the confirmation prompt; a No
        ' answer stops here.
        If Not Verify.IsRowsSelected(MultiPageDatagridViewControl1.DataGridView1) Then
            Exit Sub
        End If
        If MessageBox.Show("确定删除选中的记录?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' IDs come from the hidden ID column of every selected row. After a successful delete, the
        ' query reruns with the current date filter and reloads the first page. If the delete
        ' throws, the error is shown and the grid is not reloaded.
        Dim Ids As New List(Of ULong)
        For Each row As DataGridViewRow In MultiPageDatagridViewControl1.SelectedRows
            Ids.Add(row.Cells("ID").Value)
        Next

        Try
            DBStore.DeleteSystemLog(Ids)
            btn_Query_Click(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btn_Query_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Query.Click
        If Not chk_Date.Checked Then
            LoadData()
        Else
            ' When the date box is checked, the condition keeps rows whose LogDate is on or after
            ' the From value. The upper bound is the To value moved forward one day, compared with
            ' strict less-than. For example, a To value of the 10th gives a bound of the 11th.
            LoadData(" AND [LogDate] >='" & Tools.DateTimeToSQLString(dtp_From.Value) & "' AND [LogDate] <'" & Tools.DateTimeToSQLString(dtp_To.Value.AddDays(1)) & "'")
        End If
    End Sub

    ''' <summary>
    ''' These controls only follow the checkbox for display. Whether a date condition is actually
    ''' added is decided in the query handler.
    ''' </summary>
    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        lbl_From.Enabled = chk_Date.Checked
        lbl_To.Enabled = chk_Date.Checked
        dtp_From.Enabled = chk_Date.Checked
        dtp_To.Enabled = chk_Date.Checked
    End Sub

    ''' <summary>
    ''' Permissions here only ever disable controls and never re-enable them, so calling this again
    ''' cannot restore access. Lacking Read disables the whole toolbar and the query button. Lacking
    ''' WriteDatabase, Print or Export disables only the matching button.
    ''' </summary>
    Sub SetRight(ByVal Smc As AppAccession) Implements IForm.SetRight
        If Not Smc.Read Then
            ToolStrip1.Enabled = False
            btn_Query.Enabled = False
        End If
        If Not Smc.WriteDatabase Then
            btn_Delete.Enabled = False
        End If
        If Not Smc.OperateTerminal Then
        End If
        If Not Smc.Print Then
            btn_Print.Enabled = False
        End If
        If Not Smc.Export Then
            btn_Export.Enabled = False
        End If
    End Sub

End Class
