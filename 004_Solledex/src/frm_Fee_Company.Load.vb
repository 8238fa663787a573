' Sets up a company fee form. The constructor adds a department tree to the left panel and routes
' its selections to TreeView1_AfterSelect. On Load, ini binds the fee-ratio combo and adds the fee
' detail control, then the tree loads its data. Each selection resets the house and fee fields. A
' house node then loads house info filtered by its department.
Imports Pool.publicClass
Imports Custom.CustomControlLibrary
Partial Public Class frm_Fee_Company
    Inherits System.Windows.Forms.Form
    Implements Pool.IForm

    Public WithEvents dgv_waterlist As System.Windows.Forms.DataGridView
    Public WithEvents dgv_powerlist As System.Windows.Forms.DataGridView
    Public WithEvents dgv_commonlist As System.Windows.Forms.DataGridView

#Region "****************************"
    Dim CurrentDep As String = String.Empty
    Private HouseID As UInt64 = 0
#End Region


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Company, False)
        With DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
        End With

        AddHandler DepCtr.AfterSelect, AddressOf TreeView1_AfterSelect
        pnlLeft.Controls.Add(DepCtr)
        pnlTop.BackColor = Color.White
        Dim ctr As Control
        ' Runs after pnlTop turns white, so each child control copies that white background.
        For Each ctr In pnlTop.Controls
            ctr.BackColor = pnlTop.BackColor
        Next
    End Sub
    Private Sub frm_HouseAndOwner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Application.DoEvents()
        Call ini()
        ' ini runs first, so the combo and detail control exist before the tree can raise
        ' selections.
        Call DepCtr.LoadData()
    End Sub

    Private Sub ini()
        FeeRatioTbl = DBStore.LoadFeeRatioCompany()
        With cmbHouseFeeRatio
            .DisplayMember = "Note"
            .ValueMember = "FID"
            .DataSource = FeeRatioTbl
        End With

        LogCtr = New OwnerFeeDetailControl(0)
        With LogCtr
            .Dock = DockStyle.Fill
        End With
        pnlBottom.Controls.Add(LogCtr)
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal Node As System.Windows.Forms.TreeNode)
        If IsNothing(Node) Then
            CurrentDep = System.Guid.NewGuid.ToString
        Else
            CurrentDep = DepCtr.GetSelectedDepartmentString
        End If
        ' Reset here so a company-level selection keeps no stale house ID.
        HouseID = 0
        Select Case DepCtr.SelectedNodeLevel()
            Case Para.DepartmentLevel.Company
                Call Me.ClearHouse()
            Case Para.DepartmentLevel.House
                ' The node name is converted implicitly to UInt64, so house nodes need numeric
                ' names.
                HouseID = Node.Name
                ' Quotes are doubled so the name fits the N'...' literal, e.g. O'Neil becomes
                ' O''Neil; top 1 takes one flagged Did.
                Dim param As Object = " AND House.Department=(select top 1 Did from DepartmentHouse where Flag=1 and Department=N'" & CurrentDep.Replace("'", "''") & "')"
                Call Me.GetHouseInfo(param)
        End Select
        txtShouldFee.Text = String.Empty
        txtFeeValue1.Text = String.Empty
        txtExpireDate.Text = String.Empty
    End Sub

End Class
