Imports Pool
Imports CloudServer.Common

Public Class frm_Devices
    Private DepCtr As DepartmentTreeControl = Nothing
    ''' <summary>
    ''' CurrentDep is the department string used as a LIKE prefix when listing devices, and
    ''' CurrentDid is the id stored in Devices.Department on insert. Both stay empty until the tree
    ''' raises its first selection.
    ''' </summary>
    Private CurrentDep As String = String.Empty, CurrentDid As String = String.Empty
    Public Sub New()

        MyBase.New()
        InitializeComponent()

        ' The tree is built for device departments and made editable. Its AfterSelect is the only
        ' thing that updates CurrentDep and CurrentDid and reloads the grid.
        DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Device, True)

        With DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
        End With
        AddHandler DepCtr.AfterSelect, AddressOf TreeView1_AfterSelect

        Me.pnlLeft.Controls.Add(DepCtr)

        ' With auto-generation off, only columns defined on the grid exist. The code reads cells
        ' by the names DeviceNO, ID, DepartmentEx and the other device fields, so each of those
        ' must be a column.
        Me.dgvOwner.AutoGenerateColumns = False

    End Sub
    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlStr(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function
    Private Sub frm_Devices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Application.DoEvents()

        DepCtr.LoadData()

        ' When Tag equals 801 the form edits devices: the top panel and Add/Edit/Delete stay, and
        ' the maintenance grid is hidden. Otherwise it is a maintenance view: the edit controls
        ' are hidden, btn_WB and btn_WBDelete move into the buttons' place, and the maintenance
        ' grid docks 200 pixels high below the device grid. The pnlTop visibility set here later
        ' decides what a row selection does.
        If Me.Tag = 801 Then
            Me.btn_WB.Visible = False
            Me.btn_WBDelete.Visible = False
            Me.dgvOwnerWB.Visible = False
            Me.dgvOwner.Dock = DockStyle.Fill
        Else
            Me.btnAdd.Visible = False
            Me.btnEdit.Visible = False
            Me.btnDelete.Visible = False
            Me.btn_WB.Left = Me.btnAdd.Left
            Me.btn_WBDelete.Left = Me.btnAdd.Left + 106
            Me.pnlTop.Visible = False

            Me.dgvOwner.Dock = DockStyle.Fill
            Me.dgvOwnerWB.Height = 200
            Me.dgvOwnerWB.Dock = DockStyle.Bottom
        End If
    End Sub
    Private Sub TreeView1_AfterSelect(ByVal Node As TreeNode)

        ' With no node selected, both values become a fresh GUID, so the department prefix filter
        ' matches only department strings starting with that GUID.
        If IsNothing(Node) Then
            CurrentDep = Guid.NewGuid().ToString()
            CurrentDid = CurrentDep
        Else
            CurrentDep = DepCtr.GetSelectedDepartmentString()
            CurrentDid = DepCtr.GetSelectedDid()
        End If

        Application.DoEvents()

        LoadDevices()
    End Sub
    ''' <summary>
    ''' Lists devices whose department id belongs to any Flag=2 department whose name starts with
    ''' CurrentDep. A prefix "Shop" matches both "Shop" and "Shop2". DepartmentEx adds the name of
    ''' each device's own department for display.
    ''' </summary>
    Private Sub LoadDevices()
        Try
            Dim CmdString As String = String.Empty
            CmdString = "select Devices.*,(select top 1 Department from Departmenthouse where Flag=2 and Did =Devices.Department) as DepartmentEx from Devices where Devices.Department IN(select Did from Departmenthouse where Flag=2 and Department like '" & SqlStr(CurrentDep) & "%')"
            If chb_wei.Checked Then

                ' Overdue filter: the reference date is the newest DevicesWB.DeviceDate for the
                ' device, or its adddate if it has none. A device is listed when the days since
                ' that date exceed DeviceCleanDay, with NULL counted as 0. For example, last
                ' maintenance 10 days ago with DeviceCleanDay 7 gives 10 > 7, so it is listed; at
                ' 5 days it is not.
                CmdString = "select Devices.*,(select top 1 Department from Departmenthouse where Flag=2 and Did =Devices.Department) as DepartmentEx from Devices left join (select DeviceID,MAX(DeviceDate) as DeviceDate from DevicesWB group by DeviceID) wb on Devices.ID=wb.DeviceID where Devices.Department IN(select Did from Departmenthouse where Flag=2 and Department like '" & SqlStr(CurrentDep) & "%')  and DATEDIFF(DAY,ISNULL(wb.deviceDate,Devices.adddate),GETDATE())>ISNULL(Devices.DeviceCleanDay,0)"
            End If
            Dim Ds As DataTable = DBCommon.GetDatatable(CmdString)
            Me.dgvOwner.DataSource = Ds
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' The style and factory lists are rebuilt on every reload from the distinct values already
        ' in Devices, so a value typed into Add or Edit appears in the list afterwards.
        Dim Ds2 As DataTable = DBCommon.GetDatatable("select DeviceStyle from Devices group by DeviceStyle")

        Me.cbxDeviceStyle.DisplayMember = "DeviceStyle"
        Me.cbxDeviceStyle.ValueMember = "DeviceStyle"
        Me.cbxDeviceStyle.DataSource = Ds2

        Dim Ds3 As DataTable = DBCommon.GetDatatable("select DeviceFactory from Devices group by DeviceFactory")

        Me.cbxDeviceFactory.DisplayMember = "DeviceFactory"
        Me.cbxDeviceFactory.ValueMember = "DeviceFactory"
        Me.cbxDeviceFactory.DataSource = Ds3

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Number and name are required; every other field may be blank.
        If String.IsNullOrEmpty(Me.edtDeviceNO.Text) OrElse String.IsNullOrEmpty(Me.edtDeviceName.Text) Then
            MsgBox("请输入物品编号和名称")
            Me.edtDeviceName.Focus()
            Return
        End If

        Dim CmdString As String = Nothing
        ' The query returns one row exactly when some device already uses this number.
        CmdString = "select top 1 1 from Devices where DeviceNO='" & SqlStr(Me.edtDeviceNO.Text) & "'"

        Dim Ds As DataTable = Pool.DBCommon.GetDatatable(CmdString)
        If Ds.Rows.Count > 0 Then
            MsgBox("物品编号已存在")
            Me.edtDeviceNO.Focus()
            Return
        End If


        ' The new device goes into the department last picked in the tree. Blank money, count,
        ' clean-day and SMS fields become 0. All values, numeric ones included, are sent as quoted
        ' literals. adddate comes from the server clock and Operator from the current user.
        CmdString = "insert into Devices(Department,DeviceNO,DeviceName,DeviceMoney,DeviceStyle,DevicePos,DeviceCount,DeviceFactory,DeviceFactoryLinker,DeviceMan,DeviceManTel,DeviceClean,DeviceCleanLinker,DeviceCleanTel,DeviceCleanDay,	DeviceText,DeviceSms,adddate,Operator) values ('" & SqlStr(CurrentDid) & "','" & SqlStr(Me.edtDeviceNO.Text) & "','" & SqlStr(Me.edtDeviceName.Text) & "','" & IIf(String.IsNullOrEmpty(Me.edtDeviceMoney.Text), 0, SqlStr(Me.edtDeviceMoney.Text)) & "','" & SqlStr(Me.cbxDeviceStyle.Text) & "','" & SqlStr(Me.edtDevicePos.Text) & "','" & IIf(String.IsNullOrEmpty(Me.edtDeviceCount.Text), 0, SqlStr(Me.edtDeviceCount.Text)) & "','" & SqlStr(Me.cbxDeviceFactory.Text) & "','" & SqlStr(Me.edtDeviceFactoryLinker.Text) & "','" & SqlStr(Me.edtDeviceMan.Text) & "','" & SqlStr(Me.edtDeviceManTel.Text) & "','" & SqlStr(Me.edtDeviceClean.Text) & "','" & SqlStr(Me.edtDeviceCleanLinker.Text) & "','" & SqlStr(Me.edtDeviceCleanTel.Text) & "','" & IIf(String.IsNullOrEmpty(Me.edtDeviceCleanDay.Text), 0, SqlStr(Me.edtDeviceCleanDay.Text)) & "','" & SqlStr(Me.edtDeviceText.Text) & "','" & IIf(String.IsNullOrEmpty(Me.edtDeviceSms.Text), 0, SqlStr(Me.edtDeviceSms.Text)) & "',getdate(),'" & SqlStr(Pool.Func.UserName) & "')"
        ' The success message appears only when exactly one row was inserted; the grid reloads
        ' either way.
        If 1 = DBCommon.ExecuteNonQuery(CmdString) Then
            MsgBox("新增成功")
        End If

        LoadDevices()
    End Sub
    ''' <summary>
    ''' Blanks every edit field, including the text of the two combo boxes.
    ''' </summary>
    Private Sub ClearEdit()
        Me.edtDeviceNO.Text = ""
        Me.edtDeviceName.Text = ""
        Me.edtDeviceMoney.Text = ""
        Me.cbxDeviceStyle.Text = ""
        Me.edtDevicePos.Text = ""
        Me.edtDeviceCount.Text = ""
        Me.cbxDeviceFactory.Text = ""
        Me.edtDeviceFactoryLinker.Text = ""
        Me.edtDeviceMan.Text = ""
        Me.edtDeviceManTel.Text = ""
        Me.edtDeviceClean.Text = ""
        Me.edtDeviceCleanLinker.Text = ""
        Me.edtDeviceCleanTel.Text = ""
        Me.edtDeviceCleanDay.Text = ""
        Me.edtDeviceText.Text = ""
        Me.edtDeviceSms.Text = ""
    End Sub

    Private Sub dgvOwner_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvOwner.SelectionChanged
        ' An empty selection, for example after the grid is reloaded with no rows, clears the edit
        ' fields.
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            ClearEdit()
            Return
        End If
        ' In the editing layout a selection copies the row into the fields. In the maintenance
        ' layout it loads that device's maintenance records instead.
        If Me.pnlTop.Visible = True Then
            With Me.dgvOwner.SelectedRows(0)
                Me.edtDeviceNO.Text = .Cells("DeviceNO").Value
                Me.edtDeviceName.Text = .Cells("DeviceName").Value
                Me.edtDeviceMoney.Text = .Cells("DeviceMoney").Value
                Me.cbxDeviceStyle.Text = .Cells("DeviceStyle").Value
                Me.edtDevicePos.Text = .Cells("DevicePos").Value
                Me.edtDeviceCount.Text = .Cells("DeviceCount").Value
                Me.cbxDeviceFactory.Text = .Cells("DeviceFactory").Value
                Me.edtDeviceFactoryLinker.Text = .Cells("DeviceFactoryLinker").Value
                Me.edtDeviceMan.Text = .Cells("DeviceMan").Value
                Me.edtDeviceManTel.Text = .Cells("DeviceManTel").Value
                Me.edtDeviceClean.Text = .Cells("DeviceClean").Value
                Me.edtDeviceCleanLinker.Text = .Cells("DeviceCleanLinker").Value
                Me.edtDeviceCleanTel.Text = .Cells("DeviceCleanTel").Value
                Me.edtDeviceCleanDay.Text = .Cells("DeviceCleanDay").Value
                Me.edtDeviceText.Text = .Cells("DeviceText").Value
                Me.edtDeviceSms.Text = .Cells("DeviceSms").Value
            End With
        Else
            LoadDevicesWb()
        End If
    End Sub
    ''' <summary>
    ''' Reads the ID of the first selected device row, so callers reach it only while dgvOwner has a
    ''' selection. Any error is shown in a message box and the old records stay in the grid.
    ''' </summary>
    Private Sub LoadDevicesWb()
        Try
            Dim CmdString As String = String.Empty
            CmdString = "select ID,DeviceDate,DeviceAddr,DeviceBaoyang,DeviceResult,DeviceBug,DeviceProject,DeviceFactory,DeviceText,adddate,Operator from DevicesWB where DeviceID='" & Me.dgvOwner.SelectedRows(0).Cells("ID").Value & "'"
            Dim Ds As DataTable = DBCommon.GetDatatable(CmdString)
            Me.dgvOwnerWB.DataSource = Ds
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            MsgBox("没有选择物品设施")
            Return
        End If

        Dim CmdString As String = Nothing
        ' The duplicate check runs only when the number was changed, so a device keeping its own
        ' number does not collide with itself.
        If Me.dgvOwner.SelectedRows(0).Cells("DeviceNO").Value <> Me.edtDeviceNO.Text Then
            CmdString = "select top 1 1 from Devices where DeviceNO='" & SqlStr(Me.edtDeviceNO.Text) & "'"
            Dim Ds2 As DataTable = Pool.DBCommon.GetDatatable(CmdString)
            If Ds2.Rows.Count > 0 Then
                MsgBox("物品编号已存在")
                Me.edtDeviceNO.Focus()
                Return
            End If
        End If

        If (MessageBox.Show("真的要修改这个物品吗？", Me.edtDeviceNO.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then
            Return
        End If

        ' Updates by the selected row's ID. The department and adddate are left as they are;
        ' Operator is overwritten with the current user.
        CmdString = "update Devices set DeviceNO='" & SqlStr(Me.edtDeviceNO.Text) & "',DeviceName='" & SqlStr(Me.edtDeviceName.Text) & "',DeviceMoney='" & IIf(String.IsNullOrEmpty(Me.edtDeviceMoney.Text), 0, SqlStr(Me.edtDeviceMoney.Text)) & "',DeviceStyle='" & SqlStr(Me.cbxDeviceStyle.Text) & "',DevicePos='" & SqlStr(Me.edtDevicePos.Text) & "',DeviceCount='" & IIf(String.IsNullOrEmpty(Me.edtDeviceCount.Text), 0, SqlStr(Me.edtDeviceCount.Text)) & "',DeviceFactory='" & SqlStr(Me.cbxDeviceFactory.Text) & "',DeviceFactoryLinker='" & SqlStr(Me.edtDeviceFactoryLinker.Text) & "',DeviceMan='" & SqlStr(Me.edtDeviceMan.Text) & "',DeviceManTel='" & SqlStr(Me.edtDeviceManTel.Text) & "',DeviceClean='" & SqlStr(Me.edtDeviceClean.Text) & "',DeviceCleanLinker='" & SqlStr(Me.edtDeviceCleanLinker.Text) & "',DeviceCleanTel='" & SqlStr(Me.edtDeviceCleanTel.Text) & "',DeviceCleanDay='" & IIf(String.IsNullOrEmpty(Me.edtDeviceCleanDay.Text), 0, SqlStr(Me.edtDeviceCleanDay.Text)) & "',DeviceText='" & SqlStr(Me.edtDeviceText.Text) & "',DeviceSms='" & IIf(String.IsNullOrEmpty(Me.edtDeviceSms.Text), 0, SqlStr(Me.edtDeviceSms.Text)) & "',Operator='" & SqlStr(Pool.Func.UserName) & "' where ID=" & Me.dgvOwner.SelectedRows(0).Cells("ID").Value
        If 1 = Pool.DBCommon.ExecuteNonQuery(CmdString) Then
            MsgBox("修改成功")
        End If

        LoadDevices()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            MsgBox("没有选择物品设施")
            Return
        End If

        Dim CmdString As String = Nothing
        If (MessageBox.Show("真的要删除这个物品吗？", Me.edtDeviceNO.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then
            Return
        End If
        ' The device's maintenance records are removed first, with no check of how many rows were
        ' affected. The success message depends only on the device row itself being deleted.
        CmdString = "delete from DevicesWb where DeviceID=" & Me.dgvOwner.SelectedRows(0).Cells("ID").Value
        Pool.DBCommon.ExecuteNonQuery(CmdString)
        CmdString = "delete from Devices where ID=" & Me.dgvOwner.SelectedRows(0).Cells("ID").Value
        If 1 = Pool.DBCommon.ExecuteNonQuery(CmdString) Then
            MsgBox("删除成功")
        End If

        LoadDevices()
    End Sub

    Private Sub btn_WB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WB.Click
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            MsgBox("没有选择物品设施")
            Return
        End If
        ' The dialog receives a caption built as department\number name and the device ID in
        ' lb_ID. It is modal, so the records reload only after it closes.
        Dim a As New frm_DevicesAdd
        a.lb_Caption.Text = Me.dgvOwner.SelectedRows(0).Cells("DepartmentEx").Value & "\" & Me.dgvOwner.SelectedRows(0).Cells("DeviceNO").Value & " " & Me.dgvOwner.SelectedRows(0).Cells("DeviceName").Value
        a.lb_ID.Text = Me.dgvOwner.SelectedRows(0).Cells("ID").Value
        a.ShowDialog()
        LoadDevicesWb()

    End Sub

    Private Sub btn_WBDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WBDelete.Click
        If Me.dgvOwnerWB.SelectedRows.Count = 0 Then
            MsgBox("没有选择维保记录")
            Return
        End If

        Dim CmdString As String = Nothing
        If (MessageBox.Show("真的要删除这个维保记录吗？", Me.edtDeviceNO.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then
            Return
        End If

        ' The record id is read from the grid column named IDWb.
        CmdString = "delete from DevicesWb where ID=" & Me.dgvOwnerWB.SelectedRows(0).Cells("IDWb").Value
        If 1 = Pool.DBCommon.ExecuteNonQuery(CmdString) Then
            MsgBox("删除成功")
        End If

        ' Reloads records for the device still selected in dgvOwner.
        LoadDevicesWb()
    End Sub

    Private Sub chb_wei_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_wei.CheckedChanged
        ' Toggling the overdue filter re-runs the device query for the current department.
        LoadDevices()
    End Sub
End Class
