''' <summary>
''' Maintains four sets of fee rates (house, company, temporary car and fixed car), each on its own
''' tab with a grid, a set of editor text boxes and add, modify and delete buttons. Every tab
''' follows the same cycle. DBStore loads the rows into the grid, and selecting a row copies its
''' cells into the editor. A save validates the editor through Pool.Verify, builds a DBData record
''' and checks in DBStore whether the ID exists before adding or updating, then clears the editor
''' and reloads the grid. Deletes remove every selected row by its ID cell and reload, and SetRight,
''' from Pool.IForm, disables the tabs or buttons according to the given access rights.
''' </summary>
Public Class frm_Ratio
    Implements Pool.IForm
    Private IsAddHouse As Boolean = True
    Private IsAddCompany As Boolean = True
    Public Sub New()
        InitializeComponent()
        ' Turning off auto-generation keeps only the designer's columns, whose names (HouseID,
        ' CompanyNames, CarCountUnit and so on) are what the SelectionChanged and delete handlers
        ' use to look cells up.
        dgvHouse.AutoGenerateColumns = False
        dgvCompany.AutoGenerateColumns = False
        dgvTempCar.AutoGenerateColumns = False
        dgvCar.AutoGenerateColumns = False
        ' Both combos start at index 0, so a fixed-car rate saved before any row is picked stores
        ' 0, not -1, for CarType and CountUnit.
        cmbCarType.SelectedIndex = 0
        cmbUnitCar.SelectedIndex = 0
    End Sub
    Private Sub frm_Ratio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the house grid loads before the form is shown; Show plus DoEvents lets the window
        ' paint with that grid before the other three loads run. Any exception here stops the
        ' remaining loads, leaving later grids empty, and is shown as a plain message.
        Try
            LoadFeeHouse()
            Me.Show()
            Application.DoEvents()
            LoadFeeCompany()
            LoadFeeTempCar()
            LoadFeeCar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#Region "住宅"
    ''' <summary>
    ''' Rebinding replaces the grid's whole data source with a fresh DBStore result; every save and
    ''' delete on this tab calls it to show the change.
    ''' </summary>
    Private Sub LoadFeeHouse()
        dgvHouse.DataSource = DBStore.LoadFeeRatioHouse
    End Sub
    ''' <summary>
    ''' IsAdd picks the mode: True inserts and requires the ID to be new, False updates and requires
    ''' the ID to exist. Each failing Verify check or existence check returns before DBStore is
    ''' written, leaving the editor as typed.
    ''' </summary>
    Private Sub SaveFeeHouse(ByVal IsAdd As Boolean)
        If Pool.Verify.IsNumericAndNotEmpty(txtIDHourse) = False Then Exit Sub
        If Pool.Verify.IsNotEmptyInTextBox(txtNameHouse) = False Then Exit Sub
        If Pool.Verify.IsNumericAndNotEmpty(txtFeeHouse) = False Then Exit Sub
        Try
            Dim Fee As New DBData.FeeRatio
            With Fee
                .FeeID = txtIDHourse.Text.Trim
                .FeeName = txtNameHouse.Text.Trim
                ' The fee is rounded to two decimals with .NET's default banker's rounding, so
                ' 12.345 becomes 12.34 and 12.355 becomes 12.36.
                .FeeValue = Math.Round(CDec(txtFeeHouse.Text.Trim), 2)
                ' The note is the name, a space, the rounded fee and the per-square-metre unit
                ' text, so name A with fee 12.345 gives "A 12.34元/㎡".
                .Note = .FeeName & Chr(32) & .FeeValue & "元/㎡"
            End With
            If IsAdd Then
                If DBStore.IsExistFeeRatioHouse(Fee.FeeID) Then
                    MessageBox.Show("编号已存在", TabHouse.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDHourse.SelectAll()
                    txtIDHourse.Focus()
                    Exit Sub
                End If
                DBStore.AddFeeRatioHouse(Fee)
            Else
                If DBStore.IsExistFeeRatioHouse(Fee.FeeID) = False Then
                    MessageBox.Show("编号不存在", TabHouse.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDHourse.SelectAll()
                    txtIDHourse.Focus()
                    Exit Sub
                End If
                DBStore.UpdateFeeRatioHouse(Fee)
            End If
            ' On success the editor is emptied and the grid rebound so it shows the stored row.
            ClearHouse()
            LoadFeeHouse()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnAddHouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddHouse.Click
        SaveFeeHouse(True)
    End Sub
    Private Sub btnModifyHouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyHouse.Click
        SaveFeeHouse(False)
    End Sub

    ''' <summary>
    ''' Both the selection check and the Yes/No confirmation run before any delete; any answer but
    ''' Yes exits without touching DBStore.
    ''' </summary>
    Private Sub btnDeleteHouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteHouse.Click
        If Pool.Verify.IsRowsSelected(dgvHouse) = False Then Exit Sub
        If MessageBox.Show("确定删除选定的记录?", TabHouse.Text, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            ' Rows are deleted one at a time by their HouseID cell; if one delete throws, the
            ' earlier ones stay deleted and the grid is not reloaded.
            For Each vRow As DataGridViewRow In dgvHouse.SelectedRows
                DBStore.DeleteFeeRatioHouse(vRow.Cells("HouseID").Value)
            Next
            ' Clearing after the reload leaves the editor empty even if rebinding selected a row.
            LoadFeeHouse()
            ClearHouse()
        Catch ex As Exception
            MessageBox.Show(ex.Message, TabHouse.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ClearHouse()
        txtIDHourse.Text = String.Empty
        txtNameHouse.Text = String.Empty
        txtFeeHouse.Text = String.Empty
        txtIDHourse.Enabled = True
        txtIDHourse.Focus()
    End Sub

    Private Sub dgvHouse_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHouse.SelectionChanged
        ' With no selected row the editor is cleared; otherwise only the first selected row fills
        ' it, so with several rows selected the editor shows just one of them.
        If dgvHouse.SelectedRows.Count = 0 Then ClearHouse() : Exit Sub
        With dgvHouse.SelectedRows(0)
            ' Cell values are converted to text implicitly when assigned to the text boxes.
            txtIDHourse.Text = .Cells("HouseID").Value
            txtNameHouse.Text = .Cells("HouseName").Value
            txtFeeHouse.Text = .Cells("HouseFee").Value
        End With
    End Sub
#End Region
#Region "商铺"
    ''' <summary>
    ''' Same rebinding as the house tab, against the company rate table.
    ''' </summary>
    Private Sub LoadFeeCompany()
        dgvCompany.DataSource = DBStore.LoadFeeRatioCompany
    End Sub
    ''' <summary>
    ''' Same add/modify cycle and checks as SaveFeeHouse, applied to the company editor and
    ''' DBStore's company rate methods.
    ''' </summary>
    Private Sub SaveFeeCompany(ByVal IsAdd As Boolean)
        If Pool.Verify.IsNumericAndNotEmpty(txtIDCompany) = False Then Exit Sub
        If Pool.Verify.IsNotEmptyInTextBox(txtNameCompany) = False Then Exit Sub
        If Pool.Verify.IsNumericAndNotEmpty(txtFeeCompany) = False Then Exit Sub
        Try
            Dim Fee As New DBData.FeeRatio
            With Fee
                .FeeID = txtIDCompany.Text.Trim
                .FeeName = txtNameCompany.Text.Trim
                .FeeValue = Math.Round(CDec(txtFeeCompany.Text.Trim), 2)
                .Note = .FeeName & Chr(32) & .FeeValue & "元/㎡"
            End With
            If IsAdd Then
                If DBStore.IsExistFeeRatioCompany(Fee.FeeID) Then
                    MessageBox.Show("编号已存在", TabCompany.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDCompany.SelectAll()
                    txtIDCompany.Focus()
                    Exit Sub
                End If
                DBStore.AddFeeRatioCompany(Fee)
            Else
                If DBStore.IsExistFeeRatioCompany(Fee.FeeID) = False Then
                    MessageBox.Show("编号不存在", TabCompany.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDCompany.SelectAll()
                    txtIDCompany.Focus()
                    Exit Sub
                End If
                DBStore.UpdateFeeRatioCompany(Fee)
            End If
            ClearCompany()
            LoadFeeCompany()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnAddCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCompany.Click
        SaveFeeCompany(True)
    End Sub

    Private Sub btnModifyCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyCompany.Click
        SaveFeeCompany(False)
    End Sub

    Private Sub btnDeleteCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCompany.Click
        If Pool.Verify.IsRowsSelected(dgvCompany) = False Then Exit Sub
        If MessageBox.Show("确定删除选定的记录?", TabHouse.Text, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            ' Each selected row is deleted by its CompanyID cell; an exception part-way leaves the
            ' earlier deletions in place and skips the reload.
            For Each vRow As DataGridViewRow In dgvCompany.SelectedRows
                DBStore.DeleteFeeRatioCompany(vRow.Cells("CompanyID").Value)
            Next
            LoadFeeCompany()
            ClearCompany()
        Catch ex As Exception
            MessageBox.Show(ex.Message, TabHouse.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ClearCompany()
        txtIDCompany.Text = String.Empty
        txtNameCompany.Text = String.Empty
        txtFeeCompany.Text = String.Empty
        txtIDCompany.Enabled = True
        txtIDCompany.Focus()
    End Sub

    Private Sub dgvCompany_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCompany.SelectionChanged
        ' An empty selection clears the editor; otherwise the first selected row's ID, name and
        ' fee cells fill it.
        If dgvCompany.SelectedRows.Count = 0 Then ClearCompany() : Exit Sub
        With dgvCompany.SelectedRows(0)
            txtIDCompany.Text = .Cells("CompanyID").Value
            txtNameCompany.Text = .Cells("CompanyNames").Value
            txtFeeCompany.Text = .Cells("CompanyFee").Value
        End With
    End Sub

#End Region
#Region "临时车辆"
    Private Sub LoadFeeTempCar()
        dgvTempCar.DataSource = DBStore.LoadFeeRatioTempCar
    End Sub
    ''' <summary>
    ''' Besides ID, name and fee, a temporary-car rate needs a start and an end value, each a whole
    ''' number from 0 to 65535 (UInt16.MaxValue). The two are checked separately, so nothing here
    ''' requires the start to be below the end.
    ''' </summary>
    Private Sub SaveTempCar(ByVal IsAdd As Boolean)
        If Pool.Verify.IsNumericAndNotEmpty(txtIDTempCar) = False Then Exit Sub
        If Pool.Verify.IsNotEmptyInTextBox(txtNameTempCar) = False Then Exit Sub
        If Pool.Verify.IsPureNumberInRangeAndNotEmpty(txtStartTimeTempCar, 0, UInt16.MaxValue) = False Then Exit Sub
        If Pool.Verify.IsPureNumberInRangeAndNotEmpty(txtEndTimeTempCar, 0, UInt16.MaxValue) = False Then Exit Sub
        If Pool.Verify.IsNumericAndNotEmpty(txtFeeTempCar) = False Then Exit Sub
        Try
            Dim Fee As New DBData.FeeRatioTempCar
            With Fee
                .FeeID = txtIDTempCar.Text.Trim
                .FeeName = txtNameTempCar.Text.Trim
                .FeeValue = Math.Round(CDec(txtFeeTempCar.Text.Trim), 2)
                ' Start and end are stored as typed, without the Trim applied to the ID, name and
                ' fee.
                .StartTime = txtStartTimeTempCar.Text
                .EndTime = txtEndTimeTempCar.Text
            End With
            If IsAdd Then
                If DBStore.IsExistFeeRatioTempCar(Fee.FeeID) Then
                    MessageBox.Show("编号已存在", TabTempCar.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDTempCar.SelectAll()
                    txtIDTempCar.Focus()
                    Exit Sub
                End If
                DBStore.AddFeeRatioTempCar(Fee)
            Else
                If DBStore.IsExistFeeRatioTempCar(Fee.FeeID) = False Then
                    MessageBox.Show("编号不存在", TabTempCar.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDTempCar.SelectAll()
                    txtIDTempCar.Focus()
                    Exit Sub
                End If
                DBStore.UpdateFeeRatioTempCar(Fee)
            End If
            ClearTempCar()
            LoadFeeTempCar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAddTempCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTempCar.Click
        SaveTempCar(True)
    End Sub

    Private Sub btnModifyTempCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyTempCar.Click
        SaveTempCar(False)
    End Sub

    Private Sub btnDeleteTempCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTempCar.Click
        If Pool.Verify.IsRowsSelected(dgvTempCar) = False Then Exit Sub
        If MessageBox.Show("确定删除选定的记录?", TabTempCar.Text, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            ' Each selected row is deleted by its TempCarID cell; the grid is reloaded and the
            ' editor cleared only if every delete succeeds.
            For Each vRow As DataGridViewRow In dgvTempCar.SelectedRows
                DBStore.DeleteFeeRatioTempCar(vRow.Cells("TempCarID").Value)
            Next
            LoadFeeTempCar()
            ClearTempCar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, TabHouse.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ClearTempCar()
        txtIDTempCar.Text = String.Empty
        txtNameTempCar.Text = String.Empty
        txtFeeTempCar.Text = String.Empty
        txtStartTimeTempCar.Text = String.Empty
        txtEndTimeTempCar.Text = String.Empty
        txtIDTempCar.Focus()
    End Sub
    Private Sub dgvTempCar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvTempCar.SelectionChanged
        ' Selecting a row copies all five cells, including the start and end values, into the
        ' editor.
        If dgvTempCar.SelectedRows.Count = 0 Then ClearTempCar() : Exit Sub
        With dgvTempCar.SelectedRows(0)
            txtIDTempCar.Text = .Cells("TempCarID").Value
            txtNameTempCar.Text = .Cells("TempCarName").Value
            txtFeeTempCar.Text = .Cells("TempCarFee").Value
            txtStartTimeTempCar.Text = .Cells("TempCarStartTime").Value
            txtEndTimeTempCar.Text = .Cells("TempCarEndTime").Value
        End With
    End Sub
#End Region
#Region "固定车辆"
    '车辆
    Private Sub LoadFeeCar()
        ' Same rebinding as the other tabs, against the fixed-car rate table.
        dgvCar.DataSource = DBStore.LoadFeeRatioCar
    End Sub
    ''' <summary>
    ''' A fixed-car rate adds a count from 1 to 255 (Byte.MaxValue) and two combo choices to the
    ''' usual ID, name and fee; the same add/modify existence rules apply.
    ''' </summary>
    Private Sub SaveCar(ByVal IsAdd As Boolean)
        If Pool.Verify.IsNumericAndNotEmpty(txtIDCar) = False Then Exit Sub
        If Pool.Verify.IsNotEmptyInTextBox(txtNameCar) = False Then Exit Sub
        If Pool.Verify.IsPureNumberInRangeAndNotEmpty(txtNumberCar, 1, Byte.MaxValue) = False Then Exit Sub
        If Pool.Verify.IsNumericAndNotEmpty(txtFeeCar) = False Then Exit Sub

        Try
            Dim Fee As New DBData.FeeRatioCar
            With Fee
                .FeeID = txtIDCar.Text.Trim
                .FeeName = txtNameCar.Text.Trim
                .FeeValue = Math.Round(CDec(txtFeeCar.Text.Trim), 2)
                .CountNumber = Me.txtNumberCar.Text
                ' CarType and CountUnit are stored as combo positions, not texts. Reordering or
                ' inserting combo items therefore changes what existing rows mean when
                ' SelectionChanged sets SelectedIndex back from them.
                .CarType = Me.cmbCarType.SelectedIndex
                .CountUnit = Me.cmbUnitCar.SelectedIndex
                ' The note uses the combo's visible unit text, so name B, count 3, fee 50 and a
                ' unit text U give "B 每3U应缴50元".
                .Note = .FeeName & " 每" & .CountNumber & cmbUnitCar.Text & "应缴" & CStr(.FeeValue) & "元"
            End With
            If IsAdd Then
                If DBStore.IsExistFeeRatioCar(Fee.FeeID) Then
                    MessageBox.Show("编号已存在", TabCar.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDCar.SelectAll()
                    txtIDCar.Focus()
                    Exit Sub
                End If
                DBStore.AddFeeRatioCar(Fee)
            Else
                If DBStore.IsExistFeeRatioCar(Fee.FeeID) = False Then
                    MessageBox.Show("编号不存在", TabCar.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtIDCar.SelectAll()
                    txtIDCar.Focus()
                    Exit Sub
                End If
                DBStore.UpdateFeeRatioCar(Fee)
            End If
            ClearCar()
            LoadFeeCar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAddCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCar.Click
        SaveCar(True)
    End Sub

    Private Sub btnModifyCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyCar.Click
        SaveCar(False)
    End Sub

    Private Sub btnDeleteCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCar.Click
        If Pool.Verify.IsRowsSelected(dgvCar) = False Then Exit Sub
        If MessageBox.Show("确定删除选定的记录?", TabCar.Text, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            ' Rows are deleted by their CarID cell; the grid is reloaded and the editor cleared
            ' only when every delete succeeds.
            For Each vRow As DataGridViewRow In dgvCar.SelectedRows
                DBStore.DeleteFeeRatioCar(vRow.Cells("CarID").Value)
            Next
            LoadFeeCar()
            ClearCar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, TabHouse.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ClearCar()
        txtIDCar.Text = String.Empty
        txtNameCar.Text = String.Empty
        txtFeeCar.Text = String.Empty
        txtNumberCar.Text = String.Empty
        ' The car type and unit combos are not reset here, so they keep their last choice for the
        ' next entry.
        txtIDCar.Focus()
    End Sub

    Private Sub dgvCar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCar.SelectionChanged
        ' Besides the text boxes, the stored indices reposition both combos. A stored index
        ' outside a combo's item range throws when it is assigned to SelectedIndex.
        If dgvCar.SelectedRows.Count = 0 Then ClearCar() : Exit Sub
        With dgvCar.SelectedRows(0)
            txtIDCar.Text = .Cells("CarID").Value
            txtNameCar.Text = .Cells("CarName").Value
            txtFeeCar.Text = .Cells("CarFee").Value
            txtNumberCar.Text = .Cells("CarCountNumber").Value
            cmbUnitCar.SelectedIndex = .Cells("CarCountUnit").Value
            cmbCarType.SelectedIndex = .Cells("CarType").Value
        End With
    End Sub
#End Region
    ''' <summary>
    ''' Read and WriteDatabase are checked independently. Without Read the whole tab control is
    ''' disabled, and without WriteDatabase every add, modify and delete button on all four tabs is
    ''' disabled, while the grids stay browsable if Read is granted. Nothing here re-enables a
    ''' control, so a later call with wider rights does not undo an earlier one.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Acc.Read = False Then Me.TabControl1.Enabled = False
        If Acc.WriteDatabase = False Then
            btnAddCar.Enabled = False
            btnAddCompany.Enabled = False
            btnAddHouse.Enabled = False
            btnAddTempCar.Enabled = False
            btnModifyCar.Enabled = False
            btnModifyCompany.Enabled = False
            btnModifyHouse.Enabled = False
            btnModifyTempCar.Enabled = False


            btnDeleteCar.Enabled = False
            btnDeleteCompany.Enabled = False
            btnDeleteHouse.Enabled = False
            btnDeleteTempCar.Enabled = False
        End If
    End Sub

End Class
