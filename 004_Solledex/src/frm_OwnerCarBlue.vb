' Lists the NO and SName rows of sysblue whose stype equals Stype, lets the user rename them in a
' grid, and writes each row's name back.
Imports TaldaLia

''' <summary>
''' 出入口类型
''' </summary>
Public Class frm_OwnerCarBlue
    Public Stype As String = ""
    Dim T As DataTable
    Private Sub frm_OwnerCarBlue_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Stype must be set before the form is shown, because it is placed into the query text
        ' exactly as given.
        T = Pool.DBCommon.GetDatatable("select NO,SName from sysblue where stype=" & Stype & " order by [NO]")
        DataGridView1.DataSource = T
        ' NO is kept read-only because the save matches rows on it.
        DataGridView1.Columns(0).ReadOnly = True
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim sql As String = ""
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Grid edits land in T, its data source; quotes in names are doubled to keep the SQL
            ' literal intact.
            sql = "update sysblue set sName='" & T.Rows(i).Item(1).ToString().Replace("'", "''") & "' where [NO]=" & T.Rows(i).Item(0).ToString() & " and stype=" & Stype & ""
            Pool.DBCommon.ExecuteNonQuery(sql)
        Next
        MessageBox.Show("保存成功")
        Me.Close()
    End Sub
End Class
