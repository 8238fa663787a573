' Implements a WinForms control that shows a permission grid for a role, listing modules under
' group header rows, each with five Boolean permission columns. ini builds and binds a fresh
' DataTable through AddHeader and DoAdd. SetValue fills the checkboxes from stored accession
' codes, and GetValue packs them back into bit sums on a RoleEntity. ParentChanged calls ini
' again, so any SetValue made before the control gets a parent is lost. Clicking a header row's
' checkbox copies its state to the modules below it, and Paint shades the header rows.
Imports System.ComponentModel

Public Class RolesModuleAccessionControl
    ''' <summary>
    ''' Table bound to the grid; each ini call replaces it, and the handlers tell header rows from
    ''' module rows by its myType value (1 versus 0).
    ''' </summary>
    Dim myTable As DataTable = Nothing
    Public Sub New()
        MyBase.New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.DataGridView1.Dock = DockStyle.Fill
        ' With auto-generation off, only the designer columns show; the hidden myType and ModuleID
        ' columns are still read by name in the handlers.
        Me.DataGridView1.AutoGenerateColumns = False
        ModuleName.ReadOnly = True
        ModuleID.Visible = False
        myType.Visible = False

        ' Runs here and again on every ParentChanged that gives the control a parent.
        ini()
    End Sub
    Public Sub ini()
        myTable = New DataTable
        ' ModuleName is a string, myType and ModuleID are integers, and the remaining five
        ' permission flags are Boolean.
        Dim Cols As String() = {"myType", "ModuleID", "ModuleName", "Read", "WriteDatabase", "Terminal", "Print", "Export"}
        For Each c As String In Cols
            Dim MyColumn As New DataColumn
            MyColumn.ColumnName = c

            Select Case c
                Case "ModuleName"
                    MyColumn.DataType = GetType(String)
                Case "myType", "ModuleID"
                    MyColumn.DataType = GetType(Integer)
                Case Else
                    MyColumn.DataType = GetType(Boolean)
            End Select

            myTable.Columns.Add(MyColumn)
        Next

        ' Rows are added before binding, so the grid gets the full list in one step.
        AddRow()

        Me.DataGridView1.DataSource = myTable

    End Sub
    ''' <summary>
    ''' Each group is one header row followed by its module rows; the hundreds digit of a module ID
    ''' matches its group, e.g. 301 to 304 for the fee group. The dictionary is cleared between
    ''' groups so DoAdd receives only that group's entries, and a repeated key within a group would
    ''' throw.
    ''' </summary>
    Private Sub AddRow()
        Dim d As New Dictionary(Of Integer, String)
        
        d.Clear()
        AddHeader("物业信息")
        d.Add(201, "住宅及住户信息")
        d.Add(202, "商铺、公司及员工信息")
        d.Add(203, "车位信息")
        DoAdd(d)

        d.Clear()
        AddHeader("充值缴费")
        d.Add(301, "费率设置")
        d.Add(302, "住宅物业缴费")
        d.Add(303, "商铺物业缴费")
        d.Add(304, "固定车辆缴费")
        DoAdd(d)

        d.Clear()
        AddHeader("物品设施")
        d.Add(801, "物品设施登记")
        d.Add(802, "维保记录登记")
        d.Add(803, "广告位信息")
        d.Add(804, "广告投放信息")
        DoAdd(d)

        d.Clear()
        AddHeader("实时监控")
        d.Add(401, "门岗监控")
        d.Add(402, "电子地图监控")
        d.Add(403, "实时文字监控")
        d.Add(404, "数据管理")
        DoAdd(d)

        d.Clear()
        AddHeader("访客管理")
        d.Add(501, "访客登记")
        d.Add(502, "访客离开")
        d.Add(503, "访客记录查询")
        DoAdd(d)

        d.Clear()
        AddHeader("电梯管理")
        d.Add(601, "离线梯控")
        DoAdd(d)

        d.Clear()
        AddHeader("报表")
        d.Add(701, "住宅信息表")
        d.Add(702, "商铺信息表")
        d.Add(703, "车位信息表")
        d.Add(704, "住户信息表")
        d.Add(705, "车辆信息表")
        d.Add(706, "商户信息表")
        d.Add(707, "车辆通行权限表")
        d.Add(708, "车辆进出记录表")
        d.Add(709, "人员通行权限表")
        d.Add(710, "人员进出记录表")
        d.Add(711, "人行通道权限报表")
        d.Add(712, "车行通道权限报表")
        d.Add(713, "物业缴费明细表")
        d.Add(714, "停车缴费明细表")
        d.Add(715, "临时停车收费明细表")
        d.Add(716, "收费汇总表")
        d.Add(717, "短信发送记录")
        d.Add(718, "邮件发送记录")
        d.Add(719, "操作日志")
        DoAdd(d)


        d.Clear()
        AddHeader("基本设置")
        d.Add(101, "控制器及通道")
        d.Add(102, "门岗设置")
        d.Add(103, "抓拍照片设置")
        d.Add(104, "短信通知")
        d.Add(105, "邮件通知")
        d.Add(106, "系统参数")
        d.Add(107, "用户管理")
        d.Add(108, "角色管理")
        d.Add(109, "数据库设置")
        d.Add(110, "同步设置")
        d.Add(111, "选项")
        d.Add(112, "人员批量上传")
        d.Add(113, "车辆批量上传")
        DoAdd(d)


    End Sub
    ''' <summary>
    ''' Appends one module row per entry, with myType 0 and every permission unchecked.
    ''' </summary>
    Public Sub DoAdd(ByVal Dic As Dictionary(Of Integer, String))
        For Each kvp As KeyValuePair(Of Integer, String) In Dic

            Dim myRow As DataRow = myTable.NewRow
            myRow.Item("ModuleID") = kvp.Key
            myRow.Item("ModuleName") = kvp.Value
            myRow.Item("myType") = 0
            myRow.Item("Read") = False
            myRow.Item("WriteDatabase") = False
            myRow.Item("Terminal") = False
            myRow.Item("Print") = False
            myRow.Item("Export") = False
            myTable.Rows.Add(myRow)
        Next
    End Sub
    ''' <summary>
    ''' Header rows use ModuleID 0 as a placeholder, since they stand for no real module.
    ''' </summary>
    Public Sub AddHeader(ByVal s As String)
        Dim myRow As DataRow = myTable.NewRow
        myRow.Item("myType") = 1
        myRow.Item("ModuleID") = 0
        myRow.Item("ModuleName") = s
        myRow.Item("Read") = False
        myRow.Item("WriteDatabase") = False
        myRow.Item("Terminal") = False
        myRow.Item("Print") = False
        myRow.Item("Export") = False
        myTable.Rows.Add(myRow)
    End Sub
    ''' <summary>
    ''' For each grid row, finds the first stored row with the same ModuleID and decodes its
    ''' Accession value. Flags are only ever set to True, so the result is correct only on a freshly
    ''' built table where everything starts as False.
    ''' </summary>
    Public Sub SetValue(ByVal RoleID As Integer)
        Dim dt As DataTable = DBStore.LoadRolesAccessionByRoleID(RoleID)
        For Each r As DataRow In myTable.Rows
            For Each rr As DataRow In dt.Rows
                ' Late-bound comparison of two Object values; Exit For below means only the first
                ' match per module counts.
                If rr("ModuleID") = r("ModuleID") Then
                    Dim aa1 As Pool.AppAccession = Pool.AppAccession.GetInstance(CInt(rr("Accession")))
                    If aa1.Read Then
                        r("Read") = True
                    End If
                    If aa1.WriteDatabase Then
                        r("WriteDatabase") = True
                    End If

                    ' The decoded OperateTerminal flag drives the grid's Terminal column.
                    If aa1.OperateTerminal Then
                        r("Terminal") = True
                    End If

                    If aa1.Print Then
                        r("Print") = True
                    End If

                    If aa1.Export Then
                        r("Export") = True
                    End If

                    Exit For
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Same decoding as the RoleID overload, but reads the entity's in-memory AccessionList instead
    ''' of the database.
    ''' </summary>
    Public Sub SetValue(ByVal En As DBData.RoleEntity)
        For Each r As DataRow In myTable.Rows
            For Each AA As DBData.RoleEntity.RoleAccession In En.AccessionList
                If AA.ModuleID = r("ModuleID") Then
                    Dim aa1 As Pool.AppAccession = Pool.AppAccession.GetInstance(AA.Accession)
                    If aa1.Read Then
                        r("Read") = True
                    End If
                    If aa1.WriteDatabase Then
                        r("WriteDatabase") = True
                    End If

                    If aa1.OperateTerminal Then
                        r("Terminal") = True
                    End If

                    If aa1.Print Then
                        r("Print") = True
                    End If

                    If aa1.Export Then
                        r("Export") = True
                    End If

                    Exit For
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the grid, replacing anything it held before. Header rows are skipped,
    ''' and modules with no box checked are left out entirely.
    ''' </summary>
    Public Sub GetValue(ByVal En As DBData.RoleEntity)
        En.AccessionList.Clear()
        For Each r As DataRow In DataGridView1.DataSource.Rows
            If r("myType") = 1 Then
                Continue For
            End If
            Dim AA As New DBData.RoleEntity.RoleAccession
            AA.ModuleID = CInt(r("ModuleID"))
            AA.Accession = 0
            ' Each column adds its own bit: Read 1, WriteDatabase 2, Terminal 4, Print 8, Export
            ' 16. For example, Read plus Print gives 9. A DBNull cell counts as unchecked.
            If r("Read") IsNot DBNull.Value AndAlso r("Read") = True Then AA.Accession += 1
            If r("WriteDatabase") IsNot DBNull.Value AndAlso r("WriteDatabase") = True Then AA.Accession += 2
            If r("Terminal") IsNot DBNull.Value AndAlso r("Terminal") = True Then AA.Accession += 4
            If r("Print") IsNot DBNull.Value AndAlso r("Print") = True Then AA.Accession += 8
            If r("Export") IsNot DBNull.Value AndAlso r("Export") = True Then AA.Accession += 16
            If AA.Accession > 0 Then
                En.AccessionList.Add(AA)
            End If
        Next
    End Sub

    Private Sub RolesModuleAccessionControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Not IsNothing(Me.Parent) Then
            ini()
            ' Removing before adding keeps the handler from being attached twice when the parent
            ' changes more than once. Note that it listens to CellContentClick, not
            ' CellValueChanged.
            RemoveHandler Me.DataGridView1.CellContentClick, AddressOf DataGridView1_CellValueChanged
            AddHandler Me.DataGridView1.CellContentClick, AddressOf DataGridView1_CellValueChanged
        Else
            RemoveHandler Me.DataGridView1.CellContentClick, AddressOf DataGridView1_CellValueChanged
        End If
    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Clicks in column indexes 0 to 2 are ignored; only the later columns can cascade.
        Select Case e.ColumnIndex
            Case 0, 1, 2
            Case Else
                ' A RowIndex of -1 means the column header was clicked.
                If e.RowIndex < 0 Then
                    Return
                End If
                ' Only header rows cascade; a click on a module row returns here.
                Select Case DataGridView1.Rows(e.RowIndex).Cells("myType").Value
                    Case 1
                    Case Else
                        Return
                End Select
                Try
                    Dim cur As DataGridViewCell = DataGridView1.CurrentCell
                    ' Clearing the current cell ends the edit, so the clicked checkbox's new state
                    ' is committed before it is read below.
                    DataGridView1.CurrentCell = Nothing
                        Dim vl As Boolean = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                        ' Copies the value downward until the next header row or the end of the
                        ' grid. For example, a header at row 0 with the next header at row 4
                        ' updates rows 1 to 3.
                        For i As Integer = e.RowIndex + 1 To DataGridView1.Rows.Count - 1
                            If DataGridView1.Rows(i).Cells("myType").Value = 1 Then
                                Exit For
                            End If
                            DataGridView1.Rows(i).Cells(e.ColumnIndex).Value = vl
                        Next

                    ' Puts the focus back on the cell that was current before the cascade.
                    DataGridView1.CurrentCell = cur
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
        End Select

    End Sub

    Private Sub DataGridView1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DataGridView1.Paint
        DoPainting()
    End Sub
    ''' <summary>
    ''' Gives header rows the column-header back colour. It runs on every Paint, and module rows are
    ''' never restyled.
    ''' </summary>
    Public Sub DoPainting()
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("myType").Value = 1 Then
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = DataGridView1.ColumnHeadersDefaultCellStyle.BackColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks every permission on every row, including header rows; any exception is swallowed.
    ''' </summary>
    Private Sub btn_SelectAll_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btn_SelectAll.LinkClicked
        Try
            For Each row As DataGridViewRow In DataGridView1.Rows
                row.Cells("Read").Value = True
                row.Cells("WriteDatabase").Value = True
                row.Cells("Terminal").Value = True
                row.Cells("Print").Value = True
                row.Cells("Export").Value = True
            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Flips each permission cell on every row, including header rows; any exception is swallowed.
    ''' </summary>
    Private Sub btn_SelectOpposite_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btn_SelectOpposite.LinkClicked
        Try
            For Each row As DataGridViewRow In DataGridView1.Rows
                row.Cells("Read").Value = Not row.Cells("Read").Value
                row.Cells("WriteDatabase").Value = Not row.Cells("WriteDatabase").Value
                row.Cells("Terminal").Value = Not row.Cells("Terminal").Value
                row.Cells("Print").Value = Not row.Cells("Print").Value
                row.Cells("Export").Value = Not row.Cells("Export").Value
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
