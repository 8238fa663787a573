Imports System.Drawing.Printing

''' <summary>
''' Print preview of a grid: the title on every page, then the visible columns (in display order,
''' scaled to the page width) with their headers, as many rows as fit, and "页 n/m" at the foot.
''' Sizes are in hundredths of an inch, so the page count depends only on the page's margins.
''' </summary>
Public Class Print
    Private Const TitleHeight As Integer = 40
    Private Const RowHeight As Integer = 20
    Private Const FooterHeight As Integer = 20
    Private ReadOnly Dgv As DataGridView
    Private ReadOnly Title As String
    Private ReadOnly TitleFont As New Font("宋体", 16, FontStyle.Bold)
    Private ReadOnly BodyFont As New Font("宋体", 9, FontStyle.Regular)
    Private RowPos As Integer    'next grid row to print
    Private PageNo As Integer

    Public Sub New(ByVal Dgv As DataGridView, ByVal Title As String)
        Me.Dgv = Dgv
        Me.Title = Title
    End Sub

    Public Shared Sub PrintDGV(ByVal Dgv As DataGridView, ByVal Title As String)
        Try
            Dim P As New Print(Dgv, Title)
            Dim Doc As New PrintDocument
            Doc.DocumentName = Title
            Doc.DefaultPageSettings.Margins = New Margins(50, 50, 50, 30)
            AddHandler Doc.BeginPrint, AddressOf P.BeginPrint
            AddHandler Doc.PrintPage, AddressOf P.PrintPage
            Using PrintForm As New PrintPreviewDialog
                PrintForm.ShowIcon = False
                PrintForm.Document = Doc
                PrintForm.WindowState = FormWindowState.Maximized
                PrintForm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the preview and before each real print, so both start at the first row.
    ''' </summary>
    Public Sub BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        RowPos = 0
        PageNo = 1
    End Sub

    Public Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim Bounds As Rectangle = e.MarginBounds
        Dim Cols As List(Of DataGridViewColumn) = Dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        Dim Rows As List(Of DataGridViewRow) = Dgv.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList
        Dim RowsPerPage As Integer = Math.Max(1, (Bounds.Height - TitleHeight - RowHeight - FooterHeight) \ RowHeight)
        Dim TotalPages As Integer = Math.Max(1, (Rows.Count + RowsPerPage - 1) \ RowsPerPage)
        Dim TotalWidth As Integer = Math.Max(1, Cols.Sum(Function(c) c.Width))
        Dim Fmt As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
        Dim Center As New StringFormat(Fmt) With {.Alignment = StringAlignment.Center}

        e.Graphics.DrawString(Title, TitleFont, Brushes.Black, New RectangleF(Bounds.Left, Bounds.Top, Bounds.Width, TitleHeight), Center)
        Dim Top As Integer = Bounds.Top + TitleHeight
        For i As Integer = -1 To RowsPerPage - 1
            If i >= 0 AndAlso RowPos >= Rows.Count Then Exit For
            Dim Left As Single = Bounds.Left
            For Each c As DataGridViewColumn In Cols
                Dim Cell As New RectangleF(Left, Top, CSng(c.Width) * Bounds.Width / TotalWidth, RowHeight)
                Dim Text As String
                If i < 0 Then
                    Text = c.HeaderText
                Else
                    Text = Convert.ToString(Rows(RowPos).Cells(c.Index).FormattedValue)
                End If
                e.Graphics.DrawRectangle(Pens.Black, Cell.X, Cell.Y, Cell.Width, Cell.Height)
                e.Graphics.DrawString(Text, BodyFont, Brushes.Black, Cell, If(i < 0, Center, Fmt))
                Left += Cell.Width
            Next
            If i >= 0 Then RowPos += 1
            Top += RowHeight
        Next

        Dim PageString As String = "页" & PageNo & "/" & TotalPages
        e.Graphics.DrawString(PageString, BodyFont, Brushes.Black, New RectangleF(Bounds.Left, Bounds.Bottom - FooterHeight, Bounds.Width, FooterHeight), Center)
        PageNo += 1
        e.HasMorePages = RowPos < Rows.Count
    End Sub
End Class
