' Loads the first sheet of a chosen .xls or .xlsx workbook into a grid, then copies the grid row
' by row into tbInput and runs a stored procedure over it. Picking a file fills DataGridView1, and
' the import button reads that grid back, so the file must be loaded before importing. The form's
' Tag selects the kind of record: 0 residential, 1 shop, 2 parking space. Tag picks both the
' confirmation text and which procedure runs after the insert.
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel
Imports System.IO
Imports System.String
Imports Pool
Imports System.Data.Common
Imports System.Data.SqlClient


Public Class frm_InputExcel

    Private Sub btnSelFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFilePath.Click
        Try
            Dim dia As New OpenFileDialog
            dia.Filter = "Excel 文件|*.xls;*.xlsx"

            If dia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim filePath = dia.FileName
                ' The dialog filter can be switched or bypassed by typing a name, so the extension
                ' is checked again here.
                If Not Path.GetExtension(filePath) Like ".xls*" Then
                    MsgBox("选择的不是Excel文件")
                    Exit Sub
                End If

                TextBox1.Text = filePath

                If Path.GetExtension(filePath) = ".xlsx" Then '07及以上版本的excel

                    Dim fs As FileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
                    Dim workbook As XSSFWorkbook
                    ' NPOI reads the whole workbook while the stream is open, so the file is
                    ' released before the sheet is walked.
                    Using fs
                        workbook = New XSSFWorkbook(fs)
                    End Using

                    Dim sheet As XSSFSheet = workbook.GetSheetAt(0)
                    Dim rows As System.Collections.IEnumerator = sheet.GetRowEnumerator()

                    Dim dt As DataTable = New DataTable()
                    ' Grid columns are named by letter from the width of the first row, e.g. three
                    ' cells give A, B, C; these names later become tbInput column names.
                    For j As Integer = 0 To sheet.GetRow(0).LastCellNum - 1
                        dt.Columns.Add(Convert.ToChar(65 + j).ToString())
                    Next

                    ' Skips the first row, which supplies only the column count and is treated as
                    ' a header.
                    rows.MoveNext()
                    While (rows.MoveNext())

                        Dim row As XSSFRow = rows.Current
                        Dim dr As DataRow = dt.NewRow()
                        ' Cells past the header's width are dropped, and cells a short row lacks
                        ' stay DBNull in the new DataRow.
                        For i As Integer = 0 To Math.Min(row.LastCellNum, dt.Columns.Count) - 1
                            Dim cell As XSSFCell = row.GetCell(i)
                            If cell Is Nothing Then
                                dr(i) = Nothing
                            Else
                                dr(i) = cell.ToString()
                            End If

                        Next
                        dt.Rows.Add(dr)
                    End While

                    DataGridView1.DataSource = dt

                ElseIf Path.GetExtension(filePath) = ".xls" Then '03版本的excel

                    Dim fs As FileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
                    Dim workbook As HSSFWorkbook
                    Using fs
                        workbook = New HSSFWorkbook(fs)
                    End Using

                    Dim sheet As HSSFSheet = workbook.GetSheetAt(0)
                    Dim rows As System.Collections.IEnumerator = sheet.GetRowEnumerator()

                    Dim dt As DataTable = New DataTable()
                    For j As Integer = 0 To sheet.GetRow(0).LastCellNum - 1
                        dt.Columns.Add(Convert.ToChar(65 + j).ToString())
                    Next

                    rows.MoveNext()
                    While (rows.MoveNext())
                        Dim row As HSSFRow = rows.Current
                        Dim dr As DataRow = dt.NewRow()
                        For i As Integer = 0 To Math.Min(row.LastCellNum, dt.Columns.Count) - 1
                            Dim cell As HSSFCell = row.GetCell(i)
                            If cell Is Nothing Then
                                dr(i) = Nothing
                            Else
                                dr(i) = cell.ToString()
                            End If
                        Next
                        dt.Rows.Add(dr)
                    End While
                    DataGridView1.DataSource = dt

                End If
            End If
        Catch ex As Exception
            MsgBox("失败：" & ex.Message)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the help folder under the current working directory in Explorer.
        Dim str_DBFullName As String = System.Environment.CurrentDirectory & "\help"
        System.Diagnostics.Process.Start("explorer.exe", str_DBFullName)
    End Sub

    Private Sub btn_input_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_input.Click
        If DataGridView1.RowCount <= 0 Then
            MsgBox("无内容需要导入")
            Exit Sub
        Else
            Dim str_msg As String = Nothing

            ' Tag is only expected to be 0, 1 or 2; any other value leaves the prompt text empty.
            If Me.Tag = 0 Then
                str_msg = "确定导入 [住宅] 信息吗？"
            ElseIf Me.Tag = 1 Then
                str_msg = "确定导入 [商铺] 信息吗？"
            ElseIf Me.Tag = 2 Then
                str_msg = "确定导入 [车位] 信息吗？"
            End If

            ' Reads as (result = Yes) = False, so any answer but Yes cancels.
            If MessageBox.Show(str_msg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes = False Then
                Exit Sub
            End If
            Dim dbconn As DbConnection = Nothing
            Dim dbcomm As DbCommand = Nothing
            Try

                dbconn = DBFactory.CreateConnection
                dbconn.Open()
                dbcomm = dbconn.CreateCommand

                ' Clears the previous batch so the procedure sees only the rows imported now.
                dbcomm.CommandText = "truncate table tbInput"
                dbcomm.ExecuteNonQuery()

                Dim rowcount As Integer = DataGridView1.Rows.Count
                Dim colcount As Integer = DataGridView1.Columns.Count
                Dim i, j As Integer
                For i = 0 To rowcount - 1
                    Dim str1 As String = Nothing
                    Dim str2 As String = Nothing
                    ' One command object is reused for every row, so the previous row's parameters
                    ' must be removed first.
                    dbcomm.Parameters.Clear()
                    ' Moves the current cell to the row being inserted, so the grid scrolls along
                    ' with the import.
                    DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(0)
                    For j = 0 To colcount - 1
                        str1 = str1 & DataGridView1.Columns(j).HeaderText & ","
                        ' DBNull cells go into the SQL as a literal NULL and get no parameter, so
                        ' names can have gaps: row values x, DBNull, z give values (@p0,NULL,@p2).
                        If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Then
                            str2 = str2 & "NULL,"
                        Else
                            Dim param As DbParameter = dbcomm.CreateParameter()
                            param.ParameterName = "@p" & j.ToString
                            param.Value = Convert.ToString(DataGridView1.Rows(i).Cells(j).Value)
                            dbcomm.Parameters.Add(param)
                            str2 = str2 & param.ParameterName & ","
                        End If

                    Next

                    ' Strings.Left trims the trailing comma from both lists, e.g. "A,B,C," becomes
                    ' "A,B,C".
                    Dim str As String = "insert into tbInput(" & Strings.Left(str1, str1.Length - 1) & ") values (" & Strings.Left(str2, str2.Length - 1) & ")"
                    dbcomm.CommandText = str
                    dbcomm.ExecuteNonQuery()
                    ' Shows progress such as "3 of 10" after each row, and Refresh repaints the
                    ' label while the loop keeps the UI thread busy.
                    lb_msg.Text = (i + 1).ToString & " of " & rowcount.ToString
                    lb_msg.Refresh()
                Next

                dbcomm.Parameters.Clear()
                lb_msg.Text = lb_msg.Text & "   正在计算，请稍候..."
                lb_msg.Refresh()
                '调存储过程处理tbInput中的导入信息
                If Me.Tag = 2 Then
                    dbcomm.CommandText = "exec calcInputExcelCar "
                Else
                    dbcomm.CommandText = "exec calcInputExcel " & Me.Tag.ToString
                End If

                dbcomm.ExecuteNonQuery()
                dbcomm.Dispose()
                dbconn.Close()
                ' Setting the variable to Nothing stops the Finally block from disposing the
                ' connection again after it has been closed.
                dbconn = Nothing

                MsgBox("导入完成")
                ' The form closes only after a full import; on an error it stays open with the
                ' grid still loaded.
                Me.Close()

            Catch ex As Exception
                MsgBox("错误：" & ex.Message)
            Finally
                If dbcomm IsNot Nothing Then dbcomm.Dispose()
                If dbconn IsNot Nothing Then dbconn.Dispose()
            End Try
        End If
    End Sub

End Class
