' Shows door access logs for either vehicles or persons in a paged grid, with filters the user can
' combine into a query condition. The constructor picks the title and the page loader from the
' department type, then ini builds the grid columns and fills the filter combo boxes from those
' columns. btnFind_Click turns the checked filters into one condition string and hands it to the
' grid's first-page load. The remaining handlers toggle filter controls, print, export, show a
' record's captured image, and apply permissions.
Imports Pool
Imports SystemDesign
Imports System.Data.SqlClient
Imports Pool.ExceptionProcess
Public Class frmReportCar_Log
    Implements IForm
    ''' <summary>
    ''' Paged grid whose loader delegate is chosen in the constructor; every query, print and export
    ''' goes through it.
    ''' </summary>
    Private MultiCtr As MultiPageDatagridviewControl = Nothing
    ''' <summary>
    ''' 0 selects the vehicle view and 1 the person view; it also decides the UserID and UserName
    ''' headers in ini.
    ''' </summary>
    Private DepType As Integer = 0
    Public Sub New(ByVal Dep As Integer)
        InitializeComponent()
        DepType = Dep
        ' Any value other than 0 or 1 leaves MultiCtr as Nothing, so the With block in ini throws
        ' and its Catch shows the message.
        Select Case DepType
            Case 0
                Me.Text = "车辆进出记录表"
                MultiCtr = New MultiPageDatagridviewControl(AddressOf DBStore.LoadDoorLogOfCarPage)
            Case 1
                Me.Text = "人员进出记录表"
                MultiCtr = New MultiPageDatagridviewControl(AddressOf DBStore.LoadDoorLogOfPersonsPage)
        End Select
        ini()
    End Sub
    Private Sub frmReportBasic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults the date range to the whole current day, from 00:00:00 to 23:59:59.
        dtpFrom.Value = New DateTime(Now.Year, Now.Month, Now.Day, 0, 0, 0)
        dtpTo.Value = New DateTime(Now.Year, Now.Month, Now.Day, 23, 59, 59)
    End Sub
    Private Sub ini()
        Try
            With MultiCtr
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False

                ' Each name is used as both the column name and the DataPropertyName, so it must
                ' match a field returned by the loader.
                Dim GridColName() As String = New String() {"ID", "DateTime", "TerminalID", "DoorNo", "LogIndex", _
                                          "UserID", "CardNo", "UserName", "Department", "EventAlarmCode", "InOutIndication", "VerificationSource", "CapturedImage", "Note"}
                For Each Item As String In GridColName
                    Dim col As New DataGridViewColumn(New DataGridViewTextBoxCell)
                    col.Name = Item
                    col.DataPropertyName = Item
                    col.SortMode = DataGridViewColumnSortMode.Automatic
                    .Columns.Add(col)
                Next
                .Columns("ID").Visible = False
                .Columns("LogIndex").Visible = False
                .Columns("DoorNo").Visible = False

                .Columns("DateTime").HeaderText = "日期时间"
                .Columns("Department").HeaderText = "物业地址"
                .Columns("TerminalID").HeaderText = "控制器编号"
                .Columns("CardNo").HeaderText = "卡号"
                .Columns("InOutIndication").HeaderText = "进出方向"
                .Columns("EventAlarmCode").HeaderText = "事件描述"
                .Columns("VerificationSource").HeaderText = "验证方式"
                .Columns("Note").HeaderText = "备注"
                .Columns("Note").Visible = False

                Select Case DepType
                    Case 0
                        .Columns("UserID").HeaderText = "车辆编号"
                        .Columns("UserName").HeaderText = "车主姓名"
                    Case 1
                        .Columns("UserID").HeaderText = "人员编号"
                        .Columns("UserName").HeaderText = "姓名"
                End Select

                .Columns("DateTime").Width = 120
                .Columns("Department").Width = 200

                .Columns("CapturedImage").Visible = False
                .DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
            End With

            SplitContainer1.Panel1.Controls.Add(MultiCtr)


            Dim dtbWhat As New DataTable
            Dim ColName() As String = New String() {"Key", "Value"}
            For Each Col As String In ColName
                Dim DC As New DataColumn
                DC.ColumnName = Col
                DC.DataType = GetType(String)
                dtbWhat.Columns.Add(DC)
            Next

            ' Only visible columns become search items, and TerminalID and DateTime are skipped
            ' because they have their own filters. The resulting order is UserID, CardNo,
            ' UserName, Department, EventAlarmCode, InOutIndication, VerificationSource, so
            ' EventAlarmCode sits at index 4.
            For Each Col As DataGridViewColumn In MultiCtr.Columns
                If Not Col.Visible Then Continue For
                Select Case Col.Name
                    Case "TerminalID", "DateTime"

                    Case Else
                        Dim Dr As DataRow = dtbWhat.NewRow
                        With Dr
                            .Item("Key") = Col.Name
                            .Item("Value") = Col.HeaderText
                        End With
                        dtbWhat.Rows.Add(Dr)
                End Select
            Next

            With cmbItem
                .DisplayMember = "Value"
                .ValueMember = "Key"
                .DataSource = dtbWhat
            End With

            '控制器编号
            Using Terminals As DataTable = Terminal.Copy
                For Each Dr As DataRow In Terminals.Rows
                    ' Items are stored as "TerminalID:Name"; btnFind_Click cuts the ID back out at
                    ' the first colon.
                    cmbTerminal.Items.Add(Dr("TerminalID") & ":" & Dr("Name"))
                Next
            End Using

            With Me.cmbEventList
                ' Sits exactly over txtValue so that the two controls can swap visibility in the
                ' same spot.
                .Location = Me.txtValue.Location
                .ValueMember = "ID"
                .DisplayMember = "Note"
                .DataSource = DortavoDefine.EventAlarmCodeIDStringTable
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        Try
            Dim Condition As String = String.Empty

            If chkItem.Checked Then
                If txtValue.Visible Then
                    ' Text is only required when the text box is shown; the event filter takes its
                    ' value from cmbEventList instead.
                    If Not Verify.IsNotEmptyInTextBox(txtValue) Then Exit Sub
                End If
                ' Doubling single quotes keeps the value inside the quoted literals built below.
                Dim TermID As String = txtValue.Text.Trim.Replace("'", "''")
                Dim ItemName As String = cmbItem.SelectedValue
                ' Each branch yields a fragment starting with " AND ", so the item, date and
                ' terminal pieces can be appended in any combination.
                Select Case ItemName
                    Case "UserID"
                        TermID = " AND Doorlog." & ItemName & "='" & TermID & "'"
                    Case "CardNo"
                        ' Prefix match, so "123" finds card numbers such as "12345".
                        TermID = " AND Doorlog." & ItemName & " like N'" & TermID & "%'"

                    Case "Department"
                        ' Department text is matched anywhere in the name, and that match is
                        ' carried through Persons to the UserIDs in the log.
                        TermID = " AND Doorlog.UserID IN(select UserID from Persons where Department IN(select Did from DepartmentHouse where Department like N'%" & TermID & "%'))"

                    Case "UserName"
                        TermID = " AND Doorlog.UserID IN(select UserID from Persons where UserName like N'" & TermID & "%')"

                    Case "EventAlarmCode"
                        ' Uses the selected event ID unquoted against EventID, not the
                        ' EventAlarmCode column named by the item.
                        TermID = " AND Doorlog.EventID=" & cmbEventList.SelectedValue
                    Case Else
                        ' The remaining items, such as InOutIndication, are matched by prefix on
                        ' the bare column name without the Doorlog table prefix.
                        TermID = " AND " & ItemName & " like N'" & TermID & "%'"

                End Select
                Condition = TermID
            End If

            If chkDate.Checked Then
                Condition = Condition & " AND Doorlog.DateTime>='" & Tools.DateTimeToSQLString(dtpFrom.Value, Tools.DateType.DateTime) & "' AND Doorlog.DateTime <='" & Tools.DateTimeToSQLString(dtpTo.Value, Tools.DateType.DateTime) & "'"
            End If

            If chkTerminal.Checked Then
                If cmbTerminal.SelectedIndex >= 0 Then
                    Dim Terminal As String = cmbTerminal.Text
                    Dim Pos As Integer = Terminal.IndexOf(":")
                    ' For the item "12:Gate" the colon is at position 2, so Terminal becomes "12".
                    Terminal = Terminal.Substring(0, Pos)
                    Condition = Condition & " AND Doorlog.TerminalID=" & Terminal
                End If
            End If

            ' An empty condition is passed when no filter is checked.
            MultiCtr.LoadFirstPage(Condition, 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        MultiCtr.Print(Me.Text)
    End Sub

    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        MultiCtr.Export()
    End Sub

    Private Sub chkTerminal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTerminal.CheckedChanged
        cmbTerminal.Enabled = chkTerminal.Checked
    End Sub

    Private Sub chkItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkItem.CheckedChanged
        cmbItem.Enabled = chkItem.Checked
        txtValue.Enabled = chkItem.Checked
    End Sub

    Private Sub chkDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        dtpFrom.Enabled = chkDate.Checked
        dtpTo.Enabled = dtpFrom.Enabled
    End Sub

    Private Sub cmbItem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbItem.SelectedIndexChanged
        ' Relies on the item order built in ini, where index 4 is EventAlarmCode, rather than on
        ' the selected key.
        Select Case cmbItem.SelectedIndex
            Case 4 'EventAlarmCode
                txtValue.Visible = False
                cmbEventList.Visible = True
            Case Else
                txtValue.Visible = True
                cmbEventList.Visible = False
        End Select
    End Sub

    Private Sub btnViewImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewImage.Click, 查看抓拍图片ToolStripMenuItem.Click
        If MultiCtr.SelectedRows.Count <= 0 Then
            MessageBox.Show("请选择要查看的记录")
            Exit Sub
        End If
        Try
            Dim Rows As DataGridViewRow = MultiCtr.SelectedRows(0)
            ' With no image, the hidden Note column is shown as the reason if it has a value;
            ' otherwise a no-image message is shown.
            If Rows.Cells("CapturedImage").Value Is DBNull.Value Then
                If Rows.Cells("Note").Value Is DBNull.Value Then
                    MessageBox.Show("无抓拍图片")
                    Exit Sub
                Else
                    MessageBox.Show(Rows.Cells("Note").Value.ToString)
                    Exit Sub
                End If
            End If
            ' The cell is assumed to hold a byte array once DBNull is ruled out; any cast failure
            ' is caught and its message is shown.
            Dim arImage() As Byte = Rows.Cells("CapturedImage").Value
            Viewer.ViewImage(arImage, btnViewImage.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub SetRight(Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Only ever disables a button; a granted right leaves the button's current state
        ' unchanged.
        If Not Acc.Export Then btnExport.Enabled = Acc.Export
        If Not Acc.Print Then btnPrint.Enabled = Acc.Print
    End Sub
End Class
