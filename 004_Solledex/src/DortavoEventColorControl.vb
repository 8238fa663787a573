''' <summary>
''' One row per door event code with the colour its text takes in the real-time image monitor.
''' Clicking a row picks the colour; a row without one keeps the default text colour.
''' </summary>
Public Class DortavoEventColorControl

    Public Sub New()
        InitializeComponent()
        Try
            For Each dr As DataRow In Pool.DortavoDefine.EventAlarmCodeIDStringTable.Rows
                dgv1.Rows.Add(dr("ID"), dr("Note"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Event code to colour (Color.ToArgb), as the EventColor table keeps them.
    ''' </summary>
    Public Property EventColor() As Dictionary(Of Integer, Integer)
        Get
            Dim Dic As New Dictionary(Of Integer, Integer)
            For Each Row As DataGridViewRow In dgv1.Rows
                Dim c As Color = Row.Cells("ColorColumn").Style.BackColor
                If Not c.IsEmpty Then Dic.Add(CInt(Row.Cells("IDColumn").Value), c.ToArgb)
            Next
            Return Dic
        End Get
        Set(ByVal value As Dictionary(Of Integer, Integer))
            For Each Row As DataGridViewRow In dgv1.Rows
                Dim ID As Integer = CInt(Row.Cells("IDColumn").Value)
                SetColor(Row.Cells("ColorColumn"), If(value.ContainsKey(ID), Color.FromArgb(value(ID)), Color.Empty))
            Next
        End Set
    End Property

    ''' <summary>
    ''' The colour stays visible when the row is selected.
    ''' </summary>
    Private Sub SetColor(ByVal Cell As DataGridViewCell, ByVal c As Color)
        Cell.Style.BackColor = c
        Cell.Style.SelectionBackColor = c
    End Sub

    Private Sub dgv1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv1.CellClick
        Try
            If e.RowIndex < 0 Then Return
            Dim Cell As DataGridViewCell = dgv1.Rows(e.RowIndex).Cells("ColorColumn")
            Using Dlg As New ColorDialog
                Dlg.Color = Cell.Style.BackColor
                If Dlg.ShowDialog = DialogResult.OK Then SetColor(Cell, Dlg.Color)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
