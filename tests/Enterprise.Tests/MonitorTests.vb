Imports Pool
Imports Solledex

''' <summary>
''' The monitors, the control centre, the terminal set-up, visitors, devices and lifts, behind the trial
''' gate with stubs/Terminal online as terminal 1 (OnlineTerminal), their dialogs answered by Dialogs.
''' </summary>
<Collection("SqlServer")>
Public Class MonitorTests
    Implements IClassFixture(Of OnlineTerminal), IDisposable

    ''' <summary>
    ''' The class fixture is shared by every test of the class. F.T is the terminal stub, told
    ''' through Tell to send logs and captures.
    ''' </summary>
    Private ReadOnly F As OnlineTerminal
    ' The doors a test adds to terminal 1, which other tests' terminal 1 does not have; Dispose deletes them.
    Private ReadOnly AddedDoors As New List(Of Integer)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so AddedDoors is per test, while the fixture is
    ''' shared.
    ''' </summary>
    Public Sub New(ByVal Fixture As OnlineTerminal)
        F = Fixture
    End Sub

    ''' <summary>
    ''' Runs after each test and deletes only the doors that this test added. Doors already in the
    ''' database stay.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AddedDoors.ForEach(AddressOf Module1.DBStore.DeleteDoor)
    End Sub

    ''' <summary>
    ''' The ID of door DoorIndex of terminal 1, added when the database has none.
    ''' </summary>
    Private Function DoorOf(ByVal DoorIndex As Integer) As Integer
        ' Nothing and DBNull are both taken as no such door.
        Dim ID As Object = DBCommon.ExecuteScalar("select DoorID from Door where TerminalID=1 and DoorIndex=" & DoorIndex)
        If ID IsNot Nothing AndAlso Not IsDBNull(ID) Then Return CInt(ID)
        ' The new door is named "门" followed by its index. AddDoor is expected to fill D.DoorID,
        ' which is then recorded for Dispose.
        Dim D As New DBData.Door With {.TerminalID = 1, .DoorIndex = DoorIndex, .DoorName = "门" & DoorIndex}
        Module1.DBStore.AddDoor(D)
        AddedDoors.Add(D.DoorID)
        Return D.DoorID
    End Function

    ''' <summary>
    ''' Condition is pasted into the where clause as SQL text, so callers pass whole predicates such
    ''' as "EventID=47" or "CardNo='…' and DoorNo=2".
    ''' </summary>
    Private Shared Function DoorLogCount(ByVal Condition As String) As Integer
        Return CInt(DBCommon.ExecuteScalar("select count(*) from DoorLog where TerminalID=1 and " & Condition))
    End Function

    ' Jobs 26, 28, 79, 80, 42: the listener takes the log, the event centre saves it and the text monitor (which
    ' opens another of itself in a window of its own) shows it with the person's department by name, and the
    ' person log report; once its setting chooses the captured images, the monitor shows the terminal's image.
    <Fact>
    Public Sub RealtimeLog_IsSaved_AndShownInTheTextMonitorAndThePersonLog()
        ' Only event 6 is activated for the image monitor, and MonitorType is emptied. The setting
        ' dialog then shows the realtime mode checked, which is captured as WasText.
        Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"a", "6"}}, "MonitorImage/ActivatedEvent")
        Func.WriteConfig("MonitorImage/MonitorType", "")
        Dim Did As String = Nothing
        ' AddHouse hands back the new department's ID through Did. Owner 4321 is put in it, so the
        ' monitor line names the department as 监控花园\6-601.
        AddHouse(Solledex.Para.TypeOfDepartment.Owner, "监控花园", "6-601", 0, Did)
        Module1.DBStore.AddOwner(New DBData.Owner With {.UserID = 4321, .UserName = "韩九", .DepType = Solledex.Para.TypeOfPerson.House, .Department = Did, .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today})
        ' A small JPEG in a temp file, whose path is passed to the stub in the capture line. It is
        ' deleted only after the monitors are disposed.
        Dim Jpeg As String = IO.Path.GetTempFileName
        Using Picture As New Bitmap(8, 6)
            Picture.Save(Jpeg, Imaging.ImageFormat.Jpeg)
        End Using
        Dim Monitor As New frm_Monitor_Text
        Dim WasText As Boolean
        Using Main As Form = Gate.AddForm(Monitor), D As New Dialogs()
            ' The fields match the DoorLog check below: door 2, event 6, user 4321 (the owner just
            ' added) and card 87654321.
            F.T.Tell("log 1 2 6 4321 87654321")
            ' Polled, because the log comes in through the listener and the event centre on other
            ' threads.
            Assert.True(WaitUntil(Function() Monitor.Controls.Find("txt_DateTime", True).Any(Function(C) C.Text.Contains("卡号:87654321") AndAlso C.Text.Contains("部门:监控花园\6-601"))))
            ' Answers the setting dialog that btn_SETTING opens below. It records whether realtime
            ' mode was loaded, switches to captured images and confirms. The second function looks
            ' for a checked mode button on the dialog.
            D.Answer(Of frm_Monitor_Image_Setting)(Sub(Dlg)
                                                       WasText = Find(Of RadioButton)(Dlg, "rad_MonitorRealTime").Checked
                                                       Find(Of RadioButton)(Dlg, "rad_MonitorCapturedImage").Checked = True
                                                       Click(Dlg, "btn_OK")
                                                   End Sub, Function(Dlg) Find(Of GroupBox)(Dlg, "grp_MonitorMode").Controls.OfType(Of RadioButton).Any(Function(R) R.Checked))
            Find(Of ToolStrip)(Monitor, "ToolStrip1").Items("btn_setting").PerformClick()
            ' Shows that the empty MonitorType loaded as realtime mode.
            Assert.True(WasText)
            ' Event 6 is the activated one, so the new row must carry both the card number and the
            ' picture from the temp file.
            F.T.Tell("capture 1 2 6 4321 12121212 " & Jpeg)
            Assert.True(WaitUntil(Function() Find(Of Control)(Monitor, "pnl_Main").Controls.OfType(Of RealtimeMonitorControl).Any(
                                      Function(R) Find(Of Control)(R, "txt_DateTime").Text.Contains("卡号:12121212") AndAlso Find(Of PictureBox)(R, "pic_Realtime").Image IsNot Nothing)))
            ' The second monitor is found among the open forms as the one that is not Monitor.
            ' Single fails unless there is exactly one, and Using closes it.
            Find(Of ToolStrip)(Monitor, "ToolStrip1").Items("btn_NewWindow").PerformClick()
            Using Another As Form = Application.OpenForms.OfType(Of frm_Monitor_Text).Single(Function(W) W IsNot Monitor)
                Assert.True(Another.TopLevel)
            End Using
        End Using
        IO.File.Delete(Jpeg)
        ' The saved row is waited for, because the event centre writes it asynchronously.
        Assert.True(WaitUntil(Function() DoorLogCount("CardNo='87654321' and EventID=6 and DoorNo=2") = 1))
        ' The report is built with 1. Its search must return the card logged above.
        Dim Report As New frmReportCar_Log(1)
        Using Main As Form = Gate.AddForm(Report)
            Find(Of Button)(Report, "btnFind").PerformClick()
            Dim Grid As DataGridView = Find(Of DataGridView)(Report, "DataGridView1")
            Assert.Contains(Grid.Rows.Cast(Of DataGridViewRow), Function(R) Convert.ToString(R.Cells("CardNo").Value) = "87654321")
        End Using
    End Sub

    ' Jobs 27, 71: the control centre opens a door of the selected terminal, then downloads the log the terminal
    ' made of it into DoorLog; downloads again and again, each finished (the terminal's answer may come before
    ' the progress row has its window handle).
    <Fact>
    Public Sub ControlCenter_OpensDoor_AndDownloadsTheTerminalsLogs()
        Dim Center As New frm_ControlCenter
        Using Main As Form = Gate.AddForm(Center), D As New Dialogs()
            Dim Grid As DataGridView = Find(Of DataGridView)(Center, "dgv1")
            ' Waits until terminal 1 appears, because the grid fills from the online list
            ' asynchronously.
            Assert.True(WaitUntil(Function() Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) CStr(R.Cells("TerminalIDColumn").Value) = "1")))
            ' Clears first so that only terminal 1's row is selected and the commands go to it
            ' alone.
            Grid.ClearSelection()
            Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("TerminalIDColumn").Value) = "1").Selected = True
            ' The list view shows the stub terminal's MAC for the selected terminal.
            Assert.Contains(Find(Of ListView)(Center, "ListView1").Items.Cast(Of ListViewItem), Function(I) I.SubItems(1).Text = TerminalFixture.Mac)
            ' A count taken before the open, so the check after needs only an increase and does
            ' not depend on rows left by other tests.
            Dim Before As Integer = DoorLogCount("EventID=47")
            CType(Find(Of ToolStrip)(Center, "ToolStrip1").Items("btn_OpenDoor"), ToolStripDropDownButton).DropDownItems("mnu_Door1").PerformClick()
            Find(Of ToolStrip)(Center, "ToolStrip1").Items("btn_DownloadLog").PerformClick()
            ' One message for the door opening and one for the download, which reports its amount.
            Assert.Equal(2, D.Messages.Count)
            Assert.StartsWith("执行成功", D.Messages(0))
            Assert.StartsWith("执行成功.Amount:", D.Messages(1))
            Assert.True(WaitUntil(Function() DoorLogCount("EventID=47 and DoorNo=1") > Before))
            ' The first download took every log, so each of these twenty reports an amount of 0. A
            ' total of 22 (2 + 20) shows that every download finished with a message.
            For i As Integer = 1 To 20
                Find(Of ToolStrip)(Center, "ToolStrip1").Items("btn_DownloadLog").PerformClick()
            Next
            Assert.All(D.Messages.Skip(2), Sub(M) Assert.Equal("执行成功.Amount:0", M))
            Assert.Equal(22, D.Messages.Count)
        End Using
    End Sub

    ' Jobs 23, 24: the gate setting (门岗设置, a dialog of the menu) names the person entrance, which the open
    ' gate monitor then opens; the terminal answers.
    <Fact>
    Public Sub GateMonitor_OpensTheEntranceDoorItsSettingNames()
        ' DoorOf makes sure door 1 exists. The emptied InDoorID leaves btnInDoor disabled until
        ' the setting names a door.
        Dim DoorID As Integer = DoorOf(1)
        Func.WriteConfig("Monitor/Door/InDoorID", "")
        Dim Monitor As New frm_Monitor_Door
        Using Main As Form = Gate.AddForm(Monitor), D As New Dialogs()
            ' The door combo items begin with the door ID in brackets, so "[ID]" picks door 1
            ' whatever its name.
            D.Answer(Of frm_Monitor_Door_Setting)(Sub(Dlg)
                                                      Dim Doors As ComboBox = Find(Of ComboBox)(Dlg, "cmbInDoor")
                                                      Doors.SelectedItem = Doors.Items.Cast(Of String).First(Function(I) I.StartsWith("[" & DoorID & "]"))
                                                      Click(Dlg, "btnOK")
                                                  End Sub)
            Assert.False(Find(Of Button)(Monitor, "btnInDoor").Enabled)
            ' The setting dialog is opened here directly and answered by Dialogs. Its choice must
            ' land in Monitor/Door/InDoorID.
            Using Setting As New frm_Monitor_Door_Setting
                Setting.ShowDialog()
            End Using
            Assert.Equal(DoorID.ToString, Func.GetNodeValue("Monitor/Door/InDoorID"))
            ' The monitor now opens the named door, and only the terminal's answer is expected as
            ' a message.
            Find(Of Button)(Monitor, "btnInDoor").PerformClick()
            Assert.StartsWith("执行成功", Assert.Single(D.Messages))
        End Using
    End Sub

    ' Jobs 25, 72: a map added with door 1 on it; the door's light goes grey when the terminal reports its
    ' reader off, and lights again when it is back; the map renamed keeps its door.
    <Fact>
    Public Sub MapAdded_WithADoorWhoseLightFollowsTheTerminal()
        Dim DoorID As Integer = DoorOf(1)
        ' Size mode 3 is the one that gives the 48×48 door icon checked below.
        Func.WriteConfig("MonitorMap/DoorIconSizeMode", "3")
        Dim Map As New frm_Monitor_Map
        Using Main As Form = Gate.AddForm(Map)
            Using D As New Dialogs()
                D.Answer(Of frm_Monitor_Map_Add)(Sub(Dlg)
                                                     Find(Of TextBox)(Dlg, "txt_Name").Text = "一号楼"
                                                     ' A blank 200×100 bitmap serves as the map image.
                                                     ' The door list items are DataRowViews, matched on
                                                     ' their DoorID column.
                                                     Find(Of PictureBox)(Dlg, "pic_Image").Image = New Bitmap(200, 100)
                                                     Dim Doors As CheckedListBox = Find(Of CheckedListBox)(Dlg, "lst_Door")
                                                     For i As Integer = 0 To Doors.Items.Count - 1
                                                         If CInt(CType(Doors.Items(i), DataRowView)("DoorID")) = DoorID Then Doors.SetItemChecked(i, True)
                                                     Next
                                                     Click(Dlg, "btn_OK")
                                                 End Sub)
                CType(Find(Of ToolStrip)(Map, "ToolStrip1").Items("btn_Add_Tool"), ToolStripButton).PerformClick()
            End Using
            Dim Tree As TreeView = Find(Of TreeView)(Map, "Tree_MapName")
            ' Last picks the newest map of that name, in case another run left one.
            Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode).Last(Function(N) N.Text = "一号楼")
            Dim Light As LightControl = Find(Of PictureBox)(Map, "Pic_MainMap").Controls.OfType(Of LightControl).Single()
            ' The light counts as lit while its top-left pixel is white, and as out once that
            ' pixel changes.
            Dim IsLit As Func(Of Boolean) = Function() CType(Find(Of PictureBox)(Light, "pic_Image").Image, Bitmap).GetPixel(0, 0).ToArgb() = Color.White.ToArgb()
            Assert.Equal(DoorID, Light.DoorID)
            Assert.Equal(New Size(48, 48), Find(Of PictureBox)(Light, "pic_Image").Size)
            Assert.True(IsLit())
            ' Event 30 on door 1 turns the light off, and event 29 below turns it on again.
            F.T.Tell("log 1 1 30 0 0")
            Assert.True(WaitUntil(Function() Not IsLit()))
            ' After two seconds of keep-alives, the light must still be out. The keep-alives
            ' therefore do not relight the door.
            Threading.Thread.Sleep(2000) ' the keep-alives that follow say the same
            Assert.False(IsLit())
            F.T.Tell("log 1 1 29 0 0")
            Assert.True(WaitUntil(IsLit))
            Dim Checked As Integer
            Using D As New Dialogs()
                ' The modify dialog loads the map's doors; Checked must be 1, the door ticked when
                ' the map was added. Then it renames the map.
                D.Answer(Of frm_Monitor_Map_Add)(Sub(Dlg)
                                                     Checked = Find(Of CheckedListBox)(Dlg, "lst_Door").CheckedItems.Count
                                                     Find(Of TextBox)(Dlg, "txt_Name").Text = "一号楼大堂"
                                                     Click(Dlg, "btn_OK")
                                                 End Sub)
                CType(Find(Of ToolStrip)(Map, "ToolStrip1").Items("btn_Modify_Tool"), ToolStripButton).PerformClick()
            End Using
            Assert.Equal(1, Checked)
            Assert.Contains(Tree.Nodes.Cast(Of TreeNode), Function(N) N.Text = "一号楼大堂")
        End Using
        ' The map's point, looked up by the new name, still refers to the door.
        Assert.Equal(DoorID, CInt(DBCommon.ExecuteScalar("select DoorID from MapPoint where MapID=(select MapID from MapPhoto where Name='一号楼大堂')")))
    End Sub

    ' Job 52: a terminal and a door added under a new zone; the terminal's parameters pushed (it restarts and
    ' reads them back) and then the door's settings.
    <Fact>
    Public Sub TerminalAndDoor_Added_AndTheirParametersPushed()
        ' Door 2 of terminal 1 is removed first, so btnAddDoor creates it anew and DoorOf(2) later
        ' finds that new row.
        DBCommon.ExecuteNonQuery("delete from Door where TerminalID=1 and DoorIndex=2")
        Dim Setup As New frm_TerminalAndDoor
        Using Main As Form = Gate.AddForm(Setup), D As New Dialogs()
            Dim Tree As TreeView = Find(Of TreeView)(Setup, "TreeView1")
            ' Searches the whole tree, parents before children, and returns the first node with
            ' the text.
            Dim Pick As Func(Of String, TreeNode) = Function(Text) Tree.Nodes.Cast(Of TreeNode).SelectMany(Function(N) Flatten(N)).First(Function(N) N.Text = Text)
            ' Queues the text for the input box that the next menu click opens. Here it is the
            ' zone name, then the terminal ID "1" and the door index "2".
            D.Input("一区")
            Tree.ContextMenuStrip.Items("mnuAdd").PerformClick()
            Tree.SelectedNode = Pick("一区")
            D.Input("1")
            Find(Of Button)(Setup, "btnAddTerminal").PerformClick()
            Tree.SelectedNode = Pick("1")
            ' btnUpdateTerminal is enabled only once the terminal's parameters have loaded.
            Assert.True(WaitUntil(Function() Find(Of Button)(Setup, "btnUpdateTerminal").Enabled))
            D.Input("2")
            Find(Of Button)(Setup, "btnAddDoor").PerformClick()
            Find(Of ComboBox)(Setup, "cbo_AntiDuress").SelectedIndex = 1
            Find(Of TextBox)(Setup, "txt_AntiDuress_Password").Text = "123"
            Find(Of ComboBox)(Setup, "cbo_AntiPassBack").SelectedIndex = 1
            Find(Of TextBox)(Setup, "txt_AntiPassBack_Time").Text = "30"
            Find(Of TextBox)(Setup, "txt_NextDortavoIP").Text = "192.168.1.20"
            ' The old channel is kept, so the restart after the push shows up as a different,
            ' non-empty channel.
            Dim Channel As String = Terminal.GetChannelID(1)
            Find(Of Button)(Setup, "btnUpdateTerminal").PerformClick()
            Assert.StartsWith("执行成功", Assert.Single(D.Messages))
            Assert.True(WaitUntil(Function() Terminal.GetChannelID(1) <> Channel AndAlso Terminal.GetChannelID(1) <> ""))
            ' Moving to the zone and back reloads the terminal's parameters as the terminal reads
            ' them back.
            Tree.SelectedNode = Pick("一区")
            Tree.SelectedNode = Pick("1")
            Assert.True(WaitUntil(Function() Find(Of TextBox)(Setup, "txt_NextDortavoIP").Text = "192.168.1.20"))
            Assert.Equal("123", Find(Of TextBox)(Setup, "txt_AntiDuress_Password").Text)
            ' A door node's Name holds its DoorID.
            Assert.Equal(DoorOf(2).ToString, Pick("2").Name)
            ' The new door has no settings yet: they read as 0, which the lock release time refuses.
            Tree.SelectedNode = Pick("2")
            Assert.True(WaitUntil(Function() Find(Of ComboBox)(Setup, "cbo_CardOnlyTimeZoneIndex").SelectedIndex = 0))
            Find(Of NumericUpDown)(Setup, "nup_LockReleaseTime").Value = 5
            Find(Of NumericUpDown)(Setup, "nup_DoorOpenDelayTime").Value = 10
            Find(Of ComboBox)(Setup, "cbo_AccessLogRecord").SelectedIndex = 1
            Find(Of ComboBox)(Setup, "cbo_DoorSensorMode").SelectedIndex = 1
            Find(Of ComboBox)(Setup, "cbo_CardOnlyTimeZoneIndex").SelectedIndex = 1
            Find(Of Button)(Setup, "btnUpdateDoor").PerformClick()
            Assert.StartsWith("执行成功", D.Messages.Last)
            ' Selecting away and back reloads the door's settings from the terminal.
            Tree.SelectedNode = Pick("1")
            Tree.SelectedNode = Pick("2")
            Assert.True(WaitUntil(Function() Find(Of NumericUpDown)(Setup, "nup_LockReleaseTime").Value = 5))
            Assert.Equal(1, Find(Of ComboBox)(Setup, "cbo_CardOnlyTimeZoneIndex").SelectedIndex)
            ' Away from the door, its settings can no longer be written.
            Tree.SelectedNode = Pick("一区")
            ' The button is disabled while a zone is selected.
            Assert.False(Find(Of Button)(Setup, "btnUpdateDoor").Enabled)
            Tree.SelectedNode = Pick("2")
            ' Deleting the door, then the zone with its terminal, leaves the terminal tree as it was.
            Find(Of Button)(Setup, "btnDeleteDoor").PerformClick()
            Tree.SelectedNode = Pick("一区")
            ' Deleting the zone removes the terminal's row as well, which the count below checks.
            Tree.ContextMenuStrip.Items("mnuDelete").PerformClick()
            Assert.Equal(0, CInt(DBCommon.ExecuteScalar("select count(*) from Door where TerminalID=1 and DoorIndex=2")))
            Assert.Equal(0, CInt(DBCommon.ExecuteScalar("select count(*) from Terminal where TerminalID=1")))
        End Using
    End Sub

    ''' <summary>
    ''' Runs Body with terminal 1 in a zone of the terminal tree, where the door trees find it; the zone
    ''' and the terminal's row go again after.
    ''' </summary>
    Private Shared Sub WithTerminalInZone(ByVal Body As Action)
        ' A new zone in the terminal tree, with terminal 1 added under it. Only the zone is
        ' deleted in Finally, and that runs even when Body's asserts fail.
        Dim Zone As New DBData.CommonDepartment With {.Department = "二区"}
        Zone.Did = Module1.DBStore.AddTerminalDepartment(Zone)
        Module1.DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 1, .TerminalName = "二区大门", .Department = Zone.Did})
        Try
            Body()
        Finally
            Module1.DBStore.DeleteTerminalDepartment(Zone)
        End Try
    End Sub

    ''' <summary>
    ''' A user as terminal 1 keeps it.
    ''' </summary>
    Private Shared Function UserOnTerminal(ByVal UserID As UInteger) As TaldaLia.Entity.GetUserDataEntity
        ' Asks terminal 1 on its current channel for the user's data. SendAndReceive waits for the
        ' reply.
        Dim Ea As New TaldaLia.Service.ExecuteArgz(Terminal.GetChannelID(1), New TaldaLia.Request.GetUserDataRequest(1, UserID))
        Dim Reply As TaldaLia.Service.ExecuteArgz = New TaldaLia.Service.Actor(Ea).SendAndReceive()
        ' When the request fails, an empty entity is returned, so the caller's asserts compare
        ' against its defaults instead of throwing.
        Return If(Reply.IsCompleted, CType(Reply.CallbackEntity, TaldaLia.Entity.GetUserDataEntity), New TaldaLia.Entity.GetUserDataEntity)
    End Function

    ' Jobs 29, 30, 31: a visitor signed in with a temporary card, signed out, and found in the visitor log. Door
    ' rights go only to a card of the licence's card list (which Law.ini loads behind the trial gate): the
    ' licensed card's door is stored under the visitor's user ID and the card sent, enabled, to the terminal.
    <Fact>
    Public Sub Visitor_SignedInWithATemporaryCard_AndSignedOut()
        Dim House As String = Module1.DBStore.AddOwnerDepartment(New DBData.CommonDepartment With {.Department = "三栋"})
        Module1.DBStore.AddOwner(New DBData.Owner With {.UserID = 7301, .UserName = "李四", .DepType = Solledex.Para.TypeOfPerson.House, .Department = House,
                                                        .PersonalPhone = "13800000000", .CarNo = "", .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today})
        ' AddCardNo is reached by reflection and puts 99000001 on the licence's card list.
        ' 99000009 stays off that list, which yields the first message below.
        GetType(frm_Visitor_Add).Assembly.GetType("Solledex.Law").GetMethod("AddCardNo").Invoke(Nothing, {New String() {"99000001"}})
        Dim Door As Integer = DoorOf(1)
        Dim Visit As New frm_Visitor_Add
        WithTerminalInZone(
            Sub()
                Using Main As Form = Gate.AddForm(Visit), D As New Dialogs()
                    ' The owner search picks the first row found by name.
                    D.Answer(Of frmFindOwner)(Sub(Dlg)
                                                  Find(Of ComboBox)(Dlg, "cmbBox").SelectedValue = "UserName"
                                                  Find(Of TextBox)(Dlg, "txtValue").Text = "李四"
                                                  Click(Dlg, "btnFind")
                                                  Find(Of DataGridView)(Dlg, "DataGridView1").Rows(0).Selected = True
                                                  Click(Dlg, "btnOK")
                                              End Sub)
                    D.Answer(Of frmSetAccession)(Sub(Frm)
                                                     ' The door is found by a node key equal to its ID
                                                     ' whose Tag marks the door level. The answer waits
                                                     ' until the form has its two TreeViews.
                                                     Find(Of TreeView)(Find(Of Panel)(Frm, "pnlUser"), "TreeView1").Nodes.Find(CStr(Door), True).Single(Function(N) N.Tag.Equals(Solledex.Para.DepartmentLevel.DoorLevel)).Checked = True
                                                     Click(Frm, "btnUserWay")
                                                 End Sub, Function(Frm) Frm.Controls.Find("TreeView1", True).Length = 2)
                    Find(Of TextBox)(Visit, "txtUserName_V").Text = "王五"
                    ' The unlicensed card is tried first, and its refusal is Messages(0).
                    Find(Of TextBox)(Visit, "txtCardNo_V").Text = "99000009"
                    Find(Of Button)(Visit, "btnAccessVisitor").PerformClick()
                    Find(Of TextBox)(Visit, "txtCardNo_V").Text = "99000001"
                    Find(Of Button)(Visit, "btnFindOwner").PerformClick()
                    Assert.Equal("李四", Find(Of TextBox)(Visit, "txtUserName_O").Text)
                    Find(Of Button)(Visit, "btnAccessVisitor").PerformClick()
                    Find(Of Button)(Visit, "btnOK").PerformClick()
                    Assert.Equal("卡号未导入系统！卡号:99000009", D.Messages(0))
                    Assert.StartsWith("执行成功", D.Messages(1))
                    Assert.StartsWith("添加成功", D.Messages(2))
                End Using
            End Sub)
        ' The visitor's user ID is read from the card's status row, and the door rights and the
        ' terminal card are checked under it.
        Dim VisitorID As UInteger = CUInt(DBCommon.ExecuteScalar("select UserID from VisitorCardNoStatus where CardNo='99000001'"))
        Assert.Equal({Door}, Module1.DBStore.GetAccessibleDoorListByUserID(VisitorID))
        Dim Card As TaldaLia.Entity.GetUserDataEntity = UserOnTerminal(VisitorID)
        Assert.Equal({"99000001", "True"}, {Card.CardNo, Card.Status.ToString})
        ' An open visit is one with OutDate null.
        Assert.Equal(1, CInt(DBCommon.ExecuteScalar("select count(*) from Visitor where CardNo='99000001' and OutDate is null")))

        Dim Finder As New frm_Visitor_Find
        Using D As New Dialogs()
            D.Answer(Of frm_Visitor_Find)(Sub(Dlg)
                                              Find(Of DataGridView)(Dlg, "DataGridView1").Rows.Cast(Of DataGridViewRow).First(Function(R) Convert.ToString(R.Cells("CardNo").Value) = "99000001").Selected = True
                                              Click(Dlg, "btnOK")
                                          End Sub)
            Assert.Equal(DialogResult.OK, Finder.ShowDialog())
        End Using
        ' IsAdd = False makes the form sign out the row that the finder selected.
        Dim Leave As New frm_Visitor_Add With {.IsAdd = False}
        Leave.SetValue(Finder.SelectedRow)
        Using D As New Dialogs()
            D.Answer(Of frm_Visitor_Add)(Sub(Dlg) Click(Dlg, "btnOK"))
            Leave.ShowDialog()
            Assert.Equal({"操作成功"}, D.Messages)
        End Using
        Assert.Equal(0, CInt(DBCommon.ExecuteScalar("select count(*) from Visitor where CardNo='99000001' and OutDate is null")))
        Dim Log As New frm_Visitor_InOutLog
        Using Main As Form = Gate.AddForm(Log)
            Find(Of Button)(Log, "btnFind").PerformClick()
            Dim Row As DataGridViewRow = Find(Of DataGridView)(Log, "DataGridView1").Rows.Cast(Of DataGridViewRow).Single(Function(R) Convert.ToString(R.Cells("CardNo").Value) = "99000001")
            Assert.Equal("李四", Row.Cells("OwnerName").Value)
            Assert.IsType(Of Date)(Row.Cells("OutDate").Value)
        End Using
    End Sub

    ' Job 68: a car's right to a car way is stored and sent to the terminal (the upload a visitor's card takes).
    <Fact>
    Public Sub SetAccession_UploadsACarsCarWay()
        ' Door 2 is replaced by a car way. Its ID is recorded so that Dispose deletes it.
        DBCommon.ExecuteNonQuery("delete from Door where TerminalID=1 and DoorIndex=2")
        Dim CarGate As New DBData.Door With {.TerminalID = 1, .DoorIndex = 2, .DoorName = "车道", .DoorType = Solledex.Para.TypeOfDoor.CarWay}
        Module1.DBStore.AddDoor(CarGate)
        AddedDoors.Add(CarGate.DoorID)
        Dim Car As New DBData.Owner With {.UserID = 7401, .UserName = "粤A12345", .CardNo = "", .DepType = Solledex.Para.TypeOfPerson.HouseCar,
                                          .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today}
        Module1.DBStore.AddOwner(Car)
        WithTerminalInZone(
            Sub()
                Using Frm As New frmSetAccession(Car), D As New Dialogs()
                    Frm.Show()
                    ' Flatten finds the car-way node anywhere under the root of the car panel's
                    ' tree.
                    Flatten(Find(Of TreeView)(Find(Of Panel)(Frm, "pnlCar"), "TreeView1").Nodes(0)).First(Function(N) N.Text = "车道").Checked = True
                    Find(Of Button)(Frm, "btnCarWay").PerformClick()
                    Assert.StartsWith("执行成功", Assert.Single(D.Messages))
                    ' The form disposes itself after a successful upload.
                    Assert.True(Frm.IsDisposed)
                End Using
            End Sub)
        Assert.Equal({CarGate.DoorID}, Module1.DBStore.GetAccessibleDoorListByUserID(7401))
        Assert.Equal("粤A12345", UserOnTerminal(7401).UserName)
    End Sub

    ''' <summary>
    ''' Adds a node under the root of a department tree through its menu, and selects it.
    ''' </summary>
    Private Shared Function AddTreeNode(ByVal Tree As TreeView, ByVal Text As String) As TreeNode
        ' The Dialogs scope covers only the menu click. Selecting the root first puts the new node
        ' under it.
        Using D As New Dialogs()
            D.Input(Text)
            Tree.SelectedNode = Tree.Nodes(0)
            Tree.ContextMenuStrip.Items("mnuAdd").PerformClick()
        End Using
        Tree.SelectedNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(N) N.Text = Text)
        Return Tree.SelectedNode
    End Function

    ''' <summary>
    ''' Convert.ToString turns an empty cell into "", so an empty cell matches only an empty Value.
    ''' </summary>
    Private Shared Function GridHas(ByVal Grid As DataGridView, ByVal Column As String, ByVal Value As String) As Boolean
        Return Grid.Rows.Cast(Of DataGridViewRow).Any(Function(R) Convert.ToString(R.Cells(Column).Value) = Value)
    End Function

    ' Jobs 19, 20: a device registered under a new node of the device tree, then a maintenance record of it.
    <Fact>
    Public Sub Devices_Registered_AndTheirMaintenanceRecorded()
        ' The same form opened with Tag 802 below shows maintenance records instead of the
        ' register.
        Dim Register As New frm_Devices With {.Tag = 801}
        Using Main As Form = Gate.AddForm(Register)
            ' One added before any node of the tree is chosen.
            SetText(Register, "edtDeviceNO", "SB-000", "edtDeviceName", "备用水泵")
            Using D As New Dialogs()
                Find(Of Button)(Register, "btnAdd").PerformClick()
                Assert.Equal({"新增成功"}, D.Messages)
            End Using
            AddTreeNode(Find(Of TreeView)(Register, "TreeView1"), "水泵房")
            Find(Of TextBox)(Register, "edtDeviceNO").Text = "SB-001"
            Find(Of TextBox)(Register, "edtDeviceName").Text = "一号水泵"
            Using D As New Dialogs()
                Find(Of Button)(Register, "btnAdd").PerformClick()
                Assert.Equal({"新增成功"}, D.Messages)
            End Using
            Assert.True(GridHas(Find(Of DataGridView)(Register, "dgvOwner"), "DeviceNO", "SB-001"))
        End Using
        Dim Records As New frm_Devices With {.Tag = 802}
        Using Main As Form = Gate.AddForm(Records), D As New Dialogs()
            D.Answer(Of frm_DevicesAdd)(Sub(Dlg)
                                            Find(Of TextBox)(Dlg, "edt_DeviceBaoyang").Text = "张工"
                                            Click(Dlg, "btn_ok")
                                        End Sub)
            Dim Tree As TreeView = Find(Of TreeView)(Records, "TreeView1")
            Tree.SelectedNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(N) N.Text = "水泵房")
            Dim Devices As DataGridView = Find(Of DataGridView)(Records, "dgvOwner")
            Devices.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("DeviceNO").Value) = "SB-001").Selected = True
            Find(Of Button)(Records, "btn_WB").PerformClick()
            Assert.Equal({"新增成功"}, D.Messages)
            Assert.True(GridHas(Find(Of DataGridView)(Records, "dgvOwnerWB"), "DeviceBaoyang", "张工"))
        End Using
    End Sub

    ' Jobs 21, 22: an advertising slot registered under a new node of its tree, then a placement on it.
    <Fact>
    Public Sub AdvertisingSlots_Registered_AndTheirPlacementsRecorded()
        Dim Register As New frm_DevicesWB With {.Tag = 803}
        Using Main As Form = Gate.AddForm(Register)
            AddTreeNode(Find(Of TreeView)(Register, "TreeView1"), "东门")
            Find(Of TextBox)(Register, "edtGuanggaoNO").Text = "GG-01"
            Find(Of TextBox)(Register, "edtGuanggaoName").Text = "东门灯箱"
            Find(Of TextBox)(Register, "edtGuanggaoMoney").Text = "1200"
            Using D As New Dialogs()
                Find(Of Button)(Register, "btnAdd").PerformClick()
                ' A second add with the same slot number is refused, as the second message shows.
                Find(Of Button)(Register, "btnAdd").PerformClick()
                Assert.Equal({"新增成功", "广告位编号已存在"}, D.Messages)
            End Using
            Assert.True(GridHas(Find(Of DataGridView)(Register, "dgvOwner"), "GuanggaoNO", "GG-01"))
        End Using
        Dim Placements As New frm_DevicesWB With {.Tag = 804}
        Using Main As Form = Gate.AddForm(Placements), D As New Dialogs()
            Dim Tree As TreeView = Find(Of TreeView)(Placements, "TreeView1")
            Tree.SelectedNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(N) N.Text = "东门")
            ' The first row of the slot grid under 东门 is selected for the placement.
            Find(Of DataGridView)(Placements, "dgvOwner").Rows(0).Selected = True
            Find(Of TextBox)(Placements, "edtGuanggaoClient").Text = "某某超市"
            Find(Of Button)(Placements, "btn_WB").PerformClick()
            Assert.Equal({"新增成功"}, D.Messages)
            Assert.True(GridHas(Find(Of DataGridView)(Placements, "dgvOwnerWB"), "GuanggaoClient", "某某超市"))
        End Using
    End Sub

    ' Job 32: the floors of a person changed in the batch dialog are stored and shown as the person's floors.
    <Fact>
    Public Sub PersonLift_BatchModifiesThePersonsFloors()
        Module1.DBStore.AddOwner(New DBData.Owner With {.UserID = 7501, .UserName = "赵六", .DepType = Solledex.Para.TypeOfPerson.House, .CardNo = "",
                                                        .PersonalPassword = "", .CardState = 1, .CardExpireFrom = Today, .CardExpireDate = Today})
        Dim Lift As New frm_PersonLift
        Using Main As Form = Gate.AddForm(Lift), D As New Dialogs()
            D.Answer(Of frm_PersonLift_BatchModify)(Sub(Dlg)
                                                        Dim Floors As CheckedListBox = Find(Of CheckedListBox)(Dlg, "CheckedListBox1")
                                                        ' Floor items at indices 1 and 2 are ticked, and the
                                                        ' person panel must show exactly those.
                                                        Floors.SetItemChecked(1, True)
                                                        Floors.SetItemChecked(2, True)
                                                        Click(Dlg, "btn_OK")
                                                    End Sub)
            Dim Grid As DataGridView = Find(Of DataGridView)(Lift, "DataGridView1")
            Grid.ClearSelection()
            Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("UserID").Value) = "7501").Selected = True
            Find(Of ToolStrip)(Lift, "ToolStrip1").Items("btn_Modify").PerformClick()
            Assert.Equal({1, 2}, Find(Of CheckedListBox)(Find(Of Panel)(Lift, "Panel1"), "CheckedListBox1").CheckedIndices.Cast(Of Integer))
        End Using
        ' Byte 2 of the stored floor data is 1.
        Assert.Equal(CByte(1), Module1.DBStore.GetPersonFloorData(7501)(2))
    End Sub

    ' Job 73: the Bluetooth exits of the new database listed in their grid, one renamed and saved.
    <Fact>
    Public Sub OwnerCarBlue_SavesTheEntranceNames()
        Using Frm As New frm_OwnerCarBlue With {.Stype = "1"}, D As New Dialogs()
            Frm.Show()
            Application.DoEvents()
            ' The second row of the new database starts as 出口2. That name is put back at the end,
            ' so a rerun finds it again.
            Assert.Equal("出口2", Find(Of DataGridView)(Frm, "DataGridView1").Rows(1).Cells(1).Value)
            Find(Of DataGridView)(Frm, "DataGridView1").Rows(1).Cells(1).Value = "东出口"
            Find(Of Button)(Frm, "Button1").PerformClick()
            Assert.Equal({"保存成功"}, D.Messages)
        End Using
        Assert.Equal("东出口", DBCommon.ExecuteScalar("select SName from sysblue where stype=1 and [NO]=2"))
        DBCommon.ExecuteNonQuery("update sysblue set SName=N'出口2' where stype=1 and [NO]=2")
    End Sub

    ' Job 78: the captured images older than the months CapturedImage/DeleteMonth keeps are deleted.
    <Fact>
    Public Sub DeleteCapturedImage_DeletesTheImagesPastTheirMonths()
        ' Keeps two months. One row is three months old and one is one month old, with LogIndex
        ' set to the age so they can be told apart.
        Func.WriteConfig("CapturedImage/DeleteMonth", "2")
        For Each Age As Integer In {3, 1}
            DBCommon.ExecuteNonQuery("insert into DoorCaptured([DateTime],TerminalID,DoorNo,LogIndex,UserID) values('" & Tools.DateTimeToSQLString(Now.AddMonths(-Age), Tools.DateType.DateTime) & "',9,1," & Age & ",0)")
        Next
        ' Creating the control starts the deletion. Only the three-month row must go, and the
        ' one-month row must stay.
        Using Ctr As New DeleteCapturedImageControl
            Assert.True(WaitUntil(Function() CInt(DBCommon.ExecuteScalar("select count(*) from DoorCaptured where TerminalID=9 and LogIndex=3")) = 0))
        End Using
        Assert.Equal(1, CInt(DBCommon.ExecuteScalar("select count(*) from DoorCaptured where TerminalID=9 and LogIndex=1")))
    End Sub

    ''' <summary>
    ''' Returns the node, then all its descendants depth-first, parents before children.
    ''' </summary>
    Private Shared Function Flatten(ByVal Node As TreeNode) As IEnumerable(Of TreeNode)
        Return {Node}.Concat(Node.Nodes.Cast(Of TreeNode).SelectMany(Function(N) Flatten(N)))
    End Function
End Class
