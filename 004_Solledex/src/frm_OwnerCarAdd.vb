Imports Pool
Imports System.Data.Common

''' <summary>
''' Dialog for adding or editing a car of an owner or a shop: a Persons row of type HouseCar or
''' CompanyCar holding the car fields. Callers set IsAdd and Did, and in edit mode fill the fields,
''' before showing it, because Load reads them.
''' </summary>
Public Class frm_OwnerCarAdd

    ''' <summary>
    ''' 判断是否为增加车辆
    ''' </summary>
    Public IsAdd As Boolean = True
    Private PType As Para.TypeOfPerson
    ''' <summary>
    ''' 车行通道权限
    ''' </summary>
    Private DoorCtr As DoorTreeControl
    ''' <summary>
    ''' Saved as the Department of the record.
    ''' </summary>
    Public Did As String = String.Empty
    Private OriginalCardNo As String = String.Empty
    Private OriginalCarNo As String = String.Empty

    Public Sub New(ByVal PersonType As Para.TypeOfPerson)
        InitializeComponent()
        PType = PersonType
        ' Runs in the constructor so the lists exist before the caller fills the fields.
        ini()
    End Sub

    Private Sub ini()
        ' The item order is the stored CardState, as in frm_OwnerAdd.
        With cmbCardState.Items
            .Add("关闭")
            .Add("正常")
            .Add("挂失")
            .Add("销户")
        End With
        cmbCardState.SelectedIndex = 1
        ' The item order is the stored CarStyle.
        For i As Integer = 0 To 4
            cmbCarStyle.Items.Add(Para.GetCarStyleNameByStyleID(i))
        Next
        cmbCarStyle.SelectedIndex = 0
        With cmbCarColor.Items
            .Add("白")
            .Add("黑")
            .Add("银")
            .Add("灰")
            .Add("红")
            .Add("蓝")
        End With
        Dim dt As DataTable = DBStore.LoadFeeRatioCar()
        cmbHouseFeeRatio.DisplayMember = "Note"
        cmbHouseFeeRatio.ValueMember = "FID"
        cmbHouseFeeRatio.DataSource = dt

        Me.dtpCardExpireFrom.Value = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
        Me.dtpCardExpireDate.Value = New Date(Now.Year, Now.Month, Now.Day, 23, 29, 0)
        DoorCtr = New DoorTreeControl(Para.TypeOfDoor.CarWay)
        With DoorCtr
            .Dock = DockStyle.Fill
            Me.Tab_Door.Controls.Add(DoorCtr)
            .LoadData()
        End With
        LoadBlueDoors(lstBlueIn, 0, New List(Of Integer))
        LoadBlueDoors(lstBlueOut, 1, New List(Of Integer))
    End Sub

    Private Sub frm_OwnerCarAdd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsAdd Then
            Me.Text = "新建车辆"
        Else
            Me.Text = "修改车辆"
            Me.txtUserID.Enabled = False
            OriginalCardNo = Me.txtCardNo.Text.Trim()
            OriginalCarNo = Me.txtCarNo.Text.Trim()
            Try
                Dim UserID As ULong = Me.txtUserID.Text
                DoorCtr.SetValue(DBStore.GetAccessibleDoorListByUserID(UserID))
                LoadBlueDoors(lstBlueIn, 0, GetDoorIDs("PersonDoorAccessionBlueIn", UserID))
                LoadBlueDoors(lstBlueOut, 1, GetDoorIDs("PersonDoorAccessionBlueOut", UserID))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The Bluetooth entrances (SType 0) or exits (SType 1) of sysblue; the doors in Checked are
    ''' checked. The table stays in the list's Tag, row by row with the items.
    ''' </summary>
    Private Sub LoadBlueDoors(ByVal Lst As CheckedListBox, ByVal SType As Integer, ByVal Checked As List(Of Integer))
        Dim Tbl As DataTable = GetTable("select NO,SName from sysblue where stype=@Value order by [NO]", SType)
        Lst.Items.Clear()
        For Each Row As DataRow In Tbl.Rows
            Lst.Items.Add(Row("SName").ToString, Checked.Contains(CInt(Row("NO"))))
        Next
        Lst.Tag = Tbl
    End Sub

    Private Shared Function GetBlueDoors(ByVal Lst As CheckedListBox) As List(Of Integer)
        Dim DoorIDs As New List(Of Integer)
        For Each i As Integer In Lst.CheckedIndices
            DoorIDs.Add(CInt(CType(Lst.Tag, DataTable).Rows(i)("NO")))
        Next
        Return DoorIDs
    End Function

    Private Shared Function GetDoorIDs(ByVal Table As String, ByVal UserID As Long) As List(Of Integer)
        Return GetTable("select DoorID from " & Table & " where UserID=@Value", UserID).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToList
    End Function

    Private Shared Function GetTable(ByVal Sql As String, ByVal Value As Object) As DataTable
        Using Conn As DbConnection = DBFactory.CreateConnection, Adapter As DbDataAdapter = DBFactory.CreateDataAdapter(Sql, Conn)
            Dim P As DbParameter = Adapter.SelectCommand.CreateParameter
            P.ParameterName = "@Value"
            P.Value = Value
            Adapter.SelectCommand.Parameters.Add(P)
            Dim Tbl As New DataTable
            Adapter.Fill(Tbl)
            Return Tbl
        End Using
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '编号
        If Verify.IsPureNumberInRangeAndNotEmpty(Me.txtUserID, 1, PubDefine.MaxUserID) = False Then Exit Sub
        '车牌号
        If Verify.IsNotEmptyInTextBox(Me.txtCarNo) = False Then Exit Sub
        Try
            Dim ow As New DBData.Owner
            With ow
                .Department = Did
                .DepType = PType
                .UserID = CUInt(Me.txtUserID.Text)
                .UserName = Me.txtUserName.Text.Trim()
                .PersonalPhone = Me.txtPersonalPhone.Text.Trim()
                .Email = Me.txtEmail.Text.Trim()
                ' The person fields a car lacks are saved empty, since the store reads them back
                ' as text (GetOneOwnerEntityByCarNo).
                .PersonalPassword = String.Empty
                .FamilyPhone = String.Empty
                .Nation = String.Empty
                .BirthPlace = String.Empty
                .CredentialNo = String.Empty
                .CardNo = Me.txtCardNo.Text.Trim()
                .CardState = Me.cmbCardState.SelectedIndex
                .CheckExpire = Me.chkCheckExpire.Checked
                .CardExpireFrom = Me.dtpCardExpireFrom.Value
                .CardExpireDate = Me.dtpCardExpireDate.Value
                .CarNo = Me.txtCarNo.Text.Trim()
                .CarStyle = Me.cmbCarStyle.SelectedIndex
                .CarColor = Me.cmbCarColor.Text.Trim()
                .CarPlaceNo = Me.txtCarPlaceNo.Text.Trim()
                .CarBrand = Me.cmbCarBrand.Text.Trim()
                .CarBrandMinor = Me.cmbCarBrandMinor.Text.Trim()
                If Me.cmbHouseFeeRatio.SelectedIndex >= 0 Then .CarFeeRatiobz = Me.cmbHouseFeeRatio.SelectedValue
                .DoorList = DoorCtr.GetValue()
                .DoorListBlueIn = GetBlueDoors(lstBlueIn)
                .DoorListBlueOut = GetBlueDoors(lstBlueOut)
            End With
            If Me.IsAdd Then
                If DBStore.IsOwnerUserIDInUsing(ow.UserID) Then
                    MessageBox.Show("编号已存在", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.txtUserID.Focus()
                    Return
                End If
            End If
            ' A card number or plate is checked only when it is new to this record.
            If OriginalCardNo <> ow.CardNo AndAlso Not String.IsNullOrEmpty(ow.CardNo) AndAlso DBStore.IsOwnerCardNoInUsing(ow.CardNo) Then
                MessageBox.Show("卡号已被使用", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtCardNo.Focus()
                Return
            End If
            If OriginalCarNo <> ow.CarNo AndAlso DBStore.IsOwnerCarNoInUsing(ow.CarNo) Then
                MessageBox.Show("车牌号已存在", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtCarNo.Focus()
                Return
            End If
            If Me.IsAdd Then
                DBStore.AddOwner(ow)
            Else
                DBStore.UpdateOwner(ow, False)
            End If
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sends the car now on the form to the controllers of its checked car doors, as frm_OwnerAdd
    ''' does for a person.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Try
            Dim puser As New DBData.Owner
            With puser
                .Department = Did
                .DepType = PType
                .CardNo = Me.txtCardNo.Text.Trim()
                .UserID = CUInt(Me.txtUserID.Text.Trim())
                .UserName = Me.txtUserName.Text.Trim()
                .CheckExpire = Me.chkCheckExpire.Checked
                .CardState = Me.cmbCardState.SelectedIndex
                .CardExpireFrom = Me.dtpCardExpireFrom.Value
                .CardExpireDate = Me.dtpCardExpireDate.Value
                .PersonalPassword = String.Empty
            End With
            Me.DoorCtr.UploadPersonToTerminal(puser)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.btnUpload.Text)
        End Try
    End Sub

    Private Sub chkCheckExpire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckExpire.CheckedChanged
        Me.dtpCardExpireDate.Enabled = Me.chkCheckExpire.Checked
        Me.dtpCardExpireFrom.Enabled = Me.chkCheckExpire.Checked
    End Sub

    ''' <summary>
    ''' Edits the names of the Bluetooth entrances or exits, then reloads the list with its checks.
    ''' </summary>
    Private Sub btnBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlueIn.Click, btnBlueOut.Click
        Try
            Dim Lst As CheckedListBox = If(sender Is btnBlueIn, lstBlueIn, lstBlueOut)
            Dim SType As Integer = If(sender Is btnBlueIn, 0, 1)
            Dim frm As New frm_OwnerCarBlue
            frm.Stype = SType.ToString
            frm.ShowDialog()
            LoadBlueDoors(Lst, SType, GetBlueDoors(Lst))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
