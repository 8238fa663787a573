' Shows a department tree on the left and the selected owner's house details beside it, with a fee
' detail control added below. The constructor builds the tree and routes its AfterSelect to
' TreeView1_AfterSelect. On Load, ini binds the fee ratio list and adds the detail control, and
' then the tree data loads. Each selection resets CurrentDep, HouseID and the fee entry fields,
' then either clears or fetches house info depending on the node level.
Partial Public Class frm_Fee_Owner
    Inherits System.Windows.Forms.Form
    Implements Pool.IForm

    Public WithEvents dgv_waterlist As System.Windows.Forms.DataGridView
    Public WithEvents dgv_powerlist As System.Windows.Forms.DataGridView
    Public WithEvents dgv_commonlist As System.Windows.Forms.DataGridView

    Public Sub New()
        ' 此调用是设计器所必需的。
        Me.InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

        Me.DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Owner, False)
        With Me.DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
            AddHandler DepCtr.AfterSelect, AddressOf TreeView1_AfterSelect
        End With

        Me.pnlLeft.Controls.Add(Me.DepCtr)

        '美化背景色
        Dim cc As Control
        pnlTop.BackColor = Color.White
        ' Each control in the top panel gets the panel's white background.
        For Each cc In Me.pnlTop.Controls
            cc.BackColor = pnlTop.BackColor
        Next
    End Sub
    Dim WithEvents DepCtr As DepartmentTreeControl = Nothing
    Dim WithEvents LogCtr As OwnerFeeDetailControl


    Private CurrentDep As String = String.Empty

    Private Sub frm_HouseAndOwner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pending window messages, such as painting, are processed before the slower data load.
        System.Windows.Forms.Application.DoEvents()
        Call ini()
        ' ini runs first, so the fee ratio list and the detail control exist before the tree
        ' fills.
        Call DepCtr.LoadData()

    End Sub
    Private Sub ini()

        Me.FeeRatioTbl = Module1.DBStore.LoadFeeRatioHouse()
        Me.cmbHouseFeeRatio.DisplayMember = "Note"
        Me.cmbHouseFeeRatio.ValueMember = "FID"
        Me.cmbHouseFeeRatio.DataSource = Me.FeeRatioTbl

        LogCtr = New OwnerFeeDetailControl(Para.TypeOfFeeKind.None)
        With LogCtr
            .Dock = DockStyle.Fill
        End With
        Me.pnlBottom.Controls.Add(LogCtr)


    End Sub


    Private Sub TreeView1_AfterSelect(ByVal Node As System.Windows.Forms.TreeNode)

        If IsNothing(Node) Then
            ' With no node selected, a fresh GUID string is used, so CurrentDep matches no real
            ' department name.
            Me.CurrentDep = System.Guid.NewGuid().ToString()
        Else
            Me.CurrentDep = DepCtr.GetSelectedDepartmentString()
        End If

        ' HouseID is reset on every selection, and only an Owner-level node sets it again.
        Me.HouseID = Nothing
        Select Case DepCtr.SelectedNodeLevel()
            Case Para.DepartmentLevel.Rooms

                ClearHouse()
            Case Para.DepartmentLevel.Owner
                ' An Owner node's Name is expected to hold the numeric house id, and CULng throws
                ' if it does not.
                Me.HouseID = CULng(Node.Name)
                ' Single quotes are doubled so the name fits inside the N'' literal, for example
                ' O'Neil becomes O''Neil.
                Dim extraSql As Object = " AND House.Department=(select top 1 Did from DepartmentHouse where Flag=0 and Department=N'" + CurrentDep.Replace("'", "''") + "')"

                Call GetHouseInfo(extraSql)
        End Select
        ' The fee entry fields are emptied at every level, including levels not handled above.
        Me.txtShouldFee.Text = String.Empty
        Me.txtFeeValue1.Text = String.Empty
        Me.txtExpireDate.Text = String.Empty


    End Sub


    Private Sub ClearHouse()
        Me.HouseID = Nothing
        Me.txtHouseNo.Text = String.Empty
        Me.txtHouseSIze.Text = String.Empty
        Me.txtHouseUsername.Text = String.Empty

        Me.txtHousePhone.Text = String.Empty
        Me.txtHouseEmail.Text = String.Empty
        Me.txtHouseFamilyPhone.Text = String.Empty
        Me.txtHouseStyle.Text = String.Empty
        Me.txtHouseLife.Text = String.Empty

        Me.txtHouseLatestFeeAmount.Text = String.Empty
        Me.txtHouseLatestFeeDate.Text = String.Empty
        Me.txtHouseExpireDate.Text = String.Empty
        Me.txtHouseFeeRatio.Text = String.Empty
        Me.txtHouseIsRent.Text = String.Empty


    End Sub


End Class
