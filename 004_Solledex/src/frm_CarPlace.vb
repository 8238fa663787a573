' Edits parking places kept as leaves of a department tree, with the tree on the left choosing
' which place the right-hand fields show and save. Selecting a node sets CurrentDep and CurrentDid
' and enables the buttons by tree level. Only Level1 nodes load a place row and look up the car
' owner, which sets CurrentOwnerID for the next save. SetRight can clear CanDB, and later
' selections read that flag before re-enabling the add and save buttons. Adding a place creates
' the tree child first and then a database row keyed by the new node's Did.
Imports System.Net.Sockets
Imports TaldaLia

Public Class frm_CarPlace
    Implements Pool.IForm
    ''' <summary>
    ''' AfterSelect re-enables btnAdd and btnSaveHouse from this flag, so it is what keeps them off
    ''' after SetRight finds no write access.
    ''' </summary>
    Dim CanDB As Boolean = True
    Dim CanTerminal As Boolean = True
    Dim DepCtr As DepartmentTreeControl = Nothing
    Dim CurrentDep As String = String.Empty
    Dim CurrentDid As String = String.Empty
    ''' <summary>
    ''' ID of the owner whose car matches txtCarNo, or 0 when none matched; UpdateCarPlace receives
    ''' it on save.
    ''' </summary>
    Dim CurrentOwnerID As ULong = 0

    Public Sub New()
        InitializeComponent()
        DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Car, True)
        With DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
            AddHandler .AfterSelect, AddressOf TreeView1_AfterSelect
        End With
        pnlLeft.Controls.Add(DepCtr)
    End Sub
    Private Sub frm_HouseAndOwner_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Lets the form paint before the combo setup and the tree load run.
        Application.DoEvents()

        ini()
        DepCtr.LoadData()
    End Sub
    Private Sub ini()
        ' The order of these items matters: the selected index is saved as RentState, and
        ' HRentState is read back as the index.
        cmbHouseIsRent.Items.Add("自营")
        cmbHouseIsRent.Items.Add("出租")
        cmbHouseIsRent.SelectedIndex = 0
        ' The fee ratio combo shows Note and yields FID; clearing the selection forces the user to
        ' pick one, because the save rejects index -1.
        Dim dt As DataTable = DBStore.LoadFeeRatioCar()
        cmbHouseFeeRatio.DisplayMember = "Note"
        cmbHouseFeeRatio.ValueMember = "FID"
        cmbHouseFeeRatio.DataSource = dt
        cmbHouseFeeRatio.SelectedIndex = -1

        cmbCardState.Items.Add("关闭")
        cmbCardState.Items.Add("启用")
        cmbCardState.SelectedIndex = 1
    End Sub
    Private Sub TreeView1_AfterSelect(Node As TreeNode)
        ' With no node, a fresh GUID is used as the Did so it matches no existing place.
        If IsNothing(Node) Then
            CurrentDep = Guid.NewGuid().ToString()
            CurrentDid = CurrentDep
        Else
            CurrentDep = DepCtr.GetSelectedDepartmentString()
            CurrentDid = DepCtr.GetSelectedDid()
        End If

        ' At Top both buttons stay off; at Department the fields clear and only adding is allowed;
        ' at Level1 the place is loaded and only saving is allowed.
        Dim Level As Para.DepartmentLevel = DepCtr.SelectedNodeLevel()
        If Level = Para.DepartmentLevel.Top Then
            btnSaveHouse.Enabled = False
            btnAdd.Enabled = False
        ElseIf Level = Para.DepartmentLevel.Department Then
            ClearHouse()
            btnSaveHouse.Enabled = False
            btnAdd.Enabled = CanDB
        ElseIf Level = Para.DepartmentLevel.Level1 Then
            ClearHouse()
            CurrentOwnerID = 0
            ' Defaults to the node text, so a place with no row still shows its number.
            txtHouseNo.Text = DepCtr.SelectedNode.Text
            Dim TotalRow As Integer = 0
            ' Single quotes are doubled to embed the Did in an N'' literal; only the first row of
            ' the first 50-row page is used.
            Dim Sql As Object = " AND CarPlace.Department=N'" & CurrentDid.Replace("'", "''") & "'"
            Dim dt As DataTable = DBStore.LoadCarPlacePage(1, 50, Sql, TotalRow, Nothing)
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)

                txtHouseNo.Text = dr("PlaceNo")
                txtHouseSIze.Text = dr("HSize")
                txtHouseUsername.Text = dr("OwnerName")
                txtHousePhone.Text = dr("OwnerPhone")
                txtHouseStyle.Text = dr("HStyle")
                txtCarNo.Text = dr("CarNo")
                If dr("HJFDate") IsNot DBNull.Value Then txtHouseJFDate.Text = dr("HJFDate") Else txtHouseJFDate.Text = String.Empty

                txtHouseLife.Text = dr("HLife")
                cmbHouseFeeRatio.SelectedValue = dr("HFeeRatio")
                ' The stored integer is used directly as the combo index.
                cmbHouseIsRent.SelectedIndex = dr("HRentState")
                dr = Nothing
                ' Called after txtCarNo is filled, because the owner lookup reads that box.
                RefreshCarInfo()
            End If
            Application.DoEvents()
            btnSaveHouse.Enabled = CanDB
            btnAdd.Enabled = False
        End If

    End Sub
    Private Sub RefreshCarInfo()
        ' A match fills the car fields and sets CurrentOwnerID; no match clears the fields and
        ' resets the ID to 0.
        Dim co As Solledex.DBData.Owner = DBStore.GetOneOwnerEntityByCarNo(txtCarNo.Text.Trim)
        If Not IsNothing(co) Then
            With co
                txtCarColor.Text = .CarColor
                txtCarStyle.Text = Para.GetCarStyleNameByStyleID(.CarStyle)
                txtCarUserName.Text = .UserName
                txtCarUserPhone.Text = .PersonalPhone
                txtCarUserEmail.Text = .Email
                CurrentOwnerID = .ID
            End With
        Else
            txtCarColor.Text = String.Empty
            txtCarStyle.Text = String.Empty
            txtCarUserName.Text = String.Empty
            txtCarUserPhone.Text = String.Empty
            txtCarUserEmail.Text = String.Empty

            CurrentOwnerID = 0
        End If
    End Sub
    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim ip As Pool.InputBox = New Pool.InputBox(String.Empty, btnAdd.Text, "请输入车位号")
            If ip.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim PlaceNo As String = ip.Value.Trim

                If String.IsNullOrEmpty(PlaceNo) Then
                    Exit Sub
                End If

                ' The duplicate check runs before the tree is touched, so a repeated number adds
                ' no node.
                If DBStore.IsExistCarPlaceNo(PlaceNo) Then
                    MessageBox.Show(PlaceNo & " 已存在")
                    Exit Sub
                End If

                Dim csp As String = DepCtr.GetSelectedDepartmentString()
                ' Thrown into the Catch below and shown as a message.
                If String.IsNullOrEmpty(csp) Then Throw New ArgumentNullException()
                csp = csp & "\" & PlaceNo
                ' The returned Did becomes CarPlace.Department, and selecting this node later
                ' loads the row by the same Did.
                Dim Did As String = DepCtr.AddChild(PlaceNo, Para.DepartmentLevel.Level1)

                Dim CarPlace As New DBData.CarPlace
                CarPlace.PlaceNo = PlaceNo
                CarPlace.Department = Did

                DBStore.AddCarPlace(CarPlace)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnSaveHouse_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveHouse.Click
        If Not Pool.Verify.IsNotEmptyInTextBox(txtHouseNo) Then Exit Sub
        ' The size must be numeric between 1 and 65535.
        If Not Pool.Verify.IsNumericInRangeInTextBoxAndNotEmpty(txtHouseSIze, 1, 65535) Then Exit Sub
        If cmbHouseFeeRatio.SelectedIndex < 0 Then MessageBox.Show("请选择费率") : cmbHouseFeeRatio.Focus() : Exit Sub

        Try
            Dim hs As New DBData.CarPlace
            With hs
                .Department = CurrentDid
                .PlaceNo = txtHouseNo.Text.Trim
                .HouseSize = txtHouseSIze.Text.Trim
                .OwnerName = txtHouseUsername.Text.Trim
                .OwnerPhone = txtHousePhone.Text.Trim
                .HouseStyle = txtHouseStyle.Text.Trim
                ' JFDate is set only when text is present, otherwise the property keeps its
                ' default.
                If Not String.IsNullOrEmpty(txtHouseJFDate.Text.Trim) Then .JFDate = txtHouseJFDate.Text.Trim
                .HouseLife = txtHouseLife.Text.Trim
                .FeeRatio = cmbHouseFeeRatio.SelectedValue
                .RentState = cmbHouseIsRent.SelectedIndex
                .CarNo = txtCarNo.Text.Trim
            End With
            ' The car number is optional, but when it is given it must belong to a car already in
            ' the owner records.
            If Not String.IsNullOrEmpty(hs.CarNo) Then
                If Not DBStore.IsOwnerCarNoInUsing(hs.CarNo) Then
                    MessageBox.Show("无法在车辆信息中找到该车牌号的车辆")
                    txtCarNo.Focus()
                    txtCarNo.SelectAll()
                    Exit Sub
                End If
            End If
            ' Resolves the owner again from the current car number, which may have been typed or
            ' picked after loading, so the ID that is saved matches it.
            RefreshCarInfo()
            DBStore.UpdateCarPlace(hs, CurrentOwnerID)

            MessageBox.Show("保存成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ClearHouse()
        txtHouseNo.Text = String.Empty
        txtHouseSIze.Text = String.Empty
        txtHouseUsername.Text = String.Empty
        txtHousePhone.Text = String.Empty
        txtHouseStyle.Text = String.Empty
        txtHouseLife.Text = String.Empty
        txtCarNo.Text = String.Empty
        txtCarColor.Text = String.Empty
        txtCarStyle.Text = String.Empty
        txtCarUserName.Text = String.Empty
        txtCarUserPhone.Text = String.Empty
        txtCarUserEmail.Text = String.Empty

        txtCardNo.Text = String.Empty

        cmbHouseFeeRatio.SelectedIndex = -1
        cmbHouseIsRent.SelectedIndex = -1
    End Sub
    Public Sub SetRight(Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read access the tree, the top panel and the tabs are all disabled.
        If Not Acc.Read Then
            pnlLeft.Enabled = False
            pnlTop.Enabled = False
            TabControl1.Enabled = False
        Else
            ' All three statements after Then belong to this single-line If.
            If Not Acc.WriteDatabase Then btnAdd.Enabled = False : btnSaveHouse.Enabled = False : CanDB = False
            If Not Acc.OperateTerminal Then CanTerminal = False

        End If
    End Sub
    Private Sub btnReadCardNo_Click(sender As System.Object, e As System.EventArgs) Handles btnReadCardNo.Click
        Dim CardNo, ErrorInf As String
        CardNo = String.Empty : ErrorInf = String.Empty
        ' ReadCardNo fills CardNo or ErrorInf through its arguments.
        If Not Pool.MifareCenter.ReadCardNo(CardNo, ErrorInf) Then MessageBox.Show(ErrorInf) : Exit Sub
        txtCardNo.Text = CardNo
    End Sub
    Private Sub btnFindCar_Click(sender As System.Object, e As System.EventArgs) Handles btnFindCar.Click
        Try
            Dim frm As New frmFindOwner(Para.TypeOfPerson.CompanyCar)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtCarNo.Text = frm.SelectedCarNo
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnFeilv_Click(sender As System.Object, e As System.EventArgs) Handles btnFeilv.Click
        Dim f As frm_Ratio = New frm_Ratio()
        f.ShowDialog()

        ' The current choice is kept before rebinding, since the ratio dialog may have changed the
        ' table, and is restored afterwards.
        Dim fr As Object = cmbHouseFeeRatio.SelectedValue
        Dim dt As DataTable = DBStore.LoadFeeRatioCar()
        cmbHouseFeeRatio.DisplayMember = "Note"
        cmbHouseFeeRatio.ValueMember = "FID"
        cmbHouseFeeRatio.DataSource = dt
        If fr Is Nothing Then cmbHouseFeeRatio.SelectedIndex = -1 Else cmbHouseFeeRatio.SelectedValue = fr
    End Sub

    Private Sub btn_inputCW_Click(sender As Object, e As EventArgs) Handles btn_inputCW.Click
        Dim f As frm_InputExcel = New frm_InputExcel
        f.Tag = 2
        f.ShowDialog()
        ' The tree is reloaded after the dialog closes so that it reflects whatever the dialog
        ' changed.
        DepCtr.LoadData()
    End Sub
End Class
