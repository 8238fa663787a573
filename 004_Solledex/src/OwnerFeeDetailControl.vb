''' <summary>
''' The latest fees of one house or shop (DetailFeeOwner) or of one fixed car (DetailFeeStaticCar).
''' </summary>
Public Class OwnerFeeDetailControl

    Private Kind As Para.TypeOfFeeKind

    Public Sub New(ByVal Kind As Para.TypeOfFeeKind)

        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Kind = Kind
        ini()

    End Sub
    Public Sub ini()
        With DataGridView1
            ' Only the columns added below are shown; each name is also its DataPropertyName, so
            ' it must match a column of the fee page.
            .AutoGenerateColumns = False
            Dim ENColName() As String = {"ID", "FeeStyleString", "FName", "RawAmount", "Amount", "BeginDate", "ExpireDate", _
                                         "Memo", "FeeStateString", "Operator", "AddDate"}
            Dim Col As DataGridViewColumn
            For Each colname As String In ENColName
                Col = New DataGridViewColumn(New DataGridViewTextBoxCell())
                Col.Name = colname
                Col.DataPropertyName = colname
                Col.SortMode = DataGridViewColumnSortMode.Automatic
                .Columns.Add(Col)
            Next
            .Columns("ID").Visible = False
            .Columns("FeeStyleString").HeaderText = "缴费方式"
            .Columns("FName").HeaderText = "费率名称"
            .Columns("RawAmount").HeaderText = "应缴金额"
            .Columns("Amount").HeaderText = "实缴金额"
            .Columns("BeginDate").HeaderText = "起始日期"
            .Columns("ExpireDate").HeaderText = "到期日期"
            .Columns("Memo").HeaderText = "折扣说明"
            .Columns("FeeStateString").HeaderText = "缴费状态"
            .Columns("Operator").HeaderText = "操作员"
            .Columns("AddDate").HeaderText = "缴费日期"
            .Columns("AddDate").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    ''' <summary>
    ''' The ten latest fees, newest first; for a fixed car the ID is the car's Persons.ID.
    ''' </summary>
    Public Sub LoadDataByHouseID(ByVal HouseID As ULong)
        Dim str As String = " AND Fee.HouseID=" & HouseID.ToString
        If Kind = Para.TypeOfFeeKind.Car Then
            DataGridView1.DataSource = DBStore.LoadAllCarFeePage(1, 10, str, 0, Nothing)
        Else
            DataGridView1.DataSource = DBStore.LoadAllOwnerFeePage(1, 10, str, 0, Nothing)
        End If
    End Sub
End Class
