Imports System.Drawing.Printing
Imports NPOI.SS.UserModel
Imports Pool

''' <summary>
''' Pool's paged grid as 004's report and log forms build it, and its print and export.
''' </summary>
Public Class PoolUITests
    Private Const Find As String = " AND UserName Like N'用户%'"
    ''' <summary>
    ''' Each call to LoadPage appends its FindStr here. xUnit builds a fresh class instance for
    ''' every test, so each test starts with an empty list and can compare the exact sequence of
    ''' search strings the grid sent.
    ''' </summary>
    Private ReadOnly Finds As New List(Of String)

    ' Answers like an iDBStore.Load*Page over 250 rows: 1-based page, the row total through TotalCount.
    Private Function LoadPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
        ' The filter is only recorded and never applied, so every page comes from the same 250
        ' rows whatever the search string is.
        Finds.Add(FindStr)
        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(Integer))
        Dt.Columns.Add("UserName", GetType(String))
        ' Rows are numbered from 1 across pages. With 50-row pages, page 5 runs from 4*50+1 = 201
        ' to Min(250, 250) = 250, which is 50 rows. A page 6 would run from 251 to 250, so the
        ' loop body never runs and an empty table comes back.
        For i As Integer = (CurrentPage - 1) * PageSize + 1 To Math.Min(250, CurrentPage * PageSize)
            Dt.Rows.Add(i, "用户" & i)
        Next
        ' The total is fixed at 250 on every call, so the grid works out 250 / 50 = 5 pages, which
        ' the label shows as "第1/5页 共250条".
        TotalCount = 250
        Return Dt
    End Function

    Private Function ShowGrid(ByVal Host As Form) As MultiPageDatagridviewControl
        Dim Grid As New MultiPageDatagridviewControl(AddressOf LoadPage)
        Grid.Dock = DockStyle.Fill
        Grid.AutoGenerateColumns = False
        For Each Name As String In {"ID", "UserName"}
            ' DataPropertyName binds each column to the DataTable column of the same name, so cell
            ' values can be read back by the column names "ID" and "UserName".
            Grid.Columns.Add(New DataGridViewColumn(New DataGridViewTextBoxCell) With {.Name = Name, .DataPropertyName = Name})
        Next
        ' The hidden ID column is what the export test relies on: only the visible "姓名" column may
        ' reach the workbook.
        Grid.Columns("ID").Visible = False
        Grid.Columns("UserName").HeaderText = "姓名"
        Host.Controls.Add(Grid)
        Host.Show()
        ' This is the first call into LoadPage, and it carries Find. The search test counts it as
        ' the first of its three entries.
        Grid.LoadFirstPage(Find, Nothing)
        Return Grid
    End Function

    Private Shared Sub Click(ByVal Grid As Control, ByVal Text As String)
        ' Only direct children of the grid are searched for "Panel1", and then the first button
        ' with the given caption is clicked. A missing panel or caption throws, which fails the
        ' test instead of silently skipping the click.
        Grid.Controls.Find("Panel1", False)(0).Controls.OfType(Of Button).First(Function(b) b.Text = Text).PerformClick()
    End Sub

    Private Shared Function PageLabel(ByVal Grid As Control) As String
        ' The search covers all nested controls, so the page label is found wherever it sits
        ' inside the grid.
        Return Grid.Controls.Find("lblPage", True)(0).Text
    End Function

    <Fact>
    Public Sub PagedGrid_ShowsFirstPage_LastPageGivesPageCountAndTotal()
        Using Host As New Form
            Dim Grid As MultiPageDatagridviewControl = ShowGrid(Host)
            Assert.Equal(50, Grid.DataGridView1.RowCount)
            Assert.Equal("用户1", Grid.DataGridView1.Rows(0).Cells("UserName").Value)
            Assert.Equal("第1/5页 共250条", PageLabel(Grid))

            ' The last page starts at row 201 and, since 250 is a multiple of 50, still holds a
            ' full 50 rows.
            Click(Grid, "末页")
            Assert.Equal("用户201", Grid.DataGridView1.Rows(0).Cells("UserName").Value)
            Assert.Equal(50, Grid.DataGridView1.RowCount)
            Assert.Equal("第5/5页 共250条", PageLabel(Grid))
        End Using
    End Sub

    <Fact>
    Public Sub PagedGrid_SearchStringReachesHandlerOnEveryPage()
        Using Host As New Form
            Dim Grid As MultiPageDatagridviewControl = ShowGrid(Host)
            Click(Grid, "下一页")
            ' The reload fetches the current page, page 2, again. That makes three fetches in all
            ' (first page, next page, reload), each expected to carry the same Find, and leaves
            ' "用户51" as the first row.
            Grid.ReloadCurrentPage()
            Assert.Equal({Find, Find, Find}, Finds)
            Assert.Equal("用户51", Grid.DataGridView1.Rows(0).Cells("UserName").Value)
        End Using
    End Sub

    <Fact>
    Public Sub Export_WorkbookHoldsVisibleColumnsWithHeaders()
        Using Host As New Form
            Dim Grid As MultiPageDatagridviewControl = ShowGrid(Host)
            For Each Ext As String In {".xlsx", ".xls"}
                Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "PoolUITests" & Ext)
                Export.ExportDGV(Grid.DataGridView1, FileName)
                Using fs As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Dim Sheet As ISheet = WorkbookFactory.Create(fs).GetSheetAt(0)
                    ' NPOI row and cell indexes start at 0. A header row plus the 50 shown rows
                    ' gives a LastRowNum of 50. LastCellNum is one past the last cell, so a value
                    ' of 1 means a single column. Row 50 holding "用户50" shows that only the
                    ' displayed page is exported.
                    Assert.Equal(50, Sheet.LastRowNum)
                    Assert.Equal(1, Sheet.GetRow(0).LastCellNum)
                    Assert.Equal("姓名", Sheet.GetRow(0).GetCell(0).StringCellValue)
                    Assert.Equal("用户50", Sheet.GetRow(50).GetCell(0).StringCellValue)
                End Using
            Next
        End Using
    End Sub

    ' Runs the preview's page loop: a 50-row page takes 40 (title) + 20 (headers) + 20 (footer) + 50 * 20.
    Private Shared Function CountPages(ByVal P As Print, ByVal MarginHeight As Integer) As Integer
        Using Bmp As New Bitmap(850, 1200), G As Graphics = Graphics.FromImage(Bmp)
            ' BeginPrint is called before every count, so the third call, which repeats the
            ' second, checks that printing restarts from the first row.
            P.BeginPrint(Nothing, New PrintEventArgs)
            Dim Pages As Integer = 0
            Dim e As PrintPageEventArgs
            Do
                e = New PrintPageEventArgs(G, New Rectangle(50, 50, 750, MarginHeight), New Rectangle(0, 0, 850, 1200), Nothing)
                P.PrintPage(Nothing, e)
                Pages += 1
            Loop While e.HasMorePages AndAlso Pages < 10
            Return Pages
        End Using
    End Function

    <Fact>
    Public Sub PrintDGV_LaysOutThePagesTheGridNeeds()
        Using Host As New Form
            Dim P As New Print(ShowGrid(Host).DataGridView1, "人员进出记录表")
            ' The full layout needs 40 + 20 + 20 + 50*20 = 1080, which fits exactly at a height of
            ' 1080; at 1079 the last row spills onto a second page. At a height of 300, the 80
            ' taken by title, headers and footer leave room for 11 rows, so 50 rows need 5 pages
            ' (4*11 = 44, then 6 more).
            Assert.Equal(1, CountPages(P, 1080))
            Assert.Equal(2, CountPages(P, 1079))
            Assert.Equal(2, CountPages(P, 1079))
            Assert.Equal(5, CountPages(P, 300))
        End Using
    End Sub
End Class
