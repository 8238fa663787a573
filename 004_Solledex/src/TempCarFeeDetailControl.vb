' A user control that lists the temporary-car fee records for one card number in a grid. The
' constructor calls ini once to build fixed, named, bound columns. LoadDataByCardNo later supplies
' the rows from DBStore.
Imports TaldaLia.Entity
Imports TaldaLia.DBStoreService

Public Class TempCarFeeDetailControl

    Public Sub New()


        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ini()

    End Sub
    ''' <summary>
    ''' Builds the grid's columns by hand. Each call adds another set of eleven columns, so it
    ''' should run only once per grid, as the constructor does.
    ''' </summary>
    Public Sub ini()
        With DataGridView1
            .AutoGenerateColumns = False
            Dim ENColName() As String = {"ID", "CardNo", "Amount", "FeeStateString", "InTime", "OutTime", "FeeID", _
                                         "Memo", "Operator", "AddDate", "Note"}
            Dim Col As DataGridViewColumn
            For Each colname As String In ENColName
                Col = New DataGridViewColumn(New DataGridViewTextBoxCell())
                Col.Name = colname
                ' The column name doubles as the bound property name. Each column therefore shows
                ' the same-named property of the rows that LoadDataByCardNo loads.
                Col.DataPropertyName = colname
                Col.SortMode = DataGridViewColumnSortMode.Automatic
                .Columns.Add(Col)
            Next
            ' These columns stay bound but hidden, so their values remain readable from each row
            ' while not being shown.
            .Columns("ID").Visible = False
            .Columns("FeeID").Visible = False
            .Columns("Memo").Visible = False
            .Columns("Note").Visible = False
            .Columns("CardNo").HeaderText = "卡号"
            .Columns("InTime").HeaderText = "进入小区时间"
            .Columns("OutTime").HeaderText = "离开小区时间"
            .Columns("Amount").HeaderText = "金额"
            .Columns("Operator").HeaderText = "操作员"
            .Columns("AddDate").HeaderText = "缴费日期"
            .Columns("FeeStateString").HeaderText = "缴费状态"
            .Columns("InTime").Width = 120
            .Columns("OutTime").Width = 120
            .Columns("AddDate").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    Public Sub LoadDataByCardNo(CardNo As String)
        ' Single quotes in the card number are doubled so they don't end the N'...' literal early.
        ' For example, A'1 becomes A''1.
        Dim str As String = " AND CardNo=N'" & Replace(CardNo, "'", "''") & "'"
        ' With AutoGenerateColumns off, only properties matching the column names set up in ini
        ' appear in the grid.
        DataGridView1.DataSource = DBStore.LoadTempCarFeePage(1, 10, str, 0, Nothing)
    End Sub
End Class
