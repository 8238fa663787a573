' Gates the terminal-and-door form by access rights, updates a door's record and pushes its
' settings to the device, and deletes terminals or doors. SetRight runs against an AppAccession
' and disables panels and buttons; it also clears the CanDB and CanTerminal flags. A door update
' validates the inputs and rejects a duplicate door. It then writes the database and renames the
' selected tree node. After that it sends a DoorSettingRequest through an Executor dialog on the
' current channel. The delete handlers ask for confirmation, remove the database rows and only
' then drop the selected node from the DepCtr tree.
Imports Pool
Imports TaldaLia
Partial Public Class frm_TerminalAndDoor
    Inherits System.Windows.Forms.Form
    Implements IForm

#Region "权限开关"
    ''' <summary>
    ''' Without Read, the three containers are disabled, so the finer checks are skipped. The
    ''' WriteDatabase and OperateTerminal checks are independent of each other, and this method only
    ''' ever clears CanDB and CanTerminal, never sets them back.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Acc.Read Then
            pnlLeft.Enabled = False
            pnlTop.Enabled = False
            TabControl1.Enabled = False
        Else
            ' Both update buttons also appear in the OperateTerminal block because a door update
            ' writes the database and also talks to the terminal; losing either right disables
            ' them.
            If Not Acc.WriteDatabase Then
                btnAddDoor.Enabled = False
                btnAddTerminal.Enabled = False
                btnSaveDoor.Enabled = False
                btnSaveTerminal.Enabled = False
                btnUpdateTerminal.Enabled = False
                btnUpdateDoor.Enabled = False
                btnDeleteTerminal.Enabled = False
                btnDeleteDoor.Enabled = False

                CanDB = False
            End If
            If Not Acc.OperateTerminal Then
                btnUpdateDoor.Enabled = False
                btnUpdateTerminal.Enabled = False

                CanTerminal = False
            End If
        End If
    End Sub
#End Region

#Region "成员变量"
#End Region

#Region "通道"

    Private Sub btnUpdateDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDoor.Click
        Try
            ' Checks run in order and the handler stops at the first failure: the door ID must be
            ' non-empty and purely numeric, then the name must be non-empty.
            If Not Verify.IsPureNumberAndNotEmptyInTextBox(txtDoorID) Then
                Exit Sub
            End If
            If Not Verify.IsNotEmptyInTextBox(txtDoorName) Then
                Exit Sub
            End If

            Dim Door As New DBData.Door
            With Door
                .DoorID = txtDoorID.Text
                .TerminalID = CurrentTerminalID
                .DoorName = txtDoorName.Text.Trim
                ' If no door index is selected, SelectedItem is Nothing and ToString throws; the
                ' outer Catch shows that message and nothing is saved.
                .DoorIndex = cmbDoorIndex.SelectedItem.ToString
                ' The combo's position is cast straight to Para.TypeOfDoor, so the combo's item
                ' order must follow the enum's order.
                .DoorType = CType(cmbDoorType.SelectedIndex, Para.TypeOfDoor)
                .CameraOut = txtIPOut.Text.Trim
                .CameraIN = txtIPIN.Text.Trim
                .Note = String.Empty
                ' radOut picks the out camera; any other state, including neither radio checked,
                ' falls back to the in camera.
                If radOut.Checked Then
                    .DefaultCamera = DBData.Door.DefaultCameraType.OutCamera
                Else
                    .DefaultCamera = DBData.Door.DefaultCameraType.InCamera
                End If
            End With

            ' The duplicate check leaves out this door's own record; on a clash nothing is written
            ' and focus moves to the door-index combo so the user can choose another channel
            ' number.
            If Not Module1.DBStore.IsExistDoorExceptMe(Door) Then
                Module1.DBStore.ModifyDoor(Door)
                ' The tree node is renamed only after ModifyDoor returns, so a failed save leaves
                ' the old name shown.
                DepCtr.SelectedNode.Text = Door.DoorName
                ' The channel ID is looked up from CurrentTid only when it is not known yet. If
                ' GetChannelID returns False, the database save stands, "保存成功" is reported and no
                ' settings are sent to the device.
                If String.IsNullOrEmpty(CurrentChID) Then
                    If Not Terminal.GetChannelID(CurrentChID, CurrentTid) Then
                        MessageBox.Show("保存成功")
                        Exit Sub
                    End If
                End If

                ' Each time-zone entry maps the combo's selected position through Zonelst. For
                ' example, CardOnlyTimeZone with index 2 sends Zonelst(2). The second value is 0
                ' or a companion combo's index, as with the MultipleBadge types or the
                ' after-first-card choice for lock release.
                Dim para As New List(Of TaldaLia.Request.DoorSettingRequest.DoorPara)()
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.FirstAdminCardInTimeZone, Zonelst(cbo_FirstSpecifiedCardINTimeZoneIndex.SelectedIndex), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.MultipleBadgeAndAdminPasswordTimeZone, Zonelst(cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.SelectedIndex))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.MultipleBadgeAndPersonalPasswordTimeZone, Zonelst(cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.SelectedIndex))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.MultipleBadgeTimeZone, Zonelst(cbo_MultipleBadgeTimeZoneIndex.SelectedIndex), cbo_MultipleBadgeTimeZoneIndex_Type.SelectedIndex))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.CardAndAdminPasswordTimeZone, Zonelst(cbo_CardAndAdminPasswordTimeZoneIndex.SelectedIndex), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.AdminPasswordTimeZone, Zonelst(cbo_AdminPasswordTimeZoneIndex.SelectedIndex), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.CardAndPersonalPasswordTimeZone, Zonelst(cbo_CardAndPersonalPasswordTimeZoneIndex.SelectedIndex), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.CommonPasswordTimeZone, Zonelst(cbo_CommonPasswordTimeZoneIndex.SelectedIndex), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.CardOnlyTimeZone, Zonelst(cbo_CardOnlyTimeZoneIndex.SelectedIndex), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.CardOrCommonPasswordTimeZone, Zonelst(cbo_CardOrCommonPasswordTimeZoneIndex.SelectedIndex), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.LockReleaseTimeZone, Zonelst(cbo_LockReleaseTimeZoneIndex.SelectedIndex), cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.SelectedIndex))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.ExitButtonTimeZone, Zonelst(cbo_ExitButtonTimeZoneIndex.SelectedIndex), 0))
                ' Anti-passback sends both numeric levels as its two values, in-level first and
                ' out-level second.
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.AntiPassBack, Convert.ToInt32(nup_AntiPassBackINLevel.Value), Convert.ToInt32(nup_AntiPassBackOutLevel.Value)))
                ' From here on, combo settings send their raw SelectedIndex without going through
                ' Zonelst, and numeric boxes send their value as Int32.
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.DualInterlockingChecking, cbo_DualInterlockingChecking.SelectedIndex, 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.RemoteGrantNeeded, cbo_RemoteGrantNeeded.SelectedIndex, 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.LockReleaseTime, Convert.ToInt32(nup_LockReleaseTime.Value), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.DoorOpenDelayTime, Convert.ToInt32(nup_DoorOpenDelayTime.Value), 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.AccessLogRecord, cbo_AccessLogRecord.SelectedIndex, 0))
                para.Add(New TaldaLia.Request.DoorSettingRequest.DoorPara(TaldaLia.Request.DoorSettingRequest.ParameterType.DoorSensorMode, cbo_DoorSensorMode.SelectedIndex, 0))
                ' The request is built for CurrentTid and CurrentDoorIndex and wrapped in a single
                ' ExecuteArgz for the resolved channel.
                Dim req As New Request.DoorSettingRequest(CurrentTid, CurrentDoorIndex, para)
                Dim arg As New Service.ExecuteArgz(CurrentChID, req)
                Dim argz As New List(Of Service.ExecuteArgz)
                argz.Add(arg)
                Dim f = Executor.CreateForm(argz, Nothing, "")
                ' The Finally disposes the executor form even if ShowDialog throws.
                Try
                    f.ShowDialog()
                Finally
                    f.Dispose()
                End Try
            Else

                MessageBox.Show("记录已存在。请选择不同的通道编号")
                cmbDoorIndex.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "删除"
    ''' <summary>
    ''' The database row is deleted by Did first, and then Terminal.RemoveFromDB gets a one-element
    ''' list with that same Did. An exception at either step skips the node removal, so the tree
    ''' keeps the terminal.
    ''' </summary>
    Private Sub btnDeleteTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTerminal.Click
        If MessageBox.Show("确定删除选定的控制器?", btnDeleteTerminal.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            Dim term As New DBData.CommonDepartment
            term.Department = DepCtr.GetSelectedDepartmentString()
            term.Did = DepCtr.GetSelectedDid()
            DBStore.DeleteTerminal(term.Did)
            Dim did As New List(Of Integer)
            did.Add(term.Did)
            Terminal.RemoveFromDB(did)
            ' The selected node is removed from its parent's collection; this assumes the
            ' selection is a child node, not a root.
            DepCtr.SelectedNode.Parent.Nodes.Remove(DepCtr.SelectedNode)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same confirm, delete, then remove-node order as the terminal delete, but only
    ''' DBStore.DeleteDoor is called.
    ''' </summary>
    Private Sub btnDeleteDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteDoor.Click
        If MessageBox.Show("确定删除选定的通道?", btnDeleteDoor.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            Dim door As New DBData.CommonDepartment
            door.Department = DepCtr.GetSelectedDepartmentString()
            door.Did = DepCtr.GetSelectedDid()
            DBStore.DeleteDoor(door.Did)
            DepCtr.SelectedNode.Parent.Nodes.Remove(DepCtr.SelectedNode)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try
    End Sub

#End Region

End Class
