''' <summary>
''' Shows a paged grid of either SMS or email send-log records. The log type given to the
''' constructor sets the form's tag and caption and picks the page-loading routine handed to the
''' paging control. The constructor then builds the grid columns through ini before the form loads,
''' and the Load handler sets the date filter to the current month and runs the first query. Query
''' turns the date-range and success options into a string of " AND ..." clauses and passes it
''' through LoadData to the control's LoadFirstPage; Refresh and Delete reuse this path, and the
''' find dialog is given LoadData as its callback. SetRight disables buttons according to the user's
''' access flags.
''' </summary>
Public Class frm_SMSLog
    Implements Pool.IForm
#Region "var"
    ''' <summary>
    ''' Fixed at construction; it picks the header of the address column and is passed to the delete
    ''' call so records are removed from the matching log.
    ''' </summary>
    Dim LogType As DBData.SMSLog.TypeOfLog
    Private WithEvents MultiPageDatagridViewControl1 As Pool.MultiPageDatagridviewControl = Nothing
#End Region

    Public Sub New(ByVal T As DBData.SMSLog.TypeOfLog)

        ' This call is required by the designer.
        InitializeComponent()
        LogType = T
        ' The control must be created here, before ini runs, because ini docks it into pnlData and
        ' adds its columns; an unknown type throws before any of that happens.
        Select Case T
            Case DBData.SMSLog.TypeOfLog.SMS
                Me.Tag = "717"
                MultiPageDatagridViewControl1 = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadSMSLogPage)
                Me.Text = "短信发送日志"
            Case DBData.SMSLog.TypeOfLog.Email
                Me.Tag = "718"
                MultiPageDatagridViewControl1 = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadEmailLogPage)
                Me.Text = "邮件发送日志"
            Case Else
                Throw New Exception("Unknown LogType")
        End Select
        ini()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frm_SystemLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chk_Date.Checked = True
        ' The range starts at midnight on the first of this month and ends now; the Query handler
        ' ignores sender and e, so calling it with Nothing is enough.
        dtp_From.Value = New Date(Now.Year, Now.Month, 1)
        dtp_To.Value = Now
        btn_Query_Click(Nothing, Nothing)
    End Sub

    Public Sub ini()
        Try
            DirectCast(MultiPageDatagridViewControl1, Control).Dock = DockStyle.Fill
            MultiPageDatagridViewControl1.AutoGenerateColumns = False
            Me.pnlData.Controls.Add(MultiPageDatagridViewControl1)

            ' Each name is also used as the DataPropertyName, so it must match a field returned by
            ' the page loader. ID, PersonID and DepType are hidden below but kept, and Delete
            ' reads ID back.
            Dim cols As String() = New String() {"ID", "Phone", "Memo", _
                                        "IsSuccess", "SendReason", "Message", _
                                        "PersonID", "DepType", "AddDate", "Note"}

            For Each str As String In cols
                Dim datagridviewcol As DataGridViewColumn
                ' Only IsSuccess gets checkbox cells; every other column is plain text.
                If str = "IsSuccess" Then
                    datagridviewcol = New DataGridViewColumn(New DataGridViewCheckBoxCell)
                Else
                    datagridviewcol = New DataGridViewColumn((New DataGridViewTextBoxCell))
                End If
                datagridviewcol.Name = str
                Select Case str
                    Case "LogDate", "LogTime"
                        datagridviewcol.DataPropertyName = "LogDate"
                    Case Else
                        datagridviewcol.DataPropertyName = str
                End Select
                datagridviewcol.SortMode = DataGridViewColumnSortMode.Automatic
                MultiPageDatagridViewControl1.Columns.Add(datagridviewcol)
            Next
            With MultiPageDatagridViewControl1
                .Columns("ID").Visible = False
                .Columns("PersonID").Visible = False
                .Columns("DepType").Visible = False

                ' The Phone column holds the phone number for SMS and the email address for Email;
                ' only its header differs.
                Select Case LogType
                    Case DBData.SMSLog.TypeOfLog.SMS
                        .Columns("Phone").HeaderText = "电话号码"
                    Case DBData.SMSLog.TypeOfLog.Email
                        .Columns("Phone").HeaderText = "邮件地址"

                End Select
                .Columns("Memo").HeaderText = "说明"
                .Columns("IsSuccess").HeaderText = "是否成功"
                .Columns("Message").HeaderText = "消息内容"
                .Columns("SendReason").HeaderText = "发送原因"

                .Columns("AddDate").HeaderText = "发送时间"
                .Columns("Note").HeaderText = "备注"

                .Columns("IsSuccess").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("IsSuccess").Width = 60
                .Columns("Phone").Width = 120
                .Columns("Memo").Width = 200
                .Columns("Message").Width = 160
                .Columns("AddDate").Width = 120
                .Columns("Note").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            End With

        Catch ex As Exception
            ' A failure while building the columns is only reported, so the form still opens,
            ' possibly with a partial grid.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub LoadData(Optional ByVal FindStr As String = "")
        Try
            ' DoEvents lets the wait cursor appear before the load blocks. The Finally block
            ' restores the cursor even when the load fails.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ' Every load restarts at the first page, using the filter string exactly as given; an
            ' empty string applies no filter.
            MultiPageDatagridViewControl1.LoadFirstPage(FindStr, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        btn_Query_Click(sender, e)
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridViewControl1.Print(Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridViewControl1.Export()
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        ' The dialog gets a two-column table of searchable fields: the visible header as Name and
        ' the bound field as Value.
        Dim dofind As New frmFind.DoFindHandler(AddressOf LoadData)
        Dim frm As New frmFind(dofind, "")
        Dim dt As New DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Value")
        For Each col As DataGridViewColumn In MultiPageDatagridViewControl1.Columns
            Select Case col.DataPropertyName
                ' Only these five text fields are offered; every other column is skipped.
                Case "Phone", "Memo", "SendReason", "Message", "Note"
                Case Else
                    Continue For
            End Select
            Dim dr As DataRow = dt.NewRow
            dr("Name") = col.HeaderText
            dr("Value") = col.DataPropertyName
            dt.Rows.Add(dr)
        Next
        frm.DataSource = dt
        frm.Show()
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        ' Nothing is deleted unless rows are selected and the user confirms.
        If Pool.Verify.IsRowsSelected(MultiPageDatagridViewControl1.DataGridView1) = False Then
            Exit Sub
        End If
        If MessageBox.Show("确定删除选中的记录?", Me.Text, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If
        ' IDs come from the hidden ID column. After a successful delete the grid is queried again
        ' with the current filters; on error it is left unchanged.
        Dim lst As New List(Of ULong)
        For Each dr As DataGridViewRow In MultiPageDatagridViewControl1.SelectedRows
            lst.Add(CULng(dr.Cells("ID").Value))
        Next
        Try
            DBStore.DeleteSMSLog(lst, LogType)
            btn_Query_Click(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Query_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Query.Click
        Dim findstr As String = String.Empty
        If chk_Date.Checked = True Then
            ' The upper bound is one day past dtp_To, compared with strict less-than. For example,
            ' a To value of the 17th at 10:00 becomes a bound of the 18th at 10:00 before
            ' formatting.
            findstr = _
            " AND [AddDate] >='" & Pool.Tools.DateTimeToSQLString(dtp_From.Value) & _
            "' AND [AddDate] <'" & Pool.Tools.DateTimeToSQLString(dtp_To.Value.AddDays(1)) & "'"
        End If
        ' Every clause starts with " AND ", so any mix of the two filters joins cleanly, and the
        ' string stays empty when neither box is checked.
        If chkIsSuccess.Checked = True Then
            Dim successid As Integer = 0
            ' A checked Success radio filters on IsSuccess=1; otherwise the filter is IsSuccess=0.
            If radSuccess.Checked = True Then
                successid = 1
            Else
                successid = 0
            End If
            findstr &= " AND IsSuccess=" & successid
        End If

        LoadData(findstr)
    End Sub

    ''' <summary>
    ''' The date pickers and their labels are usable only while the date filter is on.
    ''' </summary>
    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        lbl_From.Enabled = chk_Date.Checked
        lbl_To.Enabled = chk_Date.Checked
        dtp_From.Enabled = chk_Date.Checked
        dtp_To.Enabled = chk_Date.Checked
    End Sub

    Public Sub SetRight(ByVal Smc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read rights the whole toolbar and Query are disabled; without write rights only
        ' Delete is disabled.
        If Smc.Read = False Then
            ToolStrip1.Enabled = False
            btn_Query.Enabled = False
        End If
        If Smc.WriteDatabase = False Then
            btn_Delete.Enabled = False
        End If
        If Smc.OperateTerminal = False Then
        End If
        If Smc.Print = False Then
            btn_Print.Enabled = False
        End If
        If Smc.Export = False Then
            btn_Export.Enabled = False
        End If
    End Sub

    Private Sub chkIsSuccess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsSuccess.CheckedChanged
        ' The success/fail choice applies only while its checkbox is ticked.
        radFail.Enabled = chkIsSuccess.Checked
        radSuccess.Enabled = chkIsSuccess.Checked

    End Sub
End Class
