' Manages company shops and the employees and vehicles attached to each shop, with a department
' tree on the left driving everything else. Selecting a tree node stores its department path and
' id in CurrentDep and CurrentDid. The handlers then use those ids to load the shop fields, the
' employee grid and the vehicle grid, and to seed the add and edit dialogs. CanDB and CanTerminal
' are set once by SetRight and read on every node selection and edit. Without write rights the
' buttons stay disabled even after AfterSelect re-enables them. ini must fill the fee combo before
' DepCtr.LoadData runs, so a selected shop's fee plan can be matched by value.
Imports Pool
Public Class frm_CompanyAndEmployee
    Implements IForm
    ''' <summary>
    ''' Cleared by SetRight when the account lacks database write rights. AfterSelect reads it on
    ''' every selection to decide which buttons and menus to enable.
    ''' </summary>
    Private CanDB As Boolean = True '数据库可操作状态
    ''' <summary>
    ''' Cleared by SetRight without terminal rights; copied into the edit dialogs' upload button.
    ''' </summary>
    Private CanTerminal As Boolean = True '终端可控制状态
    Private DepCtr As DepartmentTreeControl = Nothing
    ''' <summary>
    ''' Department path of the selected node, passed to child dialogs for display only.
    ''' </summary>
    Private CurrentDep As String = String.Empty
    ''' <summary>
    ''' Department id of the selected node, used in every grid filter and as the House.Department
    ''' key when saving.
    ''' </summary>
    Private CurrentDid As String = String.Empty

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The tree is built for company departments; its AfterSelect event is the single entry
        ' point that refreshes the right-hand side.
        DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Company, True)
        With DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
            AddHandler .AfterSelect, AddressOf TreeView1_AfterSelect
        End With
        Me.pnlLeft.Controls.Add(DepCtr)
        ' With auto generation off, the grids show only their designed columns. The handlers read
        ' cells by those column names, such as "UserID" or "CarUserID".
        dgvOwner.AutoGenerateColumns = False
        dgvCar.AutoGenerateColumns = False
        TabOwner.ContextMenuStrip = MenuOwner
        TabCar.ContextMenuStrip = MenuCar
        ' Both pickers start at NullDate, the same marker that ClearHouse and a DBNull work time
        ' use.
        dtpWorkTimeBegin.Value = NullDate
        dtpWorkTimeEnd.Value = NullDate
    End Sub

    Private Sub frm_HouseAndOwner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets the form paint before the fee combo and the tree are loaded.
        Application.DoEvents()
        Me.ini()
        '加载后进行部门数据绑定
        DepCtr.LoadData()
    End Sub

    '一些初始化的设置
    Private Sub ini()
        ' Item order matters: index 0 and 1 are written as RentState and read back from HRentState
        ' as an index.
        cmbHouseIsRent.Items.Add("自营")
        cmbHouseIsRent.Items.Add("出租")
        Me.cmbHouseIsRent.SelectedIndex = 0
        Dim dt As DataTable = DBStore.LoadFeeRatioCompany
        Me.cmbHouseFeeRatio.DisplayMember = "Note"
        Me.cmbHouseFeeRatio.ValueMember = "FID"
        ' DataSource is assigned after DisplayMember and ValueMember so the binding uses FID as
        ' each item's value.
        Me.cmbHouseFeeRatio.DataSource = dt
    End Sub

    '选择部门或节点；载入这些节点的默认属性内容
    Private Sub TreeView1_AfterSelect(ByVal Node As System.Windows.Forms.TreeNode)
        ' With no node, both ids get the same fresh GUID, so later filters look for a department
        ' id that the tree did not supply.
        If IsNothing(Node) Then
            Me.CurrentDep = Guid.NewGuid.ToString
            Me.CurrentDid = Me.CurrentDep
        Else
            Me.CurrentDep = DepCtr.GetSelectedDepartmentString
            Me.CurrentDid = DepCtr.GetSelectedDid
        End If
        ' The level is taken from the tree control's current selection, not from the Node
        ' argument.
        Dim Level As Para.DepartmentLevel = DepCtr.SelectedNodeLevel
        ' At the top node the grids and shop fields are cleared, and the menus, save and add
        ' buttons are disabled.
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
        ' A department node allows only adding a shop beneath it, and only with database write
        ' rights.
        If Level = Para.DepartmentLevel.Department Then
            Me.ClearHouse()
            Me.dgvCar.DataSource = Nothing
            Me.dgvOwner.DataSource = Nothing
            Me.MenuCar.Enabled = False
            Me.MenuOwner.Enabled = False
            Me.btnSaveHouse.Enabled = False
            Me.btnAddCar.Enabled = False
            Me.btnAddUser.Enabled = False
            Me.btnAddHouse.Enabled = CanDB
            Return
        End If
        ' A Level1 node is a single shop: its fields come from the first matching House row, then
        ' both grids are reloaded for the same department id.
        If Level = Para.DepartmentLevel.Level1 Then
            Me.txtHouseNo.Text = DepCtr.SelectedNode.Text
            Dim Total As Integer = 0
            ' Single quotes are doubled so a department id containing ' stays inside the N'...'
            ' literal.
            Dim Filter As Object = " AND House.Department=N'" & CurrentDid.Replace("'", "''") & "'"
            ' Only page 1 of up to 50 rows is requested, and only row 0 is used; Total is ignored.
            Dim dt As DataTable = DBStore.LoadCompanyPage(1, 50, Filter, Total, Nothing)
            ' When no row matches, the other shop fields and the expiry date are cleared and only
            ' the shop number is shown.
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                ' Replaces the node text written above with the stored shop number.
                Me.txtHouseNo.Text = row.Item("HNo")
                Me.txtHouseSIze.Text = row.Item("HSize")
                Me.txtHouseUsername.Text = row.Item("OwnerName")
                Me.txtHousePhone.Text = row.Item("OwnerPhone")
                Me.txtHouseStyle.Text = row.Item("HStyle")
                ' HJFDate is checked for DBNull before display, and the work times are checked the
                ' same way below; the other columns are assigned directly.
                If row.Item("HJFDate") IsNot DBNull.Value Then
                    Me.txtHouseJFDate.Text = row.Item("HJFDate")
                Else
                    Me.txtHouseJFDate.Text = String.Empty
                End If

                Me.txtHouseLife.Text = row.Item("HLife")
                ' Selecting by value matches HFeeRatio against the FID column bound in ini; with
                ' no match the combo stays as it was.
                Me.cmbHouseFeeRatio.SelectedValue = row.Item("HFeeRatio")
                Me.cmbHouseIsRent.SelectedIndex = row.Item("HRentState")
                Me.txtHouseFullname.Text = row.Item("FullName")
                Me.txtHouseShortname.Text = row.Item("ShortName")
                Me.txtHouseProduct.Text = row.Item("Products")
                Me.txtBossName.Text = row.Item("BossName")
                Me.txtBossPhone.Text = row.Item("BossPhone")
                Me.txtEmail.Text = row.Item("Email")
                Me.txtNote.Text = row.Item("Note")
                If row.Item("WorkTimeBegin") IsNot DBNull.Value Then
                    dtpWorkTimeBegin.Value = row.Item("WorkTimeBegin")
                Else
                    dtpWorkTimeBegin.Value = NullDate
                End If
                If row.Item("WorkTimeEnd") IsNot DBNull.Value Then
                    dtpWorkTimeEnd.Value = row.Item("WorkTimeEnd")
                Else
                    dtpWorkTimeEnd.Value = NullDate
                End If
                ' Fills the expiry field from the newest fee record of this House ID.
                Me.RefreshLatestFee(row.Item("ID"))
            Else
                Me.ClearHouse()
                Me.txtHouseNo.Text = DepCtr.SelectedNode.Text
            End If
            ' Lets the shop fields repaint before the two grid queries run.
            Application.DoEvents()
            Me.LoadOwner()
            Me.LoadCar()
            Me.MenuCar.Enabled = CanDB
            Me.MenuOwner.Enabled = CanDB
            Me.btnSaveHouse.Enabled = CanDB
            Me.btnAddCar.Enabled = CanDB
            Me.btnAddUser.Enabled = CanDB
            ' Shops can only be added from a department node, so adding is disabled on a shop
            ' node.
            Me.btnAddHouse.Enabled = False
            Return
        End If
    End Sub

    Private Sub LoadOwner() '输入sql，加载dgvOwner
        Try
            Dim Filter As String = " AND Persons.Department=N'" & CurrentDid.Replace("'", "''") & "'"
            Dim Total As Integer = 0
            ' Page size Integer.MaxValue puts every employee of the department on page 1, so no
            ' paging is needed.
            Dim dt As DataTable = DBStore.LoadCompanyEmployeePage(1, Integer.MaxValue, Filter, Total, Nothing)
            Me.dgvOwner.DataSource = dt
        Catch ex As Exception
            ' On failure the grid keeps its previous data source.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub LoadCar() '输入sql，加载dgvCar
        Try
            Dim Filter As String = " AND Persons.Department=N'" & CurrentDid.Replace("'", "''") & "'"
            Dim Total As Integer = 0
            ' Vehicle rows are filtered on Persons.Department like employees, and are fetched in
            ' one unbounded page.
            Dim dt As DataTable = DBStore.LoadCompanyCarPage(1, Integer.MaxValue, Filter, Total, Nothing)
            Me.dgvCar.DataSource = dt
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub RefreshLatestFee(ByVal HouseID As ULong)
        Dim Detail As DBData.DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
        ' With no fee record the expiry field is blanked; otherwise it shows the short date
        ' pattern of the current culture.
        If IsNothing(Detail) Then
            txtHouseExpireDate.Text = String.Empty
        Else
            With Detail
                txtHouseExpireDate.Text = .ExpireDate.ToString("d")
            End With
        End If
    End Sub

    Private Sub btnAddHouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddHouse.Click
        Try
            Dim input As New Pool.InputBox(String.Empty, btnAddHouse.Text, "请输入商铺号或名称")
            If input.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim Name As String = input.Value.Trim
                ' A blank or all-space name cancels silently.
                If String.IsNullOrEmpty(Name) Then Return
                Dim DepString As String = DepCtr.GetSelectedDepartmentString
                ' An empty department path throws here; the Catch below shows the message and
                ' nothing is added.
                If String.IsNullOrEmpty(DepString) Then Throw New ArgumentNullException
                DepString &= "\" & Name
                ' The tree node is created first, and its returned id becomes the House row's
                ' Department. This links the shop record to the new node.
                Dim DepID As String = DepCtr.AddChild(Name, Para.DepartmentLevel.Level1)
                Dim Who As New DBData.House
                Who.HouseNo = Name
                Who.Department = DepID
                Who.DepType = Para.TypeOfDepartment.Company
                DBStore.AddHouse(Who)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSaveHouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveHouse.Click
        ' Three checks run before saving: a non-empty shop number, a size from 1 to 65535, and a
        ' selected fee plan. Each check returns early on failure.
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
                ' The record is identified by the selected node's id, not by the shop number typed
                ' in.
                .Department = CurrentDid
                .HouseNo = txtHouseNo.Text.Trim
                .HouseSize = txtHouseSIze.Text.Trim
                .OwnerName = txtHouseUsername.Text.Trim
                .OwnerPhone = txtHousePhone.Text.Trim
                .HouseStyle = txtHouseStyle.Text.Trim
                ' An empty JF date leaves JFDate unset. Non-empty text goes through CDate, so
                ' unparseable text throws into the Catch and nothing is saved.
                If Not String.IsNullOrEmpty(txtHouseJFDate.Text.Trim) Then
                    .JFDate = CDate(txtHouseJFDate.Text.Trim)
                End If

                .HouseLife = txtHouseLife.Text.Trim
                ' FID of the chosen plan, as bound in ini and btnFeilv_Click.
                .FeeRatio = cmbHouseFeeRatio.SelectedValue
                ' Stored as the combo index: 0 self-run, 1 rented.
                .RentState = cmbHouseIsRent.SelectedIndex
                .FullName = txtHouseFullname.Text.Trim
                .ShortName = txtHouseShortname.Text.Trim
                .Products = txtHouseProduct.Text.Trim
                .BossPhone = txtBossPhone.Text.Trim
                .Email = txtEmail.Text.Trim
                .BossName = txtBossName.Text.Trim
                .WorkTimeEnd = dtpWorkTimeEnd.Value
                .WorkTimeBegin = dtpWorkTimeBegin.Value
                .Note = txtNote.Text.Trim
            End With
            DBStore.UpdateHouse(Who)
            MessageBox.Show("保存成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks every shop text field and resets the work times to NullDate. The fee plan and rent
    ''' state combos keep their current selection.
    ''' </summary>
    Private Sub ClearHouse()
        txtHouseNo.Text = String.Empty
        txtHouseSIze.Text = String.Empty
        txtHouseUsername.Text = String.Empty
        txtHousePhone.Text = String.Empty
        txtHouseStyle.Text = String.Empty
        txtHouseJFDate.Text = String.Empty
        txtHouseLife.Text = String.Empty
        txtHouseFullname.Text = String.Empty
        txtHouseShortname.Text = String.Empty
        txtHouseProduct.Text = String.Empty
        txtBossName.Text = String.Empty
        txtBossPhone.Text = String.Empty
        txtEmail.Text = String.Empty
        dtpWorkTimeEnd.Value = NullDate
        dtpWorkTimeBegin.Value = NullDate
        txtNote.Text = String.Empty
        txtHouseExpireDate.Text = String.Empty
    End Sub

    '人员信息
    Private Sub btnAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUser.Click
        Try
            ' Switches to the employee tab first so the reloaded grid is visible after the dialog
            ' closes.
            TabControl1.SelectedTab = TabOwner
            Dim FormAdd As New frm_OwnerAdd(Para.TypeOfPerson.Company)
            FormAdd.txtDepartment.Text = CurrentDep
            ' The new person is filed under the selected department id; the grid reloads only when
            ' the dialog returns OK.
            FormAdd.Did = CurrentDid
            If FormAdd.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadOwner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnModifyUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyUser.Click
        ' Only the first selected row is edited, even when several are selected.
        If Not Verify.IsRowsSelected(Me.dgvOwner) Then Return
        Try
            Dim FormModify As New frm_OwnerAdd(Para.TypeOfPerson.Company)
            Dim rowSelected As DataGridViewRow = Me.dgvOwner.SelectedRows(0)
            With FormModify
                .btnUpload.Enabled = Me.CanTerminal
                ' IsAdd False puts the shared add dialog into edit mode, with its Did taken from
                ' the row itself rather than from CurrentDid.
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
                    ' FormattedValue shows the date as the grid column formats it.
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
            ' Shows the full exception text, including the stack trace, unlike the other handlers.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteUser.Click
        If Not Verify.IsRowsSelected(Me.dgvOwner) Then Return
        ' Any answer other than Yes cancels.
        If MessageBox.Show("是否删除选定的人员?", btnDeleteUser.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return
        Try
            ' Each selected row is deleted as a company person by UserID and UserName. If one
            ' delete throws, the earlier ones stay deleted and the grid is not reloaded.
            For Each Row As DataGridViewRow In Me.dgvOwner.SelectedRows
                DBStore.DeleteOwner(Row.Cells("UserID").Value, Row.Cells("UserName").Value, Para.TypeOfPerson.Company)
            Next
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
            ' The same person pipeline is used with the CompanyCar type, so vehicles are stored as
            ' persons of that type.
            Dim FormAdd As New frm_OwnerCarAdd(Para.TypeOfPerson.CompanyCar)
            FormAdd.txtDepartment.Text = CurrentDep
            FormAdd.Did = CurrentDid
            If FormAdd.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadCar()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnModifyCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyCar.Click
        If Not Verify.IsRowsSelected(dgvCar) Then Return
        Try
            Dim FormModify As New frm_OwnerCarAdd(Para.TypeOfPerson.CompanyCar)
            Dim rowSelected As DataGridViewRow = Me.dgvCar.SelectedRows(0)
            With FormModify
                .btnUpload.Enabled = Me.CanTerminal
                .IsAdd = False
                ' Car grid columns carry a Car prefix to keep their names apart from the employee
                ' grid's columns.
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
                .cmbCarColor.Text = rowSelected.Cells("CarColor").Value
                .txtCarPlaceNo.Text = rowSelected.Cells("CarPlaceNo").Value
                ' Brand fields are filled only when present, otherwise the dialog's own default
                ' text stays.
                If rowSelected.Cells("CarBrand").Value IsNot DBNull.Value Then
                    .cmbCarBrand.Text = rowSelected.Cells("CarBrand").Value
                End If
                If rowSelected.Cells("CarBrandMinor").Value IsNot DBNull.Value Then
                    .cmbCarBrandMinor.Text = rowSelected.Cells("CarBrandMinor").Value
                End If
                .txtPersonalPhone.Text = rowSelected.Cells("CarPersonalPhone").Value
                .cmbCardState.Text = rowSelected.Cells("CarCardState").Value
                .txtEmail.Text = rowSelected.Cells("CarEmail").Value
                ' Preselects the vehicle's fee plan in the dialog by the value of the
                ' carFeeRatiobz cell.
                .cmbHouseFeeRatio.SelectedValue = rowSelected.Cells("carFeeRatiobz").Value
            End With
            If FormModify.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadCar()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnDeleteCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCar.Click
        If Not Verify.IsRowsSelected(dgvCar) Then Return
        If MessageBox.Show("是否删除选定的车辆?", btnDeleteCar.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return
        Try
            For Each Row As DataGridViewRow In Me.dgvCar.SelectedRows
                ' Same delete call as employees, but typed CompanyCar so the vehicle record is
                ' removed.
                DBStore.DeleteOwner(Row.Cells("CarUserID").Value, Row.Cells("CarUserName").Value, Para.TypeOfPerson.CompanyCar)
            Next
            LoadCar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRefreshCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCar.Click
        LoadCar()
    End Sub

    Public Sub SetRight(ByVal Acc As AppAccession) Implements IForm.SetRight
        ' Without read rights, all three areas are disabled and the write and terminal checks are
        ' skipped.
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
            ' Because AfterSelect re-enables controls from CanDB, clearing it keeps them disabled
            ' on every later selection.
            CanDB = False
        End If
        If Not Acc.OperateTerminal Then
            CanTerminal = False
        End If
    End Sub

    Private Sub btnDeleteUserFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteUserFromTerminal.Click
        If Not Verify.IsRowsSelected(dgvOwner) Then Return
        ' Removes users from the terminals only; the database rows and the grid stay unchanged.
        Dim UsersToDo As New List(Of UInteger) '需要删除的用户编号集合
        For i As Integer = 0 To dgvOwner.SelectedRows.Count - 1
            Dim UserID As UInteger = dgvOwner.SelectedRows(i).Cells("UserID").Value
            ' Duplicate ids are collected once, so each user is sent a single time.
            If Not UsersToDo.Contains(UserID) Then UsersToDo.Add(UserID)
        Next
        ExeCommand.DeleteUser(UsersToDo)
    End Sub

    Private Sub btnDeleteCarFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCarFromTerminal.Click
        If Not Verify.IsRowsSelected(dgvCar) Then Return
        Dim UsersToDo As New List(Of UInteger) '需要删除的用户编号集合
        For i As Integer = 0 To dgvCar.SelectedRows.Count - 1
            ' Vehicle ids go through the same terminal delete command as employee ids.
            Dim UserID As UInteger = dgvCar.SelectedRows(i).Cells("CarUserID").Value '车辆与终端上的用户共用编号
            If Not UsersToDo.Contains(UserID) Then UsersToDo.Add(UserID)
        Next
        ExeCommand.DeleteUser(UsersToDo)
    End Sub

    Private Sub dgvOwner_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOwner.CellDoubleClick
        ' Reuses the edit handler; it reads neither the sender nor the event arguments, so passing
        ' the grid and Nothing is harmless.
        btnModifyUser_Click(sender, Nothing)
    End Sub

    Private Sub dgvCar_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCar.CellDoubleClick
        btnModifyCar_Click(sender, Nothing)
    End Sub

    Private Sub btnFeilv_Click(sender As Object, e As EventArgs) Handles btnFeilv.Click
        Dim frm As New frm_Ratio
        frm.ShowDialog()
        ' Rebinding after the dialog picks up fee plans added or edited there, whatever the dialog
        ' returned. The shop's plan stays selected.
        Dim fr As Object = Me.cmbHouseFeeRatio.SelectedValue
        Dim dt As DataTable = DBStore.LoadFeeRatioCompany
        Me.cmbHouseFeeRatio.DisplayMember = "Note"
        Me.cmbHouseFeeRatio.ValueMember = "FID"
        Me.cmbHouseFeeRatio.DataSource = dt
        ' With no prior selection the index is forced to -1, so the rebinding does not leave the
        ' first plan selected.
        If fr Is Nothing Then Me.cmbHouseFeeRatio.SelectedIndex = -1 Else Me.cmbHouseFeeRatio.SelectedValue = fr
    End Sub

    Private Sub btn_inputSP_Click(sender As Object, e As EventArgs) Handles btn_inputSP.Click
        Dim frm As New frm_InputExcel
        ' Tag is set to 1 before the dialog opens.
        frm.Tag = 1
        frm.ShowDialog()
        ' The tree is reloaded after the dialog closes so it reflects whatever the dialog changed.
        DepCtr.LoadData()
    End Sub
End Class
