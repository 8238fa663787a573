Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>
''' Saves a grid's visible columns, in display order, to an Excel workbook: the header texts in
''' the first row, then each row's cells as the grid shows them.
''' </summary>
Public Class Export
    Public Shared Sub ExportDGV(ByVal Dgv As DataGridView)
        Try
            Using dlg As New SaveFileDialog
                dlg.Filter = "Excel 工作簿(*.xlsx)|*.xlsx|Excel 97-2003 工作簿(*.xls)|*.xls"
                dlg.Title = "导出"
                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                ExportDGV(Dgv, dlg.FileName)
            End Using
            MessageBox.Show("导出成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A name ending in .xls gets the 97-2003 format; any other name gets .xlsx content.
    ''' </summary>
    Public Shared Sub ExportDGV(ByVal Dgv As DataGridView, ByVal FileName As String)
        Dim Book As IWorkbook
        If IO.Path.GetExtension(FileName).ToLower = ".xls" Then Book = New HSSFWorkbook Else Book = New XSSFWorkbook
        Dim Sheet As ISheet = Book.CreateSheet("Sheet1")
        Dim Cols As List(Of DataGridViewColumn) = Dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        Dim Header As IRow = Sheet.CreateRow(0)
        For i As Integer = 0 To Cols.Count - 1
            Header.CreateCell(i).SetCellValue(Cols(i).HeaderText)
        Next
        Dim RowIndex As Integer = 1
        For Each r As DataGridViewRow In Dgv.Rows
            If r.IsNewRow Then Continue For
            Dim Row As IRow = Sheet.CreateRow(RowIndex)
            For i As Integer = 0 To Cols.Count - 1
                Row.CreateCell(i).SetCellValue(Convert.ToString(r.Cells(Cols(i).Index).FormattedValue))
            Next
            RowIndex += 1
        Next
        Using fs As New IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
            Book.Write(fs)
        End Using
    End Sub
End Class
