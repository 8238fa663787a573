' Shows people in a paged grid and, beside it, the floor data of the selected person, with
' batch-modify, search and refresh actions. The constructor builds the detail control and the
' paging control, whose pages come from DBStore.LoadOwnerPage through a delegate. It then defines
' the columns and takes over the paging control's inner DataGridView. On load, LoadData fetches or
' reloads a page and restores the previous sort and selection. Changing the selection re-reads the
' floor bytes for the first selected UserID. SetRight gates the whole form and the modify paths by
' the caller's permissions.
Imports Pool
Imports System.ComponentModel


Public Class frm_PersonLift
    Implements Pool.IForm

    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Try
            ' The detail control fills Panel1. It must exist before the grid raises
            ' SelectionChanged, because that handler clears or fills it.
            DetailCtr = New FloorListControl(True, FloorListControl.FType.Mifare)
            DetailCtr.Dock = DockStyle.Fill
            Panel1.Controls.Add(DetailCtr)

            ' The paging control gets every page by calling DBStore.LoadOwnerPage through this
            ' delegate. The form itself never queries pages.
            Dim D As MultiPageDatagridviewControl.DoPagingHandler = AddressOf Module1.DBStore.LoadOwnerPage
            Me.MultiPageDatagridviewControl1 = New MultiPageDatagridviewControl(D)
            Me.MultiPageDatagridviewControl1.Dock = DockStyle.Fill
            SplitContainer1.Panel1.Controls.Add(Me.MultiPageDatagridviewControl1)
            ini()
            ' This is the grid inside the paging control, and most handlers work on it directly.
            ' If an exception is caught before this line, the field stays Nothing.
            Me.DataGridView1 = Me.MultiPageDatagridviewControl1.DataGridView1
            Me.DataGridView1.ShowCellToolTips = False
        Catch ex As Exception
            ' The error is only shown. The form is still created, possibly without its grid or
            ' detail control.
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub frm_Person_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frm_Person_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadConfig is empty. DoEvents processes pending window messages, such as painting,
        ' before the data load starts.
        LoadConfig()
        Application.DoEvents()
        LoadData()
    End Sub

    Public Sub ini()
        MultiPageDatagridviewControl1.AutoGenerateColumns = False
        Dim c As DataGridViewColumn = Nothing
        ' Each name serves as both the column Name and the DataPropertyName. The page source must
        ' therefore supply fields with these names, and other handlers look cells up by them, for
        ' example Cells("UserID").
        Dim columnsName As String() = {"ID", "UserID", "EmployeeID", "CardNo", "UserName", "Department", "CardState", "CheckExpire", "CardExpireFrom", "CardExpireDate", "PersonalPassword"}
        For Each S As String In columnsName
            c = New DataGridViewColumn(New DataGridViewTextBoxCell)
            c.Name = S
            c.DataPropertyName = S
            c.SortMode = DataGridViewColumnSortMode.Automatic
            MultiPageDatagridviewControl1.Columns.Add(c)
        Next
        ' Hidden columns still hold values. The modify handler reads CardNo, CardState,
        ' CheckExpire, both expiry dates and PersonalPassword from them.
        MultiPageDatagridviewControl1.Columns("ID").Visible = False
        MultiPageDatagridviewControl1.Columns("EmployeeID").Visible = False
        MultiPageDatagridviewControl1.Columns("Department").MinimumWidth = 120
        ' Department takes the remaining width but never shrinks below 120 pixels.
        MultiPageDatagridviewControl1.Columns("Department").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        With MultiPageDatagridviewControl1
            .Columns("UserID").HeaderText = "用户编号"
            .Columns("CardNo").HeaderText = "卡号"
            .Columns("UserName").HeaderText = "姓名"
            .Columns("Department").HeaderText = "物业地址"
            .Columns("CardState").Visible = False
            .Columns("CheckExpire").Visible = False
            .Columns("CardExpireFrom").Visible = False
            .Columns("CardExpireDate").Visible = False
            .Columns("PersonalPassword").Visible = False
        End With
    End Sub

    Public Sub LoadConfig()

    End Sub

    Public Sub LoadData()
        ' The sort column and selected row indexes are captured before DataSource is set to
        ' Nothing, because that reset discards both.
        Dim SelectedIndexs As New List(Of Integer)
        Dim SortedColumnIndex As Integer = -1
        If Not IsNothing(DataGridView1.SortedColumn) Then SortedColumnIndex = DataGridView1.SortedColumn.Index
        Dim SortOrder As SortOrder = DataGridView1.SortOrder

        For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
            SelectedIndexs.Add(DataGridView1.SelectedRows(i).Index)
        Next
        DataGridView1.DataSource = Nothing
        Try
            Application.DoEvents()
            ' The first call loads page 1 with an empty filter. Later calls reload the current
            ' page, so a user on page 3 stays on page 3.
            If IsFirstPageLoaded Then '判断当前控件是否加载过第1页的数据。
                MultiPageDatagridviewControl1.ReloadCurrentPage() '当加载过第1页的数据的时候，可以通过重新加载来更新当前页的数据
            Else
                MultiPageDatagridviewControl1.LoadFirstPage(String.Empty, Nothing)
                IsFirstPageLoaded = True '标注已加载过第1页中的数据。
            End If
            Try
                ' The sort is reapplied by column index. No sorted column (-1) or SortOrder.None
                ' keeps the page order, and sort errors are ignored.
                If SortedColumnIndex <> -1 Then
                    Select Case SortOrder
                        Case System.Windows.Forms.SortOrder.None
                        Case System.Windows.Forms.SortOrder.Ascending
                            Me.DataGridView1.Sort(DataGridView1.Columns(SortedColumnIndex), ListSortDirection.Ascending)
                        Case System.Windows.Forms.SortOrder.Descending
                            Me.DataGridView1.Sort(DataGridView1.Columns(SortedColumnIndex), ListSortDirection.Descending)
                    End Select
                End If
            Catch ex As Exception

            End Try
            '恢复行的选择状态
            Try
                ' Selection is restored by row position, not by key. If the selected indexes were
                ' 2 and 7 and the reload returns 5 rows, only row 2 is reselected. Row 0 is
                ' deselected first so that only restored rows remain selected.
                If DataGridView1.RowCount > 0 Then
                    DataGridView1.Rows(0).Selected = False
                    For Each i As Integer In SelectedIndexs
                        If DataGridView1.RowCount > i Then
                            DataGridView1.Rows(i).Selected = True
                        End If
                    Next
                    If DataGridView1.SelectedRows.Count > 0 Then
                        ' The current cell moves to the first visible cell of the first selected
                        ' row. A hidden cell, such as the ID column, cannot be made current.
                        For j As Integer = 0 To DataGridView1.ColumnCount - 1
                            If DataGridView1.SelectedRows(0).Cells(j).Visible Then
                                DataGridView1.CurrentCell = DataGridView1.SelectedRows(0).Cells(j)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text & "(LoadData)", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' This overload is used by refresh and by the find callback. It always starts again at page 1
    ''' with the given filter and does not restore sort or selection.
    ''' </summary>
    Public Sub LoadData(ByVal FindStr As String)
        DataGridView1.DataSource = Nothing
        Try
            Application.DoEvents()
            MultiPageDatagridviewControl1.LoadFirstPage(FindStr, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

#Region "数据"
    Private IsFirstPageLoaded As Boolean
    Private WithEvents MultiPageDatagridviewControl1 As Pool.MultiPageDatagridviewControl
    Private WithEvents DataGridView1 As DataGridView
    Private DetailCtr As FloorListControl
#End Region

#Region "按钮事件"
    ''' <summary>
    ''' 刷新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData(String.Empty)
    End Sub

    ''' <summary>
    ''' 批量修改
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_ModifyBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        ' Nothing happens unless the verify helper accepts the grid's selection.
        If Not Pool.Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            ' This table carries only the UserID and UserName of every selected row, both as
            ' strings.
            Dim columnsName As String() = {"UserID", "UserName"}
            Dim dt As New DataTable
            For Each S As String In columnsName
                Dim c As New DataColumn
                c.ColumnName = S
                c.DataType = GetType(String)
                dt.Columns.Add(c)
            Next
            For Each R As DataGridViewRow In DataGridView1.SelectedRows
                Dim NR As DataRow = dt.NewRow
                NR("UserID") = R.Cells("UserID").Value
                NR("UserName") = R.Cells("UserName").Value
                dt.Rows.Add(NR)
            Next
            Dim FloorA As New Pool.Mifare.FloorAccession

            ' The FloorAccession template is filled from the first entry of SelectedRows only.
            ' Expiry dates are copied only when they are not DBNull; otherwise FloorA keeps its
            ' own values.
            Dim r1 As DataGridViewRow = DataGridView1.SelectedRows(0)
            FloorA.UserID = r1.Cells("UserID").Value
            FloorA.CardNo = r1.Cells("CardNo").Value
            FloorA.CheckExpire = r1.Cells("CheckExpire").Value
            If Not r1.Cells("CardExpireDate").Value Is DBNull.Value Then FloorA.CardExpireDate = r1.Cells("CardExpireDate").Value
            If Not r1.Cells("CardExpireFrom").Value Is DBNull.Value Then FloorA.CardExpireFrom = r1.Cells("CardExpireFrom").Value
            FloorA.CardState = r1.Cells("CardState").Value
            FloorA.PersonalPassword = r1.Cells("PersonalPassword").Value

            Using Frm As New frm_PersonLift_BatchModify(dt, FloorA)
            ' The dialog is prefilled with the floor data of that same first selected user.
            Dim D1 As Byte() = DBStore.GetPersonFloorData(DataGridView1.SelectedRows(0).Cells("UserID").Value)
            Frm.SetValue(D1)
            If Frm.ShowDialog() = DialogResult.OK Then
                ' On OK, the selection handler is called directly to re-read the detail panel. The
                ' grid rows themselves are not reloaded.
                MultiPageDatagridviewControl1_SelectionChanged(Nothing, Nothing)
            End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 查找
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        ' The find form is shown modeless and calls LoadData(String) with its search text. That
        ' delegate binds to the overload matching the DoFindHandler signature.
        Dim FindFun As New frmFind.DoFindHandler(AddressOf Me.LoadData)
        Dim Frm As New frmFind(FindFun, "Persons")


        Dim dt As New DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Value")

        ' Only columns whose DataPropertyName is listed here become search fields. Each field
        ' pairs the display header with the property name to filter on.
        For Each c As DataGridViewColumn In DataGridView1.Columns
            Select Case c.DataPropertyName
                Case "UserID", "CardNo", "Department", "UserName", "Note"
                    Dim R As DataRow = dt.NewRow
                    R("Name") = c.HeaderText
                    R("Value") = c.DataPropertyName
                    dt.Rows.Add(R)
            End Select
        Next
        Frm.DataSource = dt
        Frm.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the DataGridView from showing its default
    ''' error dialog for bad cell values.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub

    Private Sub MultiPageDatagridviewControl1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MultiPageDatagridviewControl1.CellDoubleClick
        If MultiPageDatagridviewControl1.SelectedRows.Count <= 0 Then Exit Sub
        ' A double-click opens batch modify only while the modify button is enabled, so the rights
        ' set in SetRight also govern this path.
        If Not btn_Modify.Enabled Then Exit Sub
        btn_ModifyBatch_Click(Nothing, Nothing)
    End Sub

    Private Sub MultiPageDatagridviewControl1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiPageDatagridviewControl1.SelectionChanged
        ' With no selection the detail control is cleared. Otherwise the floor bytes for the first
        ' selected row's UserID are fetched and passed to SetValueForRead.
        If MultiPageDatagridviewControl1.SelectedRows.Count <= 0 Then
            DetailCtr.Clear()
            Exit Sub
        End If
        Dim D As Byte() = DBStore.GetPersonFloorData(MultiPageDatagridviewControl1.SelectedRows(0).Cells("UserID").Value)
        DetailCtr.SetValueForRead(D)
    End Sub

    Public Sub SetRight(ByVal Smc As Pool.AppAccession) Implements IForm.SetRight
        ' Without Read, the entire form is disabled. Missing WriteDatabase or OperateTerminal
        ' disables modify only, while Print and Export change nothing.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then btn_Modify.Enabled = False
        If Not Smc.OperateTerminal Then btn_Modify.Enabled = False
        If Not Smc.Print Then
        End If
        If Not Smc.Export Then
        End If
    End Sub

End Class
