''' <summary>
''' A grid that loads one page at a time through a handler shaped like iDBStore.Load*Page, with a
''' pager bar below it. Pages are 1-based; FindStr and Obj are kept for the pager and for
''' ReloadCurrentPage.
''' </summary>
Public Class MultiPageDatagridviewControl
    ''' <summary>
    ''' FindStr is an SQL fragment starting with " AND"; Obj is passed through unchanged.
    ''' </summary>
    Public Delegate Function DoPagingHandler(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable

    Public Event SelectionChanged As EventHandler
    Public Event CellDoubleClick As DataGridViewCellEventHandler

    ''' <summary>
    ''' Fifty rows a page; LoadPage derives PageCount from this and the handler's TotalCount.
    ''' </summary>
    Private Const PageSize As Integer = 50
    Private ReadOnly Handler As DoPagingHandler
    Private FindStr As String = String.Empty
    Private Obj As Object = Nothing
    Private CurrentPage As Integer = 1
    Private PageCount As Integer = 1

    Public Sub New(ByVal Handler As DoPagingHandler)
        InitializeComponent()
        Me.Handler = Handler
    End Sub

    Public Property AutoGenerateColumns() As Boolean
        Get
            Return DataGridView1.AutoGenerateColumns
        End Get
        Set(ByVal value As Boolean)
            DataGridView1.AutoGenerateColumns = value
        End Set
    End Property

    Public ReadOnly Property Columns() As DataGridViewColumnCollection
        Get
            Return DataGridView1.Columns
        End Get
    End Property

    Public ReadOnly Property SelectedRows() As DataGridViewSelectedRowCollection
        Get
            Return DataGridView1.SelectedRows
        End Get
    End Property

    ''' <summary>
    ''' Filter and Obj are stored before loading, so the pager buttons and ReloadCurrentPage reuse
    ''' them; errors from the handler are not caught here and reach the caller.
    ''' </summary>
    Public Sub LoadFirstPage(ByVal FindStr As String, Optional ByVal Obj As Object = Nothing)
        Me.FindStr = FindStr
        Me.Obj = Obj
        LoadPage(1)
    End Sub

    Public Sub ReloadCurrentPage()
        LoadPage(CurrentPage)
    End Sub

    Private Sub LoadPage(ByVal Page As Integer)
        Dim TotalCount As Integer = 0
        ' The handler reports the total row count through TotalCount; CurrentPage and PageCount
        ' change only after it returns, so a throwing handler leaves the pager state as it was.
        DataGridView1.DataSource = Handler(Page, PageSize, FindStr, TotalCount, Obj)
        CurrentPage = Page
        ' Ceiling division: 101 rows give (101 + 49) \ 50 = 3 pages; 0 rows give 0, raised to 1 so
        ' the label reads 1/1.
        PageCount = Math.Max(1, (TotalCount + PageSize - 1) \ PageSize)
        lblPage.Text = String.Format("第{0}/{1}页 共{2}条", CurrentPage, PageCount, TotalCount)
        ' On the only page all four buttons end up disabled.
        btnFirst.Enabled = CurrentPage > 1
        btnPrevious.Enabled = CurrentPage > 1
        btnNext.Enabled = CurrentPage < PageCount
        btnLast.Enabled = CurrentPage < PageCount
    End Sub

    ''' <summary>
    ''' One handler serves all four buttons; the clamps keep the page within 1..PageCount, and
    ''' handler errors are shown instead of thrown.
    ''' </summary>
    Private Sub btnPager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            If sender Is btnFirst Then
                LoadPage(1)
            ElseIf sender Is btnPrevious Then
                LoadPage(Math.Max(1, CurrentPage - 1))
            ElseIf sender Is btnNext Then
                LoadPage(Math.Min(PageCount, CurrentPage + 1))
            Else
                LoadPage(PageCount)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The grid holds only the loaded page, so printing and exporting cover just those rows.
    ''' </summary>
    Public Sub Print(ByVal Title As String)
        Pool.Print.PrintDGV(DataGridView1, Title)
    End Sub

    Public Sub Export()
        Pool.Export.ExportDGV(DataGridView1)
    End Sub

    ''' <summary>
    ''' Re-raised with Me as sender, so subscribers see this control rather than the inner grid.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.SelectionChanged
        RaiseEvent SelectionChanged(Me, e)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        RaiseEvent CellDoubleClick(Me, e)
    End Sub
End Class
