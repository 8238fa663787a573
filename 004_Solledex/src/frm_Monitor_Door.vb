''' <summary>
''' Door-guard monitoring form. It loads four gate IDs from configuration and opens those gates on
''' demand. It issues and settles temporary car cards, and displays camera capture events for the
''' person gates or the car gates. LoadConfig fills the ID fields and enables the matching buttons,
''' while SetRight disables buttons by permission and clears CanTerminal. Because LoadConfig reads
''' CanTerminal, later reloads respect restrictions already applied. Incoming captures are routed by
''' comparing their DoorID with the loaded IDs. Handlers for the capture event and the settings
''' refresh event are attached on Load and detached on FormClosing.
''' </summary>
Public Class frm_Monitor_Door
    '门锁ID：用于软判断进出，硬件控制
    Implements Pool.IForm
    ''' <summary>
    ''' An ID of 0 means the gate is not configured, and OnImageRealtime drops any DoorID of 0 or
    ''' below, so an unset ID never matches an event.
    ''' </summary>
    Private InDoorID As Int32 = 0
    Private OutDoorID As Int32 = 0
    Private InCarID As Int32 = 0
    Private OutCarID As Int32 = 0
    ' Cleared by SetRight; the gate buttons that LoadConfig enables follow it.
    Private CanTerminal As Boolean = True

    ''' <summary>
    ''' Detaches both handlers so that captures or setting refreshes raised after closing no longer
    ''' reach this form's controls.
    ''' </summary>
    Private Sub frm_Monitor_Door_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf OnImageRealtime
        RemoveHandler frm_Monitor_Door_Setting.OnRefresh, AddressOf LoadConfig
    End Sub

    Private Sub frm_Monitor_Door_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadConfig()
        ' Removing before adding keeps a single subscription, so repeated loads do not run
        ' LoadConfig several times per refresh.
        RemoveHandler frm_Monitor_Door_Setting.OnRefresh, AddressOf LoadConfig
        AddHandler frm_Monitor_Door_Setting.OnRefresh, AddressOf LoadConfig
        '事件
        RemoveHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf OnImageRealtime
        AddHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf OnImageRealtime
    End Sub


    ''' <summary>
    ''' A missing or non-numeric setting sets that ID to 0 and disables its button; a set one
    ''' enables it where the user may operate terminals.
    ''' </summary>
    Private Sub LoadConfig()
        ' Each setting is handled independently. For example, "12" gives an ID of 12 with the
        ' button following CanTerminal, while an empty value gives 0 and a disabled button.
        ' IsNumeric also accepts decimals, which CInt rounds, so "2.5" becomes 2.
        Try
            Dim strTemp As String
            strTemp = Pool.Func.GetNodeValue("Monitor/Door/InDoorID")
            If IsNumeric(strTemp) Then
                InDoorID = CInt(strTemp)
                btnInDoor.Enabled = CanTerminal
            Else
                InDoorID = 0
                btnInDoor.Enabled = False
            End If

            strTemp = Pool.Func.GetNodeValue("Monitor/Door/OutDoorID")
            If IsNumeric(strTemp) Then
                OutDoorID = CInt(strTemp)
                btnOutDoor.Enabled = CanTerminal
            Else
                OutDoorID = 0
                btnOutDoor.Enabled = False
            End If

            strTemp = Pool.Func.GetNodeValue("Monitor/Door/InCarID")
            If IsNumeric(strTemp) Then
                InCarID = CInt(strTemp)
                btnInCar.Enabled = CanTerminal
            Else
                InCarID = 0
                btnInCar.Enabled = False
            End If

            strTemp = Pool.Func.GetNodeValue("Monitor/Door/OutCarID")
            If IsNumeric(strTemp) Then
                OutCarID = CInt(strTemp)
                btnOutCar.Enabled = CanTerminal
            Else
                OutCarID = 0
                btnOutCar.Enabled = False
            End If

        Catch ex As Exception
            ' An exception stops the remaining settings, so IDs read before it keep their new
            ' values and later ones keep their old values.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        Try
            ' Settings are reloaded only when the dialog returns OK. A cancelled dialog leaves the
            ' current IDs unchanged.
            If frm_Monitor_Door_Setting.ShowDialog() = DialogResult.OK Then
                LoadConfig()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnInDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInDoor.Click
        ExeCommand.OpenDoor(InDoorID)
    End Sub

    Private Sub btnOutDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutDoor.Click
        ExeCommand.OpenDoor(OutDoorID)
    End Sub

    Private Sub btnInCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInCar.Click
        ExeCommand.OpenDoor(InCarID)
    End Sub

    Private Sub btnOutCar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutCar.Click
        ExeCommand.OpenDoor(OutCarID)
    End Sub

    Private Sub btnInCarTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInCarTemp.Click
        Dim strCardNo As String
        Dim strMsg As String
        strMsg = String.Empty
        strCardNo = String.Empty
        ' The card number is read first; on failure the reader's message is shown and no card is
        ' issued.
        If Pool.MifareCenter.ReadCardNo(strCardNo, strMsg, False) = False Then
            MessageBox.Show(strMsg)
            Exit Sub
        End If

        '校对保安权限
        If Law.IsCardNoInLaw(strCardNo, True) = False Then Return
        ' Only reached once the guard-permission check has passed for the card just read.
        If Pool.MifareCenter.SetTempCarIn(strMsg) = False Then
            MessageBox.Show(strMsg)
        Else
            MessageBox.Show("发卡成功!")
        End If
    End Sub

    Private Sub btnOutCarTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutCarTemp.Click
        Try
            Dim TempCar As Pool.Mifare.TempCar = Nothing
            Dim strMsg As String = String.Empty
            ' ReadTempCarOut fills TempCar, so its CardNo and InTime are available only when the
            ' call succeeds.
            If Pool.MifareCenter.ReadTempCarOut(TempCar, strMsg) = False Then '检测卡片
                MessageBox.Show(strMsg)
                Exit Sub
            End If
            '校对保安权限
            If Law.IsCardNoInLaw(TempCar.CardNo, True) = False Then Exit Sub

            ' The gate is opened only if the fee dialog returns OK. Any other result leaves the
            ' car gate closed.
            Dim frm As New frm_Fee_TempCar(TempCar, True)
            '填充费用表，读取卡片
            frm.ReadCard(TempCar.CardNo, TempCar.InTime)
            '读取费用金额
            If frm.ShowDialog() = DialogResult.OK Then
                '开闸
                ExeCommand.OpenDoor(OutCarID)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region " 实时抓拍图片 "

    Private Sub OnImageRealtime(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        '在委托中模拟通过句柄获取窗体控制权，若为True，直接调用窗体，否则，用委托的线程间调用方式
        Try
            ' Events can arrive before the window handle exists or after it is gone. BeginInvoke
            ' needs a handle, so such events are dropped.
            If Me.IsHandleCreated = False Then Exit Sub
            If Me.InvokeRequired = True Then
                ' Posts the same call to the UI thread without waiting. It re-enters here with
                ' InvokeRequired False and runs the Else branch.
                Me.BeginInvoke(New Para.ExecuteArgzHandler(AddressOf OnImageRealtime), New Object() {Ea})
            Else
                Dim Info As TaldaLia.Entity.IPCameraCapturedInJPEGEntity = Ea.CallbackEntity
                If Info.DoorID <= 0 Then Exit Sub
                ' Cases are tried in order, so an ID set for both a person gate and a car gate is
                ' treated as a person gate. Example: with InDoorID 3 and InCarID 7, DoorID 7 goes
                ' to SetCarWay.
                Select Case Info.DoorID
                    Case InDoorID, OutDoorID
                        SetUserWay(Info)
                    Case InCarID, OutCarID
                        SetCarWay(Info)
                    Case Else
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            ' Failures here are written to the log rather than shown, since this runs for every
            ' capture event.
            Pool.Func.WriteLog("门岗监控.OnRealtime", ex.Message)
        End Try

    End Sub

    Private Sub SetUserWay(ByVal En As TaldaLia.Entity.IPCameraCapturedInJPEGEntity)
        Try
            With En
                txtDateU.Text = En.EntryDate.ToString
                txtUserNameU.Text = En.UserName
                txtUserIDU.Text = En.UserID
                txtCardNoU.Text = En.CardNo
                '物业地址
                txtAddressU.Text = Pool.Func.GetDepartmentHouseName(Integer.Parse(En.Department))
                txtInOutU.Text = En.InOutIndication
                txtEventU.Text = En.EventAlarmCode
                txtDoorU.Text = En.DoorName
            End With
            If Not IsNothing(En.CapturedImageBytes) Then
                ' The bytes are copied into a new array so the image's stream does not share the
                ' event's buffer. The stream is left open because Image.FromStream needs it for
                ' the image's lifetime.
                Dim CapCopyBytes(En.CapturedImageBytes.Length - 1) As Byte
                Array.Copy(En.CapturedImageBytes, 0, CapCopyBytes, 0, En.CapturedImageBytes.Length)
                Dim ms As New IO.MemoryStream(CapCopyBytes)
                picUserCap.Image = Image.FromStream(ms)
            Else
                ' Clearing the picture stops the previous person's capture from staying beside the
                ' new details.
                picUserCap.Image = Nothing
            End If
            If Not IsNothing(En.PhotoBytes) Then
                Dim PhotoCopyBytes(En.PhotoBytes.Length - 1) As Byte
                Array.Copy(En.PhotoBytes, 0, PhotoCopyBytes, 0, En.PhotoBytes.Length)
                Dim ms As New IO.MemoryStream(PhotoCopyBytes)
                picUserPhoto.Image = Image.FromStream(ms)
            Else
                picUserPhoto.Image = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub SetCarWay(ByVal En As TaldaLia.Entity.IPCameraCapturedInJPEGEntity)
        Try
            With En
                txtDateC.Text = En.EntryDate.ToString
                txtUserNameC.Text = En.UserName
                txtUserIDC.Text = En.UserID
                txtCardNoC.Text = En.CardNo
                '物业地址
                txtAddressC.Text = En.Department
                txtInOutC.Text = En.InOutIndication
                txtEventC.Text = En.EventAlarmCode
                txtDoorC.Text = En.DoorName
            End With
            ' A capture image is required here. If CapturedImageBytes is Nothing, the catch shows
            ' a message after the text boxes have already been updated.
            Dim CapCopyBytes(En.CapturedImageBytes.Length - 1) As Byte
            Array.Copy(En.CapturedImageBytes, 0, CapCopyBytes, 0, En.CapturedImageBytes.Length)
            Dim ms As New IO.MemoryStream(CapCopyBytes)
            ' The text boxes are shared by both car gates, but the image goes to the in or out
            ' picture according to which configured ID matched.
            If En.DoorID = InCarID Then
                picInCar.Image = Image.FromStream(ms)
            ElseIf En.DoorID = OutCarID Then
                picOutCar.Image = Image.FromStream(ms)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Unreadable access disables everything and returns. Lacking database write disables only
    ''' settings, and lacking terminal operation disables the gate and temporary-card buttons.
    ''' CanTerminal is only ever cleared, so a later LoadConfig cannot re-enable the four gate
    ''' buttons.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Acc.Read = False Then
            CanTerminal = False
            btnInDoor.Enabled = False
            btnOutDoor.Enabled = False
            btnInCar.Enabled = False
            btnOutCar.Enabled = False
            btnInCarTemp.Enabled = False
            btnOutCarTemp.Enabled = False
            btnSetting.Enabled = False
            Exit Sub
        End If
        If Acc.WriteDatabase = False Then
            btnSetting.Enabled = False
        End If
        If Acc.OperateTerminal = False Then
            CanTerminal = False
            btnInDoor.Enabled = False
            btnOutDoor.Enabled = False
            btnInCar.Enabled = False
            btnOutCar.Enabled = False
            btnInCarTemp.Enabled = False
            btnOutCarTemp.Enabled = False
        End If
    End Sub


End Class
