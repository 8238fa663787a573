Imports TaldaLia.Service

''' <summary>
''' 人员批量上传 (4, LoadAllOwnerPage) and 车辆批量上传 (3, LoadAllCarPage), numbered as in
''' frmReportBasic_Owner: the selected people are sent to the terminals of the doors they may pass.
''' </summary>
Public Class frm_OwnerBatchUpload
    Implements Pool.IForm

    ''' <summary>
    ''' Created in the constructor and bound to the car or the person page loader, depending on Dep.
    ''' </summary>
    Private MultiCtr As Pool.MultiPageDatagridviewControl = Nothing

    ''' <summary>
    ''' Dep 3 selects the car list; any other value selects the person list.
    ''' </summary>
    Public Sub New(ByVal Dep As Integer)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Dep = 3 Then
            Me.Text = "车辆批量上传"
            MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadAllCarPage)
        Else
            Me.Text = "人员批量上传"
            MultiCtr = New Pool.MultiPageDatagridviewControl(AddressOf DBStore.LoadAllOwnerPage)
        End If
        With MultiCtr
            .Dock = DockStyle.Fill
            .AutoGenerateColumns = False
            ' AutoGenerateColumns is off and each column binds to the data column of the same
            ' name, so the page loader must return these names. btnUpload_Click also reads
            ' undisplayed columns such as CheckExpire, LiftGroup and PersonalPassword from the
            ' bound row.
            For Each Item As String In New String() {"UserID", "UserName", "CardNo", "CarNo", "Department", "CardStateString", "CardExpireDate"}
                Dim Col As New DataGridViewColumn(New DataGridViewTextBoxCell())
                Col.Name = Item
                Col.DataPropertyName = Item
                Col.SortMode = DataGridViewColumnSortMode.Automatic
                .Columns.Add(Col)
            Next
            .Columns("UserID").HeaderText = "编号"
            .Columns("UserName").HeaderText = "姓名"
            .Columns("CardNo").HeaderText = "卡号"
            .Columns("CarNo").HeaderText = "车牌号"
            ' The plate column is shown only for cars.
            .Columns("CarNo").Visible = (Dep = 3)
            .Columns("Department").HeaderText = "物业地址"
            .Columns("Department").Width = 200
            .Columns("CardStateString").HeaderText = "状态"
            .Columns("CardExpireDate").HeaderText = "有效期截止"
            .Columns("CardExpireDate").DefaultCellStyle.Format = "d"
        End With
        pnlList.Controls.Add(MultiCtr)
    End Sub

    Private Sub frm_OwnerBatchUpload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Lets the form paint before the data loads.
        Application.DoEvents()
        ' Runs the search with an empty box, so the first page of every record loads at once.
        btnFind_Click(sender, e)
    End Sub

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim Condition As String = String.Empty
            If Not String.IsNullOrEmpty(txtValue.Text.Trim) Then
                ' The condition begins with " AND", so it is appended to the loader's existing
                ' filter. Quotes are doubled and the match is a name prefix: O'Neil becomes " AND
                ' UserName like N'O''Neil%'".
                Condition = " AND UserName like N'" & txtValue.Text.Trim.Replace("'", "''") & "%'"
            End If
            ' Each search restarts at the first page.
            MultiCtr.LoadFirstPage(Condition, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        MultiCtr.DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' Each selected person goes, as a RegisterModifyUserDataRequest, to every online terminal that
    ''' holds one of the person's doors, all through one progress dialog.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        ' Nothing is sent when no row is selected.
        If Not Pool.Verify.IsRowsSelected(MultiCtr.DataGridView1) Then Exit Sub
        Try
            ' A single link instance is passed to the requests of every selected person.
            Dim myLink As New FuncInst
            Dim EaList As New List(Of ExecuteArgz)
            For Each Row As DataGridViewRow In MultiCtr.SelectedRows
                ' The rows must be bound to DataRowViews. A missing column or a DBNull in a
                ' converted field throws, and the Catch below reports it.
                Dim r As DataRow = CType(Row.DataBoundItem, DataRowView).Row
                Dim o As New DBData.Owner With {.UserID = r("UserID"), .UserName = r("UserName").ToString, .CardNo = r("CardNo").ToString,
                    .CheckExpire = r("CheckExpire"), .CardExpireFrom = r("CardExpireFrom"), .CardExpireDate = r("CardExpireDate"),
                    .CardState = r("CardState"), .LiftGroup = r("LiftGroup"), .PersonalPassword = r("PersonalPassword").ToString}
                ' Distinct gives each terminal once per person. For example, doors on terminals 5,
                ' 5 and 7 give {5, 7}.
                Dim TerminalIDs = DBStore.GetAccessibleDoorTableByUserID(o.UserID).Rows.Cast(Of DataRow).Select(Function(d) CInt(d("TerminalID"))).Distinct()
                ' Requests from all the selected people are collected into one list, so a single
                ' dialog runs them all.
                EaList.AddRange(DoorTreeControl.UploadRequests(o, TerminalIDs, myLink))
            Next
            ' When no request results, whether because no doors or no terminals qualified, the
            ' message is shown and no dialog opens.
            If EaList.Count = 0 Then
                MessageBox.Show("所选人员可通行的控制器都不在线")
                Exit Sub
            End If
            Executor.CreateForm(EaList).ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Users without terminal rights can still search and select, but they cannot upload.
        If Not Acc.OperateTerminal Then
            Me.btnUpload.Enabled = False
        End If
    End Sub
End Class
