Public Class frmReportFee_Sum
    Implements Pool.IForm

    Private Sub frmReportFee_Sum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The default range is the current month up to today; both days count whole.
        dtpFrom.Value = New DateTime(Now.Year, Now.Month, 1)
        dtpTo.Value = Today
    End Sub

    ''' <summary>
    ''' One row per kind of fee (count, total, latest payment, largest payment), then 合计.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            dgvSum.DataSource = DBStore.LoadAllFeeSum(dtpFrom.Value, dtpTo.Value)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Pool.Print.PrintDGV(dgvSum, Me.Text)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Pool.Export.ExportDGV(dgvSum)
    End Sub

    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Acc.Read Then
            Me.Enabled = False
        Else
            If Not Acc.Print Then Me.btnPrint.Enabled = False
            Me.btnExport.Enabled = Acc.Export
        End If
    End Sub
End Class
