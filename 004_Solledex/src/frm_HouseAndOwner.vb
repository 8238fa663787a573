Imports Pool
''' <summary>
''' 住宅及住户信息: the house tree, the fields of the selected house, its owners and their cars. The
''' twin of frm_CompanyAndEmployee for houses.
''' </summary>
Public Class frm_HouseAndOwner
    Implements IForm
    ''' <summary>
    ''' Cleared only by SetRight when the account lacks WriteDatabase. Each tree selection reads it
    ''' to enable the save and add buttons and the context menus, so once it is False a later
    ''' selection cannot turn them back on.
    ''' </summary>
    Private CanDB As Boolean = True '数据库可操作状态
    ''' <summary>
    ''' Cleared only by SetRight when the account lacks OperateTerminal. It is copied into
    ''' btnUpload.Enabled of the owner and car edit dialogs and is not read anywhere else in this
    ''' class.
    ''' </summary>
    Private CanTerminal As Boolean = True '终端可控制状态
    ''' <summary>
    ''' Created in the constructor and docked into pnlLeft. Its selection drives everything else:
    ''' the current department path and id, the node level, and which buttons are enabled.
    ''' </summary>
    Private DepCtr As DepartmentTreeControl = Nothing
    ''' <summary>
    ''' CurrentDep is the department path shown in dialogs. CurrentDid is the id used in filters and
    ''' saved on records.
    ''' </summary>
    Private CurrentDep As String = String.Empty
    ''' <summary>
    ''' When the tree reports no node, both this and CurrentDep are set to the same fresh Guid
    ''' string, so neither is ever empty after a selection.
    ''' </summary>
    Private CurrentDid As String = String.Empty

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The control is built for owner-type departments. Editable lets btnAddHouse add child
        ' nodes through AddChild. Its AfterSelect passes a TreeNode, which may be Nothing, to
        ' TreeView1_AfterSelect.
        DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Owner, True)
        With DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
            AddHandler .AfterSelect, AddressOf TreeView1_AfterSelect
        End With
        Me.pnlLeft.Controls.Add(DepCtr)
        ' Code reads cells by the designer column names.
        dgvOwner.AutoGenerateColumns = False
        dgvCar.AutoGenerateColumns = False
        ' Each tab gets its own context menu. TreeView1_AfterSelect and SetRight enable or disable
        ' these menus as a whole.
        TabOwner.ContextMenuStrip = MenuOwner
        TabCar.ContextMenuStrip = MenuCar
    End Sub

    Private Sub frm_HouseAndOwner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pending window messages are processed before the combos and the tree are filled.
        Application.DoEvents()
        ' ini must run before the tree loads. A house selection sets cmbHouseIsRent.SelectedIndex
        ' from HRentState and cmbHouseFeeRatio.SelectedValue from HFeeRatio, and both need the
        ' items to be present already.
        Me.ini()
        '加载后进行部门数据绑定
        DepCtr.LoadData()
    End Sub

    '一些初始化的设置
    Private Sub ini()
        ' The item order is the stored HRentState (Para.GetHouseRentStatusString).
        cmbHouseIsRent.Items.Add("自住")
        ' Index 0 is 自住 and index 1 is 出租, so a stored HRentState of 1 selects 出租.
        ' btnSaveHouse_Click writes SelectedIndex back the same way.
        cmbHouseIsRent.Items.Add("出租")
        Me.cmbHouseIsRent.SelectedIndex = 0
        Dim dt As DataTable = DBStore.LoadFeeRatioHouse
        ' DisplayMember and ValueMember are set before DataSource, so the binding shows the Note
        ' column and SelectedValue maps to FID from the start. btnFeilv_Click repeats this order.
        Me.cmbHouseFeeRatio.DisplayMember = "Note"
        Me.cmbHouseFeeRatio.ValueMember = "FID"
        Me.cmbHouseFeeRatio.DataSource = dt
    End Sub

    '选择部门或节点；载入这些节点的默认属性内容
    Private Sub TreeView1_AfterSelect(ByVal Node As System.Windows.Forms.TreeNode)
        ' With no node selected, the ids become a fresh Guid string rather than staying empty. The
        ' level check below still comes from DepCtr, not from Node.
        If IsNothing(Node) Then
            Me.CurrentDep = Guid.NewGuid.ToString
            Me.CurrentDid = Me.CurrentDep
        Else
            Me.CurrentDep = DepCtr.GetSelectedDepartmentString
            Me.CurrentDid = DepCtr.GetSelectedDid
        End If
        Dim Level As Para.DepartmentLevel = DepCtr.SelectedNodeLevel
        ' The top node holds no house. The fields and both grids are cleared, and every action is
        ' disabled, including adding a house.
        If Level = Para.DepartmentLevel.Top Then '顶级节点，无数据
            Me.ClearHouse()
            Me.dgvCar.DataSource = Nothing
            Me.dgvOwner.DataSource = Nothing
            Me.MenuCar.Enabled = False
            Me.MenuOwner.Enabled = False
            Me.btnSaveHouse.Enabled = False
            Me.btnAddCar.Enabled = False
            Me.btnAddUser.Enabled = False
            Me.btnAddHouse.Enabled = False
            Return
        End If
        ' At a department node only a new house can be added.
        If Level = Para.DepartmentLevel.Department Then
            Me.ClearHouse()
            Me.dgvCar.DataSource = Nothing
            Me.dgvOwner.DataSource = Nothing
            Me.MenuCar.Enabled = False
            Me.MenuOwner.Enabled = False
            Me.btnSaveHouse.Enabled = False
            Me.btnAddCar.Enabled = False
            Me.btnAddUser.Enabled = False
            ' Adding a house also needs write rights. If SetRight has cleared CanDB, the button
            ' stays off.
            Me.btnAddHouse.Enabled = CanDB
            Return
        End If
        ' Level1 is a house.
        If Level = Para.DepartmentLevel.Level1 Then
            ' The node text is shown first as the house number, so it remains visible even when no
            ' House record exists for the node.
            Me.txtHouseNo.Text = DepCtr.SelectedNode.Text
            Dim Total As Integer = 0
            ' The id is embedded as a Unicode literal with single quotes doubled. For example, a
            ' Did of a'b becomes N'a''b'. Only the first row of page 1 (up to 50 rows) is used.
            Dim Filter As Object = " AND House.Department=N'" & CurrentDid.Replace("'", "''") & "'"
            Dim dt As DataTable = DBStore.LoadHousePage(1, 50, Filter, Total, Nothing)
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                Me.txtHouseNo.Text = row.Item("HNo")
                Me.txtHouseSIze.Text = row.Item("HSize")
                Me.txtHouseUsername.Text = row.Item("OwnerName")
                Me.txtHousePhone.Text = row.Item("OwnerPhone")
                Me.txtHouseFamilyPhone.Text = row.Item("FamilyPhone")
                Me.txtHouseStyle.Text = row.Item("HStyle")
                ' Only the handover date is checked for DBNull here; an empty value shows as an
                ' empty text box.
                If row.Item("HJFDate") IsNot DBNull.Value Then
                    Me.txtHouseJFDate.Text = row.Item("HJFDate")
                Else
                    Me.txtHouseJFDate.Text = String.Empty
                End If
                Me.txtHouseLife.Text = row.Item("HLife")
                ' The value matches the combo's FID column, which ini bound.
                Me.cmbHouseFeeRatio.SelectedValue = row.Item("HFeeRatio")
                ' HRentState is used directly as the combo index, in the order ini added the
                ' items.
                Me.cmbHouseIsRent.SelectedIndex = row.Item("HRentState")
                Me.txtEmail.Text = row.Item("Email")
                Me.txtNote.Text = row.Item("Note")
                ' The house row's ID is converted to ULong to look up the latest fee record and
                ' fill the expiry date.
                Me.RefreshLatestFee(row.Item("ID"))
            Else
                ' No House record matches this node. The fields are blanked but the node text is
                ' kept as the house number, so saving from here sends that number with CurrentDid.
                Me.ClearHouse()
                Me.txtHouseNo.Text = DepCtr.SelectedNode.Text
            End If
            ' Pending messages are processed before the two grid queries run.
            Application.DoEvents()
            Me.LoadOwner()
            Me.LoadCar()
            ' Owner and car actions follow the write right. Adding a house stays off because a
            ' house node cannot hold another house.
            Me.MenuCar.Enabled = CanDB
            Me.MenuOwner.Enabled = CanDB
            Me.btnSaveHouse.Enabled = CanDB
            Me.btnAddCar.Enabled = CanDB
            Me.btnAddUser.Enabled = CanDB
            Me.btnAddHouse.Enabled = False
            Return
        End If
    End Sub

    ''' <summary>
    ''' Page size Integer.MaxValue returns every owner in the current house on one page; Total is
    ''' filled but not used here. Any load error is shown in a message box and leaves the grid as it
    ''' was.
    ''' </summary>
    Private Sub LoadOwner() '输入sql，加载dgvOwner
        Try
            Dim Filter As String = " AND Persons.Department=N'" & CurrentDid.Replace("'", "''") & "'"
            Dim Total As Integer = 0
            Dim dt As DataTable = DBStore.LoadOwnerPage(1, Integer.MaxValue, Filter, Total, Nothing)
            Me.dgvOwner.DataSource = dt
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Persons.Department filter as LoadOwner, but through the owner-car query, so
    ''' the grid lists cars registered to the current house id.
    ''' </summary>
    Private Sub LoadCar() '输入sql，加载dgvCar
        Try
            Dim Filter As String = " AND Persons.Department=N'" & CurrentDid.Replace("'", "''") & "'"
            Dim Total As Integer = 0
            Dim dt As DataTable = DBStore.LoadOwnerCarPage(1, Integer.MaxValue, Filter, Total, Nothing)
            Me.dgvCar.DataSource = dt
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the expiry of the house's most recent fee record in the current culture's short date
    ''' format ("d"). With no record, the field is blanked.
    ''' </summary>
    Private Sub RefreshLatestFee(ByVal HouseID As ULong)
        Dim Detail As DBData.DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
        If IsNothing(Detail) Then
            txtHouseExpireDate.Text = String.Empty
        Else
            txtHouseExpireDate.Text = Detail.ExpireDate.ToString("d")
        End If
    End Sub

    ''' <summary>
    ''' Creates the tree node and the House record together. The id that AddChild returns becomes
    ''' House.Department, which is why selecting that node later finds the house by House.Department
    ''' = CurrentDid.
    ''' </summary>
    Private Sub btnAddHouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddHouse.Click
        Try
            Dim input As New Pool.InputBox(String.Empty, btnAddHouse.Text, "请输入房号")
            If input.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim Name As String = input.Value.Trim
                ' A blank or whitespace-only house number adds nothing.
                If String.IsNullOrEmpty(Name) Then Return
                Dim DepString As String = DepCtr.GetSelectedDepartmentString
                ' With no department path selected, the thrown exception is caught below and only
                ' its message is shown, so no node and no record are created.
                If String.IsNullOrEmpty(DepString) Then Throw New ArgumentNullException
                Dim DepID As String = DepCtr.AddChild(Name, Para.DepartmentLevel.Level1)
                Dim Who As New DBData.House
                Who.HouseNo = Name
                Who.Department = DepID
                Who.DepType = Para.TypeOfDepartment.Owner
                DBStore.AddHouse(Who)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the fields as a House keyed by CurrentDid. The house number must not be empty, the
    ''' size must be a number from 1 to 65535, and a fee ratio must be chosen; each failed check
    ''' returns before anything is written.
    ''' </summary>
    Private Sub btnSaveHouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveHouse.Click
        If Not Verify.IsNotEmptyInTextBox(Me.txtHouseNo) Then Return
        If Not Verify.IsNumericInRangeInTextBoxAndNotEmpty(Me.txtHouseSIze, 1, 65535) Then Return
        If cmbHouseFeeRatio.SelectedIndex < 0 Then
            MessageBox.Show("请选择费率")
            cmbHouseFeeRatio.Focus()
            Return
        End If
        Try
            Dim Who As New DBData.House
            With Who
                ' The record to update is identified by the selected node id, not by the house
                ' number, so renaming the house number in the text box keeps the same record.
                .Department = CurrentDid
                .HouseNo = txtHouseNo.Text.Trim
                .HouseSize = txtHouseSIze.Text.Trim
                .OwnerName = txtHouseUsername.Text.Trim
                .OwnerPhone = txtHousePhone.Text.Trim
                .FamilyPhone = txtHouseFamilyPhone.Text.Trim
                .HouseStyle = txtHouseStyle.Text.Trim
                ' The handover date is set only when text is present. Text that CDate cannot parse
                ' throws and is reported by the Catch below, with nothing saved.
                If Not String.IsNullOrEmpty(txtHouseJFDate.Text.Trim) Then
                    .JFDate = CDate(txtHouseJFDate.Text.Trim)
                End If
                .HouseLife = txtHouseLife.Text.Trim
                .FeeRatio = cmbHouseFeeRatio.SelectedValue
                ' The combo index is stored as the rent state: 0 for 自住, 1 for 出租.
                .RentState = cmbHouseIsRent.SelectedIndex
                .Email = txtEmail.Text.Trim
                .Note = txtNote.Text.Trim
            End With
            DBStore.UpdateHouse(Who)
            MessageBox.Show("保存成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the text boxes are blanked. Both combos keep their last selection, and the owner and
    ''' car grids are left to the caller.
    ''' </summary>
    Private Sub ClearHouse()
        txtHouseNo.Text = String.Empty
        txtHouseSIze.Text = String.Empty
        txtHouseUsername.Text = String.Empty
        txtHousePhone.Text = String.Empty
        txtHouseFamilyPhone.Text = String.Empty
        txtHouseStyle.Text = String.Empty
        txtHouseJFDate.Text = String.Empty
        txtHouseLife.Text = String.Empty
        txtEmail.Text = String.Empty
        txtNote.Text = String.Empty
        txtHouseExpireDate.Text = String.Empty
    End Sub

    '住户信息
    Private Sub btnAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUser.Click
        Try
            TabControl1.SelectedTab = TabOwner
            Dim FormAdd As New frm_OwnerAdd(Para.TypeOfPerson.House)
            FormAdd.txtDepartment.Text = CurrentDep
            FormAdd.Did = CurrentDid
            If FormAdd.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadOwner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected row is edited, even when several are selected. The department id
    ''' comes from the row's Did cell, not from CurrentDid. Errors are shown with ex.ToString, which
    ''' includes the full exception text.
    ''' </summary>
    Private Sub btnModifyUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyUser.Click
        If Not Verify.IsRowsSelected(Me.dgvOwner) Then Return
        Try
            Dim FormModify As New frm_OwnerAdd(Para.TypeOfPerson.House)
            Dim rowSelected As DataGridViewRow = Me.dgvOwner.SelectedRows(0)
            With FormModify
                ' The dialog's upload button follows the terminal right recorded by SetRight.
                .btnUpload.Enabled = Me.CanTerminal
                .IsAdd = False
                .Did = rowSelected.Cells("Did").Value.ToString
                .txtDepartment.Text = CurrentDep
                .txtUserID.Text = rowSelected.Cells("UserID").Value.ToString
                .txtUserName.Text = rowSelected.Cells("UserName").Value.ToString
                .txtCardNo.Text = rowSelected.Cells("CardNo").Value.ToString
                .chkCheckExpire.Checked = CBool(rowSelected.Cells("CheckExpire").Value)
                .dtpCardExpireFrom.Value = rowSelected.Cells("CardExpireFrom").Value
                .dtpCardExpireTo.Value = rowSelected.Cells("CardExpireDate").Value

                .txtPersonalPassword.Text = rowSelected.Cells("PersonalPassword").Value
                .LiftGroup = rowSelected.Cells("LiftGroup").Value
                .cmbSex.Text = rowSelected.Cells("SexString").Value
                If rowSelected.Cells("BirthDate") IsNot DBNull.Value Then
                    ' FormattedValue applies the grid column's format, so the birth date text
                    ' matches what the grid shows.
                    .txtBirthDate.Text = rowSelected.Cells("BirthDate").FormattedValue.ToString
                Else
                    .txtBirthDate.Text = String.Empty
                End If
                .cmbNation.Text = rowSelected.Cells("Nation").Value
                .cmbBirthPlace.Text = rowSelected.Cells("BirthPlace").Value
                .txtPersonalPhone.Text = rowSelected.Cells("PersonalPhone").Value
                .txtFamilyPhone.Text = rowSelected.Cells("FamilyPhone").Value

                .cmbIsOwner.Text = rowSelected.Cells("IsOwner").Value
                .cmbIsRenter.Text = rowSelected.Cells("IsRenter").Value
                .cmbCardState.Text = rowSelected.Cells("CardState").Value
                .txtEmail.Text = rowSelected.Cells("Email").Value
                .txtCredentialNo.Text = rowSelected.Cells("CredentialNo").Value
            End With
            If FormModify.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadOwner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each selected row is deleted by UserID and UserName as a house person. If one deletion
    ''' throws, the loop stops and the grid is not reloaded, but deletions already done are kept.
    ''' </summary>
    Private Sub btnDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteUser.Click
        If Not Verify.IsRowsSelected(Me.dgvOwner) Then Return
        If MessageBox.Show("是否删除选定的住户?", btnDeleteUser.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return
        Try
            For Each Row As DataGridViewRow In Me.dgvOwner.SelectedRows
                DBStore.DeleteOwner(Row.Cells("UserID").Value, Row.Cells("UserName").Value, Para.TypeOfPerson.House)
            Next
            ' The grid is reloaded once, after all deletions, rather than once per row.
            LoadOwner()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRefreshUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshUser.Click
        LoadOwner()
    End Sub

    '车辆信息
    Private Sub btnAddCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCar.Click
        Try
            TabControl1.SelectedTab = TabCar
            Dim FormAdd As New frm_OwnerCarAdd(Para.TypeOfPerson.HouseCar)
            FormAdd.txtDepartment.Text = CurrentDep
            FormAdd.Did = CurrentDid
            If FormAdd.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadCar()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the car grid through its Car-prefixed column names. Only the first selected row is
    ''' used, and the department id comes from the row's CarDid cell.
    ''' </summary>
    Private Sub btnModifyCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyCar.Click
        If Not Verify.IsRowsSelected(dgvCar) Then Return
        Try
            Dim FormModify As New frm_OwnerCarAdd(Para.TypeOfPerson.HouseCar)
            Dim rowSelected As DataGridViewRow = Me.dgvCar.SelectedRows(0)
            With FormModify
                .btnUpload.Enabled = Me.CanTerminal
                .IsAdd = False
                .Did = rowSelected.Cells("CarDid").Value.ToString
                .txtDepartment.Text = CurrentDep
                .txtUserID.Text = rowSelected.Cells("CarUserID").Value.ToString
                .txtUserName.Text = rowSelected.Cells("CarUserName").Value.ToString
                .txtCardNo.Text = rowSelected.Cells("CarCardNo").Value.ToString
                .chkCheckExpire.Checked = CBool(rowSelected.Cells("CarCheckExpire").Value)
                .dtpCardExpireDate.Value = rowSelected.Cells("CarCardExpireDate").Value
                .dtpCardExpireFrom.Value = rowSelected.Cells("CarCardExpireFrom").Value
                .txtCarNo.Text = rowSelected.Cells("CarNo").Value
                .cmbCarColor.Text = rowSelected.Cells("CarColor").Value
                .cmbCarStyle.Text = rowSelected.Cells("CarStyleString").Value
                .txtCarPlaceNo.Text = rowSelected.Cells("CarPlaceNo").Value
                ' Brand and sub-brand are copied only when present. Otherwise the dialog keeps its
                ' own default text.
                If rowSelected.Cells("CarBrand").Value IsNot DBNull.Value Then
                    .cmbCarBrand.Text = rowSelected.Cells("CarBrand").Value
                End If
                If rowSelected.Cells("CarBrandMinor").Value IsNot DBNull.Value Then
                    .cmbCarBrandMinor.Text = rowSelected.Cells("CarBrandMinor").Value
                End If
                .txtPersonalPhone.Text = rowSelected.Cells("CarPersonalPhone").Value
                .cmbCardState.Text = rowSelected.Cells("CarCardState").Value
                .txtEmail.Text = rowSelected.Cells("CarEmail").Value
                ' The car's fee ratio is selected in the dialog by the value held in the
                ' carFeeRatiobz column.
                .cmbHouseFeeRatio.SelectedValue = rowSelected.Cells("carFeeRatiobz").Value
            End With
            If FormModify.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadCar()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Cars are removed through DeleteOwner with the HouseCar type. The grid is reloaded only if
    ''' every deletion succeeds.
    ''' </summary>
    Private Sub btnDeleteCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCar.Click
        If Not Verify.IsRowsSelected(dgvCar) Then Return
        If MessageBox.Show("是否删除选定的车辆?", btnDeleteCar.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return
        Try
            For Each Row As DataGridViewRow In Me.dgvCar.SelectedRows
                DBStore.DeleteOwner(Row.Cells("CarUserID").Value, Row.Cells("CarUserName").Value, Para.TypeOfPerson.HouseCar)
            Next
            LoadCar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRefreshCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCar.Click
        LoadCar()
    End Sub

    ''' <summary>
    ''' Without the read right, the tree, top panel and tabs are all disabled and the other rights
    ''' are ignored. Without the write right, the top panel and menus are disabled now, and CanDB
    ''' keeps later tree selections from re-enabling them.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As AppAccession) Implements IForm.SetRight
        If Not Acc.Read Then
            pnlLeft.Enabled = False
            pnlTop.Enabled = False
            TabControl1.Enabled = False
            Return
        End If
        If Not Acc.WriteDatabase Then
            pnlTop.Enabled = False
            MenuCar.Enabled = False
            MenuOwner.Enabled = False
            CanDB = False
        End If
        If Not Acc.OperateTerminal Then
            CanTerminal = False
        End If
    End Sub

    Private Sub btnDeleteUserFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteUserFromTerminal.Click
        If Not Verify.IsRowsSelected(dgvOwner) Then Return
        ' Collects each selected owner's UserID once. The Contains check means a repeated UserID
        ' is sent only once to ExeCommand.DeleteUser. Only terminals are addressed, and the grid
        ' is not reloaded.
        Dim UsersToDo As New List(Of UInteger) '需要删除的用户编号集合
        For i As Integer = 0 To dgvOwner.SelectedRows.Count - 1
            Dim UserID As UInteger = dgvOwner.SelectedRows(i).Cells("UserID").Value
            If Not UsersToDo.Contains(UserID) Then UsersToDo.Add(UserID)
        Next
        ' The whole list goes in one call, after collection is complete.
        ExeCommand.DeleteUser(UsersToDo)
    End Sub

    Private Sub btnDeleteCarFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCarFromTerminal.Click
        If Not Verify.IsRowsSelected(dgvCar) Then Return
        ' Same as the owner version, but reads CarUserID, because cars share user numbers with
        ' terminal users.
        Dim UsersToDo As New List(Of UInteger) '需要删除的用户编号集合
        For i As Integer = 0 To dgvCar.SelectedRows.Count - 1
            Dim UserID As UInteger = dgvCar.SelectedRows(i).Cells("CarUserID").Value '车辆与终端上的用户共用编号
            If Not UsersToDo.Contains(UserID) Then UsersToDo.Add(UserID)
        Next
        ExeCommand.DeleteUser(UsersToDo)
    End Sub

    ''' <summary>
    ''' A double-click on any cell opens the edit dialog for the first selected row. Nothing is
    ''' passed as the event args, which the handler does not read.
    ''' </summary>
    Private Sub dgvOwner_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOwner.CellDoubleClick
        btnModifyUser_Click(sender, Nothing)
    End Sub

    Private Sub dgvCar_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCar.CellDoubleClick
        btnModifyCar_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' The current fee ratio is remembered, the ratio dialog is shown, the combo is rebound to the
    ''' reloaded table, and then the remembered FID is restored. If no ratio was selected before,
    ''' the selection is cleared.
    ''' </summary>
    Private Sub btnFeilv_Click(sender As Object, e As EventArgs) Handles btnFeilv.Click
        Dim frm As New frm_Ratio
        frm.ShowDialog()
        Dim fr As Object = Me.cmbHouseFeeRatio.SelectedValue
        Dim dt As DataTable = DBStore.LoadFeeRatioHouse
        Me.cmbHouseFeeRatio.DisplayMember = "Note"
        Me.cmbHouseFeeRatio.ValueMember = "FID"
        Me.cmbHouseFeeRatio.DataSource = dt
        ' With no previous value, SelectedIndex -1 stops the rebind from silently selecting the
        ' first ratio.
        If fr Is Nothing Then Me.cmbHouseFeeRatio.SelectedIndex = -1 Else Me.cmbHouseFeeRatio.SelectedValue = fr
    End Sub

    ''' <summary>
    ''' Opens the Excel import dialog modally, with its Tag set to 0 before showing.
    ''' </summary>
    Private Sub btn_inputZZ_Click(sender As Object, e As EventArgs) Handles btn_inputZZ.Click
        Dim frm As New frm_InputExcel
        frm.Tag = 0
        frm.ShowDialog()
        ' The tree is reloaded whatever the dialog returned, so imported houses appear.
        DepCtr.LoadData()
    End Sub
End Class
