' A modal form for adding or editing one person record, holding identity details, card number,
' card state and validity window, photo, door permissions and lift floors, which it saves through
' DBStore. The constructor fills the fixed lists and docks a door tree and a floor list into their
' tabs. The caller sets IsAdd, Did, LiftGroup and the field values before Load, which uses them to
' pick add or edit mode and to load stored doors, photo and floors. btnOK_Click is the single save
' path, and the card-state buttons set the state combo, update the terminals, then call it.
Imports Pool

Public Class frm_OwnerAdd

    ''' <summary>
    ''' 判断是否为增加人员
    ''' </summary>
    Public IsAdd As Boolean = True
    ''' <summary>
    ''' 记录人物信息 /住户、租户/
    ''' </summary>
    Private PType As Para.TypeOfPerson
    ''' <summary>
    ''' 用于通道注册、解挂
    ''' </summary>
    Private DoorCtr As DoorTreeControl
    ''' <summary>
    ''' 用于电梯楼层控制
    ''' </summary>
    Private FloorCtr As FloorListControl = Nothing
    ''' <summary>
    ''' Copied into Owner.Department on save; the form never assigns it, so it holds whatever the
    ''' caller set, or an empty string.
    ''' </summary>
    Public Did As String = String.Empty
    ''' <summary>
    ''' 照片是否有改动
    ''' </summary>
    Private IsPhotoChanged As Boolean = False
    ''' <summary>
    ''' Captured only in edit mode during Load, so in add mode it stays empty. btnOK_Click compares
    ''' against it to skip the duplicate check when the card is kept, and btnChangeCardNo_Click uses
    ''' it to ignore re-entering the same number.
    ''' </summary>
    Private OriginalCardNo As String = String.Empty
    ''' <summary>
    ''' Read only in Load to fetch the stored floor bytes; saving computes a fresh group from the
    ''' floor control instead of reusing this value.
    ''' </summary>
    Public LiftGroup As Integer = 0
    ''' <param name="PersonType">记录人物信息 /住户、租户/</param>
    Public Sub New(ByVal PersonType As Para.TypeOfPerson)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PType = PersonType
        ' Runs inside the constructor, so the combo items exist before the caller sets
        ' SelectedIndex or Text on them.
        ini()
    End Sub
    Public Sub ini()

        ' The item order is the stored value: SelectedIndex is saved as CardState, and Load and
        ' the state buttons rely on 0 closed, 1 normal, 2 lost, 3 cancelled.
        With cmbCardState
            .Items.Add("关闭")
            .Items.Add("正常")
            .Items.Add("挂失")
            .Items.Add("销户")
        End With
        ' New people start in the normal state.
        cmbCardState.SelectedIndex = 1
        ' In both yes/no lists, index 0 means no, and btnOK_Click saves index 0 as False. The
        ' defaults are owner yes and renter no, which the two SelectedIndexChanged handlers keep
        ' opposite.
        cmbIsOwner.Items.Add("否")
        cmbIsOwner.Items.Add("是")
        cmbIsRenter.Items.Add("否")
        cmbIsRenter.Items.Add("是")
        cmbIsOwner.SelectedIndex = 1
        cmbIsRenter.SelectedIndex = 0
        ' Saved as SelectedIndex + 1, so male is 1, female is 2 and no selection is 0.
        cmbSex.Items.Add("男")
        cmbSex.Items.Add("女")
        ' Nation and birth place are saved from Text, so a value typed outside these lists is kept
        ' as well.
        With Me.cmbNation
            .Items.Add("汉")
            .Items.Add("壮")
            .Items.Add("回")
            .Items.Add("藏")
            .Items.Add("维吾尔")
            .Items.Add("苗")
            .Items.Add("满")
        End With
        With Me.cmbBirthPlace
            .Items.Add("江苏南京")
            .Items.Add("江苏苏州")
            .Items.Add("江苏无锡")
            .Items.Add("江苏南通")
            .Items.Add("江苏扬州")
            .Items.Add("江苏徐州")
            .Items.Add("江苏常州")
            .Items.Add("江苏盐城")
            .Items.Add("江苏常熟")
            .Items.Add("江苏镇江")
            .Items.Add("江苏泰州")
            .Items.Add("江苏宿迁")
        End With

        ' The default validity is today from 00:00 to 23:29.
        Me.dtpCardExpireFrom.Value = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
        Me.dtpCardExpireTo.Value = New Date(Now.Year, Now.Month, Now.Day, 23, 29, 0)
        ' Lets pending window messages run before the door tree is created and loads its data.
        Application.DoEvents()
        DoorCtr = New DoorTreeControl(Para.TypeOfDoor.UserWay)
        With DoorCtr
            .Dock = DockStyle.Fill
            Me.Tab_Door.Controls.Add(DoorCtr)
            .LoadData()
        End With

        FloorCtr = New FloorListControl(False, FloorListControl.FType.Mifare)
        With FloorCtr
            .Dock = DockStyle.Fill
            Me.Tab_Floor.Controls.Add(FloorCtr)
        End With
    End Sub

    Private Sub frm_OwnerAdd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In add mode the Cancel button takes the place of the lose button. All card-state buttons
        ' are hidden because no stored card exists yet.
        If IsAdd Then
            Me.Text = "新建人员 "
            Me.btnCancel.Location = Me.btnLose.Location
            Me.btnCancel.Visible = True
            Me.btnLose.Visible = False
            Me.btnReleaseLose.Visible = False
            Me.btnDispose.Visible = False
            Me.btnChangeCardNo.Visible = False
        Else
            ' Taken before the user can edit, so later comparisons see the stored card number.
            OriginalCardNo = Me.txtCardNo.Text.Trim()
            Me.Text = "修改"
            Me.txtUserID.Enabled = False
            Me.btnGetUserID.Visible = False
            ' A stored card number is locked here and can then only change through
            ' btnChangeCardNo_Click; an empty one can still be typed or read.
            If Not String.IsNullOrEmpty(Me.txtCardNo.Text) Then
                Me.txtCardNo.Enabled = False
                Me.btnReadCardNo.Visible = False
            End If
            Me.lblCardStateTip.Visible = True
            ' Enables actions by state. Normal hides the tip and disables change-card and release.
            ' Lost disables upload. Cancelled disables upload, change-card, lose and release.
            ' Closed (0) leaves everything enabled with the tip shown.
            Select Case cmbCardState.SelectedIndex
                Case 0
                Case 1
                    Me.lblCardStateTip.Visible = False
                    Me.btnChangeCardNo.Enabled = False
                    Me.btnReleaseLose.Enabled = False
                Case 2
                    Me.btnUpload.Enabled = False
                Case 3
                    Me.btnUpload.Enabled = False
                    Me.btnChangeCardNo.Enabled = False
                    Me.btnLose.Enabled = False
                    Me.btnReleaseLose.Enabled = False
            End Select
            Try
                Application.DoEvents()
                ' Implicit text-to-ULong conversion; non-numeric text throws, and the Catch below
                ' then skips the remaining loading steps.
                Dim UserID As ULong = Me.txtUserID.Text
                Dim DList As List(Of Integer)
                DList = DBStore.GetAccessibleDoorListByUserID(UserID)
                DoorCtr.SetValue(DList)
                pic_Image.Image = DBStore.GetOwnerPhotoByUserID(CULng(Me.txtUserID.Text.Trim()))
                If Not IsNothing(Me.pic_Image.Image) Then
                    Me.lbl_NoPhoto.Visible = False
                End If
                Dim FloorAccession() As Byte = DBStore.GetFloorAccession(LiftGroup)
                If Not (FloorAccession Is DBNull.Value) Then
                    FloorCtr.SetValueForWrite(FloorAccession)
                End If
            Catch ex As Exception
                ' A load failure only shows the message; the form stays open with whatever was
                ' filled before the error.
                MessageBox.Show(ex.Message)

            End Try
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '编号
        If Verify.IsPureNumberInRangeAndNotEmpty(Me.txtUserID, 1, PubDefine.MaxUserID) = False Then
            Exit Sub
        End If
        '姓名
        If Verify.IsNotEmptyInTextBox(Me.txtUserName) = False Then
            Exit Sub
        End If
        Try


            Dim ow As DBData.Owner
            ow = New DBData.Owner()

            With ow
                .Department = Did
                .DepType = PType

                ' The database Owner is built fresh from the controls each time, so every saved
                ' field reflects the form as it is now.
                .UserID = CInt(Me.txtUserID.Text)
                .UserName = Me.txtUserName.Text.Trim()
                .CardNo = Me.txtCardNo.Text.Trim()
                .CardExpireFrom = Me.dtpCardExpireFrom.Value
                .CardExpireDate = Me.dtpCardExpireTo.Value
                .Sex = Me.cmbSex.SelectedIndex + 1
                .CheckExpire = Me.chkCheckExpire.Checked
                .PersonalPassword = Me.txtPersonalPassword.Text.Trim()
                ' The check is on the untrimmed text, so whitespace-only input passes and is
                ' stored as an empty string after Trim.
                If Not String.IsNullOrEmpty(Me.txtBirthDate.Text) Then
                    .BirthDate = Me.txtBirthDate.Text.Trim()
                End If
                .Nation = Me.cmbNation.Text
                .BirthPlace = Me.cmbBirthPlace.Text
                .PersonalPhone = Me.txtPersonalPhone.Text.Trim()
                .FamilyPhone = Me.txtFamilyPhone.Text.Trim()
                .IsOwner = Not (Me.cmbIsOwner.SelectedIndex = 0)
                .IsRenter = Not (Me.cmbIsRenter.SelectedIndex = 0)
                .CardState = Me.cmbCardState.SelectedIndex
                .Email = Me.txtEmail.Text.Trim()
                .CredentialNo = Me.txtCredentialNo.Text.Trim()

                ' Photo bytes are set only when a picture is present and changed. A removed photo
                ' leaves Photo unset, and UpdateOwner receives IsPhotoChanged separately to tell
                ' the two cases apart.
                If Not IsNothing(pic_Image.Image) Then
                    If Me.IsPhotoChanged Then
                        .Photo = Tools.ImageToBytesArray(Me.pic_Image.Image)
                    End If
                End If

                .DoorList = DoorCtr.GetValue()
                ' The lift group is looked up from the current floor selection, both as data and
                ' as a string, rather than taken from the LiftGroup field.
                .LiftGroup = DBStore.GetOneLiftGroupID(Me.FloorCtr.GetFloorData(), Me.FloorCtr.GetFloorString())
            End With
            If Me.IsAdd Then
                ' Add mode needs an unused user ID, and also an unused card number when one is
                ' given; an empty card skips the card check.
                If DBStore.IsOwnerUserIDInUsing(ow.UserID) Then
                    MessageBox.Show("编号已存在", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.txtUserID.SelectAll()
                    Me.txtUserID.Focus()
                    Return
                End If
                If Not String.IsNullOrEmpty(ow.CardNo) Then
                    If DBStore.IsOwnerCardNoInUsing(ow.CardNo) Then
                        MessageBox.Show("卡号已被使用", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.txtCardNo.SelectAll()
                        Me.txtCardNo.Focus()
                        Return
                    End If
                End If
                DBStore.AddOwner(ow)
            Else
                ' Edit mode rechecks the card only when it differs from the loaded one and is
                ' non-empty, so keeping your own card does not collide with itself.
                If Me.OriginalCardNo <> ow.CardNo Then
                    If Not String.IsNullOrEmpty(ow.CardNo) Then
                        If DBStore.IsOwnerCardNoInUsing(ow.CardNo) Then
                            MessageBox.Show("卡号已存在")
                            Me.txtCardNo.Focus()
                            Me.txtCardNo.SelectAll()
                            Return
                        End If
                    End If
                End If
                DBStore.UpdateOwner(ow, Me.IsPhotoChanged)
            End If
            ' Reached only after a successful add or update; validation returns and exceptions
            ' leave the dialog open with no result set.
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
    ''' Sends only the terminal-relevant fields to the door terminals through the door control.
    ''' Nothing is written to the database here.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Try
            Dim puser As DBData.Owner = New DBData.Owner
            With puser
                .CardNo = Me.txtCardNo.Text.Trim()
                ' CUInt throws on empty, non-numeric or out-of-range text, and that error is shown
                ' by the Catch.
                .UserID = CUInt(Me.txtUserID.Text.Trim())
                .UserName = Me.txtUserName.Text.Trim()
                .CheckExpire = Me.chkCheckExpire.Checked
                .CardState = Me.cmbCardState.SelectedIndex
                .CardExpireFrom = Me.dtpCardExpireFrom.Value
                .CardExpireDate = Me.dtpCardExpireTo.Value
                .PersonalPassword = Me.txtPersonalPassword.Text.Trim()
                .LiftGroup = DBStore.GetOneLiftGroupID(Me.FloorCtr.GetFloorData(), Me.FloorCtr.GetFloorString())
            End With
            Me.DoorCtr.UploadPersonToTerminal(puser)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.btnUpload.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set only if a picture existed, so pressing this on an empty box does not mark
    ''' the photo as changed.
    ''' </summary>
    Private Sub btn_RemovePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemovePicture.Click
        If Not IsNothing(Me.pic_Image.Image) Then
            Me.pic_Image.Image = Nothing
            Me.IsPhotoChanged = True
        End If
        Me.lbl_NoPhoto.Visible = True
    End Sub

    Private Sub btn_SelectPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectPicture.Click
        Try
            Dim dlg As New Pool.BrowseImageBox
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' An oversized file ends the handler with the current picture untouched.
                If Pool.Tools.IsImageTooLarge(dlg.FileName, True) Then
                    '文件尺寸过大
                    Exit Sub
                End If
                ' Bitmap.FromFile keeps the source file open for as long as the image lives.
                Me.pic_Image.Image = System.Drawing.Bitmap.FromFile(dlg.FileName)
                Me.lbl_NoPhoto.Visible = False
                Me.IsPhotoChanged = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.pic_Image.Image = Nothing
            Me.lbl_NoPhoto.Visible = True
        End Try
    End Sub


    Private Sub btn_FromCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FromCamera.Click
        Try
            Dim camera As New Pool.GrabCameraImage
            Dim res As DialogResult = camera.ShowDialog()
            If res = Windows.Forms.DialogResult.OK Then
                If Not IsNothing(camera.Image) Then
                    Me.pic_Image.Image = camera.Image
                    Me.lbl_NoPhoto.Visible = False
                    Me.IsPhotoChanged = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.pic_Image.Image = Nothing
            Me.lbl_NoPhoto.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Both dates can be edited only while expiry checking is on.
    ''' </summary>
    Private Sub chkCheckExpire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckExpire.CheckedChanged
        Me.dtpCardExpireTo.Enabled = Me.chkCheckExpire.Checked
        Me.dtpCardExpireFrom.Enabled = Me.chkCheckExpire.Checked
    End Sub

    Private Sub btnReadIDCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadIDCard.Click

        Try
            Dim msg As String = String.Empty
            ' Returns Nothing on failure and puts the reason in msg.
            Dim id As Pool.IDCard.IDEntity = Pool.IDCard.Read(msg)
            If IsNothing(id) Then
                MessageBox.Show(msg)
                Exit Sub
            End If
            With id
                Me.txtCredentialNo.Text = .IDNo
                Me.cmbNation.Text = .Nation
                Me.txtUserName.Text = .UserName
                Me.cmbSex.Text = .Sex
                ' The picture is replaced even when the ID card has no photo. IsPhotoChanged is
                ' set only when there is one.
                Me.pic_Image.Image = .Photo
                If Not IsNothing(.Photo) Then
                    Me.lbl_NoPhoto.Visible = False
                    Me.IsPhotoChanged = True
                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnReadCardNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadCardNo.Click
        Dim cardno As String = String.Empty
        Dim msg As String = String.Empty
        ' Returns False with the reason in msg. On success the number fills the text box and is
        ' checked for duplicates later in btnOK_Click.
        If Not Pool.MifareCenter.ReadCardNo(cardno, msg) Then
            MessageBox.Show(msg)
        Else
            Me.txtCardNo.Text = cardno
        End If
    End Sub

    Private Sub btnGetUserID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetUserID.Click
        Try
            ' Only a suggestion; its uniqueness is checked again in btnOK_Click before adding.
            Me.txtUserID.Text = DBStore.GetOneAvailableUserID()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the cancelled state, removes the user from the terminals by ID, then saves through
    ''' btnOK_Click. The terminal removal runs first.
    ''' </summary>
    Private Sub btnDispose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispose.Click
        Try
            Me.cmbCardState.SelectedIndex = 3
            Dim ids As New List(Of UInt32)
            ' The ID text is converted implicitly to UInt32; invalid text throws into the Catch
            ' before any terminal call.
            ids.Add(Me.txtUserID.Text)
            ExeCommand.DeleteUser(ids)
            btnOK_Click(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnLose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLose.Click
        Try

            ' Same sequence as cancelling, but with the lost state (index 2).
            Me.cmbCardState.SelectedIndex = 2
            Dim ids As New List(Of UInt32)
            ids.Add(Me.txtUserID.Text)
            ExeCommand.DeleteUser(ids)
            btnOK_Click(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnReleaseLose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReleaseLose.Click
        Try
            ' Returns to the normal state, then uploads and saves. btnUpload_Click catches its own
            ' errors, so the save runs even if the upload fails.
            Me.cmbCardState.SelectedIndex = 1
            Me.btnUpload_Click(sender, e)
            btnOK_Click(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnChangeCardNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeCardNo.Click
        Try
            Dim d As frmInputCardNo = New frmInputCardNo()
            d.Title = "补卡"
            If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The new card goes through three checks in order: same as the loaded card, number
                ' range, then duplicate. The first failure ends the handler.
                Dim NewCardNo As String = d.Value
                '''等于原来的卡号
                If NewCardNo = Me.OriginalCardNo Then
                    Exit Sub
                End If
                '''检查卡号的范围
                If Law.IsCardNoInLaw(NewCardNo, True) = False Then
                    Exit Sub
                End If
                '''重复性检查
                If DBStore.IsOwnerCardNoInUsing(NewCardNo) Then
                    MessageBox.Show(NewCardNo + ",卡号已存在")
                    Exit Sub
                End If
                ' The new number then flows through the release path. Because it differs from
                ' OriginalCardNo, btnOK_Click checks it for duplicates again before UpdateOwner.
                Me.txtCardNo.Text = NewCardNo
                Me.btnReleaseLose_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' 是否租户
    ''' </summary>
    Private Sub cmbIsRenter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIsRenter.SelectedIndexChanged
        ' Keeps owner and renter opposite. Setting the other combo fires its handler, which
        ' assigns this combo the index it already has; no new change event follows, so the
        ' exchange stops after one round.
        If Me.cmbIsRenter.SelectedIndex = 0 Then
            Me.cmbIsOwner.SelectedIndex = 1
        ElseIf Me.cmbIsRenter.SelectedIndex = 1 Then
            Me.cmbIsOwner.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbIsOwner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIsOwner.SelectedIndexChanged
        If Me.cmbIsOwner.SelectedIndex = 0 Then
            Me.cmbIsRenter.SelectedIndex = 1
        ElseIf Me.cmbIsOwner.SelectedIndex = 1 Then
            Me.cmbIsRenter.SelectedIndex = 0
        End If
    End Sub
End Class
