' Shows and edits the terminals and doors under a department tree: selecting a node loads its
' database record into the fields and, if the terminal has a channel, asks the device for its live
' settings. A terminal read is a chain of requests, one per cmdList entry: each accepted reply is
' shown and triggers the next request, with CurrentIndex advancing and ReadTid under ReadLock
' filtering out stale replies. A door read is a single request. Replies arrive through
' Service.Events.OnEntityDataArrivalEvent and are passed to the UI thread with BeginInvoke. The
' update button writes three parameters plus a save command through an executor dialog, then
' OnSuccess shuts the channel.
Imports TaldaLia
Imports TaldaLia.Request

Partial Public Class frm_TerminalAndDoor
    Inherits System.Windows.Forms.Form
    Implements Pool.IForm

#Region "树形菜单"
    Private Sub TreeView1_AfterSelect(ByVal Node As TreeNode)

        Try
            Dim term As DBData.Terminal
            Dim door As DBData.Door
            ' With no node, both IDs get the same new random GUID string instead of a selection.
            If IsNothing(Node) Then
                CurrentDep = Guid.NewGuid.ToString
                CurrentDid = CurrentDep
            Else
                CurrentDep = DepCtr.GetSelectedDepartmentString
                CurrentDid = DepCtr.GetSelectedDid
            End If
            ' Every action button is turned off first, so only the branch for the selected level
            ' turns any back on; the Zone level turns none on.
            btnAddTerminal.Enabled = False
            btnAddDoor.Enabled = False
            btnSaveTerminal.Enabled = False
            btnDeleteTerminal.Enabled = False
            btnDeleteDoor.Enabled = False
            btnSaveDoor.Enabled = False
            btnUpdateTerminal.Enabled = False
            btnUpdateDoor.Enabled = False
            lblTerminalMessage.Visible = False
            lblDoorMessage.Visible = False
            ClearDoor()
            ClearTerminal()
            ' Resetting ReadTid under the same lock HandleGetInfoObject takes makes late replies
            ' from the previous terminal fail its ReadTid check, unless that terminal's ID is 0.
            SyncLock ReadLock
                ReadTid = 0
            End SyncLock
            ' The level comes from DepCtr, not from the Node argument.
            Select Case DepCtr.SelectedNodeLevel
                Case Para.DepartmentLevel.Department
                    CurrentTerminalID = 0
                    btnAddTerminal.Enabled = CanDB
                Case Para.DepartmentLevel.Zone
                Case Para.DepartmentLevel.Item
                    btnAddTerminal.Enabled = False
                    ' The node's Name holds the terminal ID, as btnAddTerminal_Click sets it with
                    ' tid.ToString.
                    CurrentTerminalID = Node.Name
                    term = DBStore.GetOneTerminalByTID(Node.Name)
                    txtTerminalID.Text = term.TerminalID
                    txtTerminalName.Text = term.TerminalName
                    txtTerminalNote.Text = term.Note
                    btnSaveTerminal.Enabled = CanDB
                    btnAddDoor.Enabled = CanDB
                    btnDeleteTerminal.Enabled = CanDB
                    TabControl1.SelectedTab = TabTerminal
                    ' CurrentIndex is set to 0 so that ReadTerminal starts from the first entry of
                    ' cmdList.
                    CurrentIndex = 0
                    CurrentChID = Terminal.GetChannelID(term.TerminalID)
                    If Not String.IsNullOrEmpty(CurrentChID) Then
                        ' Removing before adding keeps exactly one subscription when nodes are
                        ' selected repeatedly; removing a handler that is not attached does
                        ' nothing.
                        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleGetInfoObject
                        AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleGetInfoObject
                        CurrentTid = term.TerminalID
                        ' Sends only the first request; each later request is sent from
                        ' HandleGetInfoObject when the previous reply arrives.
                        ReadTerminal()
                    Else
                        ' Without a channel, no read is sent, so btnUpdateTerminal stays disabled.
                        lblTerminalMessage.Visible = True
                    End If
                Case Para.DepartmentLevel.ReaderAndDoor
                    btnAddTerminal.Enabled = False
                    door = DBStore.GetOneDoorByDoorID(Node.Name)
                    txtDoorID.Text = door.DoorID
                    txtDoorName.Text = door.DoorName
                    txtIPIN.Text = door.CameraIN
                    txtIPOut.Text = door.CameraOut
                    cmbDoorIndex.Text = door.DoorIndex
                    ' The stored DoorType is used as a list position, so the combo items must be
                    ' in the same order as the type values.
                    cmbDoorType.SelectedIndex = door.DoorType
                    If door.DefaultCamera = DBData.Door.DefaultCameraType.OutCamera Then
                        radOut.Checked = True
                    Else
                        radIN.Checked = True
                    End If
                    CurrentDoorIndex = door.DoorIndex
                    ' The parent node is the terminal item, whose Name is the terminal ID.
                    CurrentTerminalID = Node.Parent.Name
                    ' CurrentTid and CurrentDoorIndex are what ReadDoor sends to the device.
                    CurrentTid = door.TerminalID
                    btnSaveDoor.Enabled = CanDB
                    btnDeleteDoor.Enabled = CanDB
                    TabControl1.SelectedTab = TabDoor
                    CurrentChID = Terminal.GetChannelID(door.TerminalID)
                    If Not String.IsNullOrEmpty(CurrentChID) Then
                        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleGetInfoObject
                        AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleGetInfoObject
                        ' Only one request is sent; the GetDoorSetting branch of
                        ' HandleGetInfoObject unsubscribes when the reply comes.
                        ReadDoor()
                    Else
                        ' The door update button stays disabled because no read was attempted.
                        lblDoorMessage.Visible = True
                    End If
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnAddTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTerminal.Click
        Try
            ' The user types the terminal number; the name is given the same text.
            Dim input As New Pool.InputBox(String.Empty, Me.btnAddTerminal.Text, "请输入控制器编号")
            If input.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim value As String = input.Value.Trim
                If String.IsNullOrEmpty(value) Then Return
                ' Implicit conversion: text that is not a whole number throws
                ' InvalidCastException, which is shown by the Catch below.
                Dim tid As Integer = value
                ' Terminal IDs must be unique; a duplicate is reported and nothing is added.
                If DBStore.IsExistTerminalID(tid) Then
                    MessageBox.Show(value & " 已存在")
                    Return
                End If
                ' Only checked for emptiness; the record's Department is taken from CurrentDid,
                ' set when the node was selected.
                Dim did As String = DepCtr.GetSelectedDepartmentString
                If String.IsNullOrEmpty(did) Then Throw New ArgumentNullException
                Dim term As New DBData.Terminal
                With term
                    .TerminalName = value
                    .TerminalID = tid
                    .Department = CurrentDid
                End With
                DBStore.AddTerminal(term)

                Dim newNode As New TreeNode
                With newNode
                    .Text = value
                    ' The node's Name carries the ID, so TreeView1_AfterSelect can read the
                    ' terminal ID back from Node.Name.
                    .Name = tid.ToString
                    ' The Tag marks the node's level for the tree control.
                    .Tag = Para.DepartmentLevel.Item
                End With

                DepCtr.SelectedNode.Nodes.Add(newNode)
                DepCtr.SelectedNode.Expand()

                ' Reloads the terminal list from the database so the new terminal is included.
                Terminal.LoadTerminalFromDB()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnAddUserDoor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddDoor.Click
        Try
            Dim input As New Pool.InputBox(String.Empty, btnAddDoor.Text, "请输入通道编号(范围:1至4)")
            If input.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim value As String = input.Value.Trim
                If String.IsNullOrEmpty(value) Then Return
                ' Input outside 1 to 4 or not numeric ends the action silently, so the conversion
                ' on the next line cannot fail.
                If Not Pool.Verify.IsPureNumberInRangeAndNotEmpty(value, 1, 4) Then Return
                Dim DoorIndex As Integer = value
                Dim door As New DBData.Door
                With door
                    ' DoorID starts at 0; the node name below is read from the same object after
                    ' AddDoor, so it carries any ID that AddDoor assigned.
                    .DoorID = 0
                    ' A new door is named after its index, e.g. input 3 gives the name "3".
                    .DoorName = DoorIndex
                    ' The terminal ID comes from the terminal node selected before the add.
                    .TerminalID = CurrentTerminalID
                    .DoorIndex = DoorIndex
                    .DoorType = Para.TypeOfDoor.UserWay
                End With
                DBStore.AddDoor(door)

                Dim newNode As New TreeNode
                With newNode
                    .Text = value
                    .Name = door.DoorID
                    .Tag = Para.DepartmentLevel.ReaderAndDoor
                End With

                DepCtr.SelectedNode.Nodes.Add(newNode)
                DepCtr.SelectedNode.Expand()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region
#Region "终端信息"
    '修改终端信息
    Private Sub btnSaveTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveTerminal.Click
        ' The checks run before the Try, so an invalid ID or empty name ends the save without
        ' touching the database.
        If Not Pool.Verify.IsPureNumberAndNotEmptyInTextBox(txtTerminalID) Then Return
        If Not Pool.Verify.IsNotEmptyInTextBox(txtTerminalName) Then Return
        Try
            Dim term As New DBData.Terminal
            With term

                ' Department is the one recorded when the node was selected, not read from the
                ' tree again.
                .Department = CurrentDid
                .TerminalID = txtTerminalID.Text.Trim
                .TerminalName = txtTerminalName.Text.Trim
                .Note = txtTerminalNote.Text.Trim
            End With
            DBStore.ModifyTerminal(term)
            ' Reloads the cached terminal list so it shows the edited values.
            Terminal.LoadTerminalFromDB()
            ' The tree label follows the new name.
            DepCtr.SelectedNode.Text = term.TerminalName
            MessageBox.Show("保存成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only text boxes are cleared; cbo_AntiPassBack and cbo_AntiDuress keep their last selection
    ''' until a new read sets them.
    ''' </summary>
    Private Sub ClearTerminal()
        txtTerminalID.Text = String.Empty
        txtTerminalName.Text = String.Empty
        txtTerminalNote.Text = String.Empty
        txt_WebManagementPort.Text = String.Empty
        txt_SoftIPAddress.Text = String.Empty
        txt_DortavoSubnetMask.Text = String.Empty
        txt_DortavoIPAddress.Text = String.Empty
        txt_DortavoGateway.Text = String.Empty
        txt_DortavoDNS.Text = String.Empty
        txt_NextDortavoIP.Text = String.Empty
        txt_ListenPort.Text = String.Empty
        txt_AntiPassBack_Time.Text = String.Empty
        txt_AntiDuress_Password.Text = String.Empty

    End Sub
#End Region

#Region "门和读卡器"

    ''' <summary>
    ''' Only the four database fields are cleared; the device-setting combos and numeric fields keep
    ''' the previous door's values until DisplayDoorPara fills them.
    ''' </summary>
    Private Sub ClearDoor()
        txtDoorID.Text = String.Empty
        txtDoorName.Text = String.Empty
        txtIPIN.Text = String.Empty
        txtIPOut.Text = String.Empty
    End Sub

    '修改门或读卡器信息
    Private Sub btnSaveDoor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveDoor.Click
        If Not Pool.Verify.IsPureNumberAndNotEmptyInTextBox(txtDoorID) Then Return
        If Not Pool.Verify.IsNotEmptyInTextBox(txtDoorName) Then Return
        Try
            Dim door As New DBData.Door
            With door
                ' DoorID is converted from the text box, which the check above has required to be
                ' a number.
                .DoorID = txtDoorID.Text
                .TerminalID = CurrentTerminalID
                .DoorName = txtDoorName.Text.Trim
                ' With no item selected, SelectedItem is Nothing and ToString throws; the Catch
                ' below shows the message.
                .DoorIndex = cmbDoorIndex.SelectedItem.ToString
                .DoorType = cmbDoorType.SelectedIndex
                .CameraOut = txtIPOut.Text.Trim
                .CameraIN = txtIPIN.Text.Trim
                .Note = String.Empty
            End With

            ' Checks, leaving this door itself out, whether another record already exists; if so
            ' the user is sent back to pick a different index.
            If DBStore.IsExistDoorExceptMe(door) Then
                MessageBox.Show("记录已存在，请选择不同的索引号。")
                cmbDoorIndex.Focus()
                Return
            End If
            DBStore.ModifyDoor(door)
            ' The tree label follows the new door name.
            DepCtr.SelectedNode.Text = door.DoorName
            MessageBox.Show("保存成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region


#Region "联网操作"

#Region "终端读取"

    ''' <summary>
    ''' Sends the next parameter request in the chain; HandleGetInfoObject calls it again after each
    ''' accepted reply.
    ''' </summary>
    Private Sub ReadTerminal()
        ' Past the last entry the chain ends: the handler is unsubscribed and the update button is
        ' enabled, so a terminal can be written only after a complete read.
        If cmdList.Count() <= CurrentIndex Then
            RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetInfoObject
            SetTerminalButtonEnable()
            Return
        End If

        Dim currentCommand As ConfigureSystemParameterRequest.ParameterType = cmdList(CurrentIndex)
        ' The index is advanced before sending, so the command just requested is
        ' cmdList(CurrentIndex - 1), which is what HandleGetInfoObject compares replies against.
        CurrentIndex = CurrentIndex + 1
        Dim request As New Request.GetSystemParameterRequest(CurrentTid, currentCommand)
        Dim Eargz As New Service.ExecuteArgz(CurrentChID, request)
        ' Setting ReadTid lets the reply for this terminal pass the check in HandleGetInfoObject.
        ReadTid = CurrentTid
        ' Sending only queues the request; the answer comes back later through
        ' OnEntityDataArrivalEvent.
        Service.SendingQueue.Send(Eargz)

    End Sub

#End Region


#Region "读取门"

    Private Sub ReadDoor()

        ' The door is addressed by terminal ID and door index (1 to 4), not by DoorID.
        Dim req As New Request.GetDoorSettingRequest(CurrentTid, CurrentDoorIndex)
        Dim Eargz As New Service.ExecuteArgz(CurrentChID, req)

        Service.SendingQueue.Send(Eargz)

    End Sub


#End Region

    Private Sub HandleGetInfoObject(ByVal Ea As Service.ExecuteArgz)
        ' This handler is also called for other entity arrivals; command types other than these
        ' two are ignored.
        Select Case Ea.CommandType
            Case Define.CommandType.GetSystemParameter
                ' The lock keeps this check-and-advance step apart from the ReadTid reset in
                ' TreeView1_AfterSelect.
                SyncLock ReadLock
                    Dim ent As Entity.GetSystemParameterEntity = Ea.CallbackEntity
                    ' Drops a reply from another terminal or for a parameter other than the one
                    ' last asked; a reply with no entity is still accepted and advances the chain,
                    ' and DisplayTerminalPara ignores it.
                    If Ea.TerminalID <> ReadTid OrElse (ent IsNot Nothing AndAlso ent.DORTAVOParameter <> cmdList(CurrentIndex - 1)) Then Return
                    ' Controls are updated through BeginInvoke so that they are changed on the
                    ' form's UI thread.
                    BeginInvoke(New EventHandler(AddressOf DisplayTerminalPara), New Object() {Ea, EventArgs.Empty})
                    ' The next request is sent while still holding the lock, so CurrentIndex and
                    ' ReadTid stay consistent with the reply just checked.
                    ReadTerminal()
                End SyncLock
            Case Define.CommandType.GetDoorSetting
                ' A door read is one request, so the handler is removed on its first reply; door
                ' replies are not checked against ReadTid.
                RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleGetInfoObject
                ' DisplayDoorPara runs later on the UI thread.
                BeginInvoke(New Para.ExecuteArgzHandler(AddressOf DisplayDoorPara), New Object() {Ea})
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Called through BeginInvoke with the ExecuteArgz passed as the sender.
    ''' </summary>
    Public Sub DisplayTerminalPara(ByVal sender As Object, ByVal e As EventArgs)
        Dim Ea As Service.ExecuteArgz = sender
        Dim ent As Entity.GetSystemParameterEntity = Ea.CallbackEntity
        ' A reply without an entity leaves the fields unchanged.
        If IsNothing(ent) Then
            Return
        End If

        ' Each reply carries one parameter, so only the fields for that parameter are filled.
        Select Case ent.DORTAVOParameter
            Case ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress
                txt_DortavoIPAddress.Text = ent.DortavoIPAddress
            Case ConfigureSystemParameterRequest.ParameterType.DORTAVOSubnetMask
                txt_DortavoSubnetMask.Text = ent.DortavoSubnetMask
            Case ConfigureSystemParameterRequest.ParameterType.DORTAVOGateway
                txt_DortavoGateway.Text = ent.DortavoGateway
            Case ConfigureSystemParameterRequest.ParameterType.SEMACDNSServer
                txt_DortavoDNS.Text = ent.DortavoDNS
            Case ConfigureSystemParameterRequest.ParameterType.SoftwareIPAddress
                txt_SoftIPAddress.Text = ent.SoftwareIPAddress
            Case ConfigureSystemParameterRequest.ParameterType.ListenPortNumber
                txt_ListenPort.Text = ent.ListenPort
            Case ConfigureSystemParameterRequest.ParameterType.AntiPassBack
                ' The device value is used directly as the combo position.
                cbo_AntiPassBack.SelectedIndex = ent.AntiPassBack
                txt_AntiPassBack_Time.Text = ent.AntiPassBackToleranceTime
            Case ConfigureSystemParameterRequest.ParameterType.AntiDuress
                cbo_AntiDuress.SelectedIndex = ent.AntiDuress
                txt_AntiDuress_Password.Text = ent.AntiDuressPassword
            Case ConfigureSystemParameterRequest.ParameterType.NextSEMACIP
                txt_NextDortavoIP.Text = ent.NextDortavoIP
            Case ConfigureSystemParameterRequest.ParameterType.WebManagementPort
                txt_WebManagementPort.Text = ent.WebManagementPort
        End Select
    End Sub
    ''' <summary>
    ''' Runs on the thread of the last reply. As with a door, the terminal can only be written back
    ''' after its parameters have been read.
    ''' </summary>
    Private Sub SetTerminalButtonEnable()
        ' When called from a reply thread, the method posts itself to the UI thread with
        ' BeginInvoke and returns without waiting.
        If InvokeRequired Then
            BeginInvoke(New Para.EmptyHandler(AddressOf SetTerminalButtonEnable))
        Else
            btnUpdateTerminal.Enabled = CanTerminal
        End If
    End Sub

#End Region

    Private Sub btnUpdateTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateTerminal.Click
        Try
            ' The database record is saved first, the same way btnSaveTerminal_Click does it,
            ' before anything is sent to the device.
            If Not Pool.Verify.IsPureNumberAndNotEmptyInTextBox(txtTerminalID) Then Return
            If Not Pool.Verify.IsNotEmptyInTextBox(txtTerminalName) Then Return

            Dim term As New DBData.Terminal
            With term
                .Department = CurrentDid
                .TerminalID = txtTerminalID.Text.Trim
                .TerminalName = txtTerminalName.Text.Trim
                .Note = txtTerminalNote.Text.Trim
            End With
            DBStore.ModifyTerminal(term)
            Terminal.LoadTerminalFromDB()
            DepCtr.SelectedNode.Text = term.TerminalName

            ' With no channel known (OnSuccess clears it after each update), another lookup is
            ' tried; if that fails, only the database save stands and it is reported as success.
            If String.IsNullOrEmpty(CurrentChID) Then
                If Not Terminal.GetChannelID(CurrentChID, CurrentTid) Then
                    MessageBox.Show("保存成功")
                    Return
                End If

            End If
            Dim ExecuteArgzs As New List(Of Service.ExecuteArgz)
            ' Only the AntiDuress, AntiPassBack and NextSEMACIP entries of cmdList are written;
            ' any other entry is skipped by Continue For.
            For Each cmd As ConfigureSystemParameterRequest.ParameterType In cmdList
                Dim req As New Request.ConfigureSystemParameterRequest(CurrentTid, cmd)
                Dim EaR As Service.ExecuteArgz
                Select Case cmd
                    Case ConfigureSystemParameterRequest.ParameterType.AntiDuress
                        ' Mode and password are joined with a bar, e.g. selected index 1 and
                        ' password 1234 give "1|1234".
                        req.Value = CStr(cbo_AntiDuress.SelectedIndex) & "|" & txt_AntiDuress_Password.Text.Trim
                    Case ConfigureSystemParameterRequest.ParameterType.AntiPassBack
                        ' Same layout, e.g. selected index 1 and tolerance time 30 give "1|30".
                        req.Value = CStr(cbo_AntiPassBack.SelectedIndex) & "|" & txt_AntiPassBack_Time.Text.Trim
                    Case ConfigureSystemParameterRequest.ParameterType.NextSEMACIP
                        req.Value = txt_NextDortavoIP.Text.Trim
                    Case Else
                        Continue For
                End Select
                EaR = New Service.ExecuteArgz(CurrentChID, req)
                ExecuteArgzs.Add(EaR)
            Next

            ' SaveConfiguration is added after the three writes, so it is last in the list given
            ' to the executor.
            Dim Ear0 As New Request.ConfigureSystemParameterRequest(CurrentTid, ConfigureSystemParameterRequest.ParameterType.SaveConfiguration)
            Dim Ea As New Service.ExecuteArgz(CurrentChID, Ear0)
            ExecuteArgzs.Add(Ea)

            Dim FunOnSucess As New Executor.OnSuccessHandler(AddressOf OnSuccess)
            ' The executor form runs the requests and calls OnSuccess; ShowDialog blocks until it
            ' closes.
            Dim f As Form = Executor.CreateForm(ExecuteArgzs, FunOnSucess)
            f.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub OnSuccess()
        ' After a successful update the channel is shut down.
        Service.CurrentService.ShutDown(CurrentChID)
        CurrentChID = String.Empty  'do not shutdown again
    End Sub

    Public Sub DisplayDoorPara(ByVal Ea As Service.ExecuteArgz)
        Try
            Dim door As Entity.GetDoorSettingEntity = Ea.CallbackEntity
            If Ea.IsCompleted Then
                ' The door can only be written back after a successful read, though a value that a
                ' field refuses (a new door's zeros) ends the display below.
                btnUpdateDoor.Enabled = CanTerminal
                ' Each time-zone value is looked up in Zonelst and its position becomes the combo
                ' index, e.g. a value equal to Zonelst(3) selects item 3; a value not in Zonelst
                ' leaves that combo as it was.
                Dim i As Integer
                For i = 0 To Zonelst.Count - 1
                    If door.FirstSpecifiedCardINTimeZoneIndex = Zonelst(i) Then
                        cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.MultipleBadgeAndAdminPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.MultipleBadgeAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.MultipleBadgeTimeZoneIndex = Zonelst(i) Then
                        cbo_MultipleBadgeTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.CardAndAdminPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.AdminPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_AdminPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.CardAndPersonalPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.CommonPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.CardOnlyTimeZoneIndex = Zonelst(i) Then
                        cbo_CardOnlyTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.CardOrCommonPasswordTimeZoneIndex = Zonelst(i) Then
                        cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.LockReleaseTimeZoneIndex = Zonelst(i) Then
                        cbo_LockReleaseTimeZoneIndex.SelectedIndex = i
                    End If
                    If door.ExitButtonTimeZoneIndex = Zonelst(i) Then
                        cbo_ExitButtonTimeZoneIndex.SelectedIndex = i
                    End If
                Next


                ' The remaining values are used directly as combo positions or numeric values.
                cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex = door.MultipleBadgeTimeZoneIndex_DoubleTriple

                cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex = door.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple

                cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex = door.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple

                cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex = door.LockReleaseTimeZoneIndex_AfterFirstCardNeeded

                ' A NumericUpDown rejects a value outside its Minimum and Maximum with an
                ' exception, which ends the display here and is shown by the Catch below.
                nup_AntiPassBackINLevel.Value = door.AntiPassBackINLevel
                nup_AntiPassBackOutLevel.Value = door.AntiPassBackOutLevel

                cbo_DualInterlockingChecking.SelectedIndex = door.DualInterlockingChecking

                cbo_RemoteGrantNeeded.SelectedIndex = door.RemoteGrantNeeded

                nup_LockReleaseTime.Value = door.LockReleaseTime

                nup_DoorOpenDelayTime.Value = door.DoorOpenDelayTime

                cbo_AccessLogRecord.SelectedIndex = door.AccessLogRecord
                cbo_DoorSensorMode.SelectedIndex = door.DoorSensorMode
            Else
                ' A failed read shows the device error and leaves btnUpdateDoor disabled.
                MessageBox.Show(Ea.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
