' Shows the door map monitor: a tree of stored maps, and the selected map drawn in a picture box
' with a light control placed on it for each door. LoadData reads maps, map points and doors, and
' builds MapDoorTable, which links each terminal and door index to its map. Selecting a tree node
' runs iniMap, which places the lights at scaled positions, applies door status and puts back this
' map's kept tip boxes. Realtime door log events arrive on any thread and are moved to the UI
' thread, where they blink lights, pop detail tips and play an alarm sound. Opening or switching
' to a map fills CurrentMapID, which the event handlers compare against.
Imports TaldaLia
Imports TaldaLia.Entity
Imports System.Text
Imports Pool
Imports Pool.Func
Imports System.IO

Partial Public Class frm_Monitor_Map : Implements Pool.IForm
    ''' <summary>
    ''' Shared by every instance of the form, so it lists the maps that are open in single-map
    ''' windows (the form built with a map ID and the tree collapsed).
    ''' </summary>
    Private Shared OpenedMapIDList As List(Of String) = New List(Of String)
    Private mapTable As DataTable
    Private mapPointTable As DataTable
    Private scaleWidth As Double = 1
    Private scaleHeight As Double = 1
    ''' <summary>
    ''' Event codes that the monitor reacts to at all; ApplyConfig replaces this list from the
    ''' settings.
    ''' </summary>
    Private lstActivatedEvent As New List(Of Integer)
    Private lstAlarmEvent As New List(Of Integer)
    Private lstCapturedImageEvent As New List(Of Integer)
    Private lstManualInOutEvent As New List(Of Integer)
    Private DoorIconSize As Size
    Private intCapturedImageMode As ShowCapturedImageMode = ShowCapturedImageMode.None
    Private blnShowInOutDetail As Boolean = False
    Private MaxCapturedImageAmount As Integer = 0
    ''' <summary>
    ''' Decides the edit mode of lights that iniMap creates from now on; lights already on the map
    ''' keep their mode until the map is shown again.
    ''' </summary>
    Private IsRemoteControl As Boolean = True
    ''' <summary>
    ''' Stays empty until iniMap runs, so an event whose door is on no map matches it only while no
    ''' map has been shown.
    ''' </summary>
    Private CurrentMapID As String = String.Empty
    Private MapDoorTable As New DataTable
    ''' <summary>
    ''' Keyed by map ID and holding the manual-close tip boxes of each map, so they survive
    ''' switching maps and are shown again by ApplyTipBox.
    ''' </summary>
    Private MaxTipDictionary As Dictionary(Of String, List(Of TipBox)) = New Dictionary(Of String, List(Of TipBox))
    ''' <summary>
    ''' Per-map cap on kept tip boxes; OperateTipBox closes the oldest one when a new one goes past
    ''' it.
    ''' </summary>
    Private ReadOnly MaxTipCount As Integer = 20
    Private DoorTable As New DataTable
    ''' <summary>
    ''' True only while InvokeTreenode replays an event batch, so the replay cannot trigger another
    ''' map switch.
    ''' </summary>
    Private IsReplaying As Boolean = False
    ''' <summary>
    ''' The handlers are attached to events of other types and services; detaching them here stops a
    ''' closed form from being kept alive and called.
    ''' </summary>
    Private Sub frm_Monitor_Map_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        RemoveHandler frm_Monitor_Map_Add.OnRefreshEvent, AddressOf LoadData
        RemoveHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf HandleInOutEvent
        RemoveHandler Service.Events.OnDoorStatusChangedEvent, AddressOf handleApplyDoorStatus
        RemoveHandler TipBox.OnClosedEvent, AddressOf RemoveTip
        RemoveHandler Service.CurrentService.OnDisconnected, AddressOf HandleOnTerminalDisconnected
        ' A collapsed tree panel marks a single-map window, so its map is taken off the shared
        ' open list.
        If SplitContainer1.Panel1Collapsed Then
            CloseMap()
        End If
    End Sub
    ''' <summary>
    ''' Used to queue InvokeTreenode on the UI thread with the node to select and the event batch to
    ''' replay.
    ''' </summary>
    Public Delegate Sub OpenTreenodeHandler(ByVal node As TreeNode, ByVal Ea As Service.ExecuteArgz)
    Public Enum ShowCapturedImageMode
        None
        IllegalEvent
        All
    End Enum

    ''' <summary>
    ''' Loads all doors once, builds the empty MapDoorTable, reads the settings and fills the tree;
    ''' any failure is shown in a message box and leaves the form partly loaded.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        SplitContainer1.Dock = DockStyle.Fill
        Tree_MapName.Dock = DockStyle.Fill
        Pic_MainMap.Dock = DockStyle.Fill
        Me.Icon = Pool.PubDefine.ApplicationIcon
        Try
            DoorTable = Module1.DBStore.LoadDoor(String.Empty)
            Dim arrColumnName As String() = {"MapID", "TerminalID", "DoorIndex"}
            Dim newColumn As DataColumn
            For Each element As String In arrColumnName
                newColumn = New DataColumn()
                newColumn.ColumnName = element
                MapDoorTable.Columns.Add(newColumn)
            Next
            ' Find in HandleInOutEvent looks doors up by this key. If the same door is placed on
            ' two maps, LoadData keeps only its first placement.
            MapDoorTable.PrimaryKey = New DataColumn() {MapDoorTable.Columns("TerminalID"), MapDoorTable.Columns("DoorIndex")}
            ' ApplyConfig runs before LoadData so that the first map shown already uses the
            ' configured icon size.
            ApplyConfig()
            LoadData()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a single-map window: the full form is loaded first, then the tree is hidden, the
    ''' given map is drawn and recorded in the shared open list.
    ''' </summary>
    Private Sub New(ByVal MapID As String)
        Me.New()
        SplitContainer1.Panel1Collapsed = True
        iniMap(MapID)
        OpenMap()
    End Sub
    Private Sub frm_Monitor_Map_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each handler is removed before it is added, so it is never attached twice.
        RemoveHandler frm_Monitor_Map_Add.OnRefreshEvent, AddressOf LoadData
        AddHandler frm_Monitor_Map_Add.OnRefreshEvent, AddressOf LoadData
        RemoveHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf HandleInOutEvent
        AddHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf HandleInOutEvent
        RemoveHandler Service.Events.OnDoorStatusChangedEvent, AddressOf handleApplyDoorStatus
        AddHandler Service.Events.OnDoorStatusChangedEvent, AddressOf handleApplyDoorStatus
        RemoveHandler TipBox.OnClosedEvent, AddressOf RemoveTip
        AddHandler TipBox.OnClosedEvent, AddressOf RemoveTip
        RemoveHandler Service.CurrentService.OnDisconnected, AddressOf HandleOnTerminalDisconnected
        AddHandler Service.CurrentService.OnDisconnected, AddressOf HandleOnTerminalDisconnected
    End Sub
    ''' <summary>
    ''' Rebuilds the tree and MapDoorTable from the database; selecting the first node at the end
    ''' triggers AfterSelect and so draws that map.
    ''' </summary>
    Public Sub LoadData()
        Application.DoEvents()
        Tree_MapName.Nodes.Clear()
        Pic_MainMap.Image = Nothing
        Try
            mapTable = Module1.DBStore.LoadMap("")
            mapPointTable = Module1.DBStore.LoadMapPoint("")
            If Not (IsNothing(mapTable)) Then
                For i As Integer = 0 To mapTable.Rows.Count - 1
                    Dim newrow As DataRow
                    newrow = mapTable.Rows(i)
                    ' Node key is the map ID, which iniMap, InvokeTreenode and the edit and delete
                    ' buttons read back from node.Name.
                    Tree_MapName.Nodes.Add(newrow("MapID"), newrow("Name"))
                    ' Nodes(i) is the node just added, because the tree was cleared above and rows
                    ' are added in order.
                    Tree_MapName.Nodes(i).ToolTipText = newrow("Note")
                    ' Lists already present are kept, so tips kept for a map survive a reload.
                    If Not MaxTipDictionary.ContainsKey(newrow("MapID")) Then
                        MaxTipDictionary.Add(newrow("MapID"), New List(Of TipBox))
                    End If
                Next

            End If
            MapDoorTable.Rows.Clear()
            Using mapDoortemp As DataTable = Module1.DBStore.LoadMapPoint("")
                For Each newrow As DataRow In mapDoortemp.Rows
                    For Each currentrow As DataRow In DoorTable.Rows
                        ' Links a map point to its door by DoorID; the Find test keeps only the
                        ' first map for a door already recorded.
                        If newrow("DoorID") = currentrow("DoorID") AndAlso IsNothing(MapDoorTable.Rows.Find(New Object() {currentrow("TerminalID"), currentrow("DoorIndex")})) Then
                            Dim nr As DataRow = MapDoorTable.NewRow
                            nr("MapID") = newrow("MapID")
                            nr("TerminalID") = currentrow("TerminalID")
                            nr("DoorIndex") = currentrow("DoorIndex")
                            MapDoorTable.Rows.Add(nr)
                        End If
                    Next
                Next
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Tree_MapName.ExpandAll()
        If Tree_MapName.Nodes.Count > 0 Then
            Tree_MapName.SelectedNode = Tree_MapName.Nodes(0)
        End If
    End Sub
    ''' <summary>
    ''' Runs for each realtime transaction batch; it may be called from another thread, and again
    ''' through InvokeTreenode when it replays a batch after a map switch.
    ''' </summary>
    Private Sub HandleInOutEvent(ByVal Ea As Service.ExecuteArgz)
        If IsNothing(Ea.EntityList) Then Exit Sub
        ' BeginInvoke cannot be used before the window handle exists, so early events are dropped.
        If Not IsHandleCreated Then Exit Sub
        Try
            ' Moves the whole batch onto the UI thread and handles it there.
            If InvokeRequired Then
                Me.BeginInvoke(New Action(Of Service.ExecuteArgz)(AddressOf HandleInOutEvent), New Object() {Ea})
                Exit Sub
            End If
            For Each Entity As DoorLogEntity In Ea.EntityList
                If Not lstActivatedEvent.Contains(Entity.EventAlarmCodeInt32) Then GoTo Skip
                '事件地图获取
                Dim NewRow As DataRow = MapDoorTable.Rows.Find(New Object() {Entity.TerminalID, CInt(Entity.DoorNo)})
                Dim NewRowMapID As String = String.Empty
                If Not IsNothing(NewRow) Then
                    NewRowMapID = NewRow.Item("MapID")

                    '自动弹出地图
                    If Not (SplitContainer1.Panel1Collapsed) AndAlso Not IsReplaying Then
                        If blnShowInOutDetail AndAlso lstManualInOutEvent.Contains(Entity.EventAlarmCodeInt32) Then
                            '如果下一个地图与当前地图不同
                            If NewRowMapID <> CurrentMapID Then
                                '如果下一个地图没有被打开
                                If Not OpenedMapIDList.Contains(NewRowMapID) Then
                                    For Each node As TreeNode In Tree_MapName.Nodes
                                        If node.Name = NewRowMapID Then
                                            ' Queued rather than called, so the node is selected
                                            ' after this handler returns; the replay then handles
                                            ' the whole batch again on the new map.
                                            Me.BeginInvoke(New OpenTreenodeHandler(AddressOf InvokeTreenode), New Object() {node, Ea})
                                            ' The rest of this batch is left to the queued replay.
                                            Exit Sub
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
                '地图联动update
                If NewRowMapID <> CurrentMapID Then GoTo Skip
                '地图联动play 
                For Each ctr As Control In Pic_MainMap.Controls
                    If Not (TypeOf ctr Is LightControl) Then Continue For
                    Dim spCtr As LightControl = ctr
                    ' At most one light is used per entity, thanks to the Exit For below.
                    If spCtr.TerminalID = Entity.TerminalID AndAlso spCtr.DoorIndex = Entity.DoorNo Then
                        Me.BeginInvoke(New PlayBlinkHandler(AddressOf Play), New Object() {spCtr})
                        If blnShowInOutDetail Then
                            Dim sb As StringBuilder = New StringBuilder
                            sb.Append("时间:" & Entity.EntryDate.ToString())
                            sb.Append(vbCrLf & "姓名:")
                            sb.Append(Entity.UserName)
                            sb.Append(vbCrLf & "部门:")
                            sb.Append(Entity.Department)
                            ' A user ID of 0 is shown as an empty field.
                            sb.Append(vbCrLf & "用户编号:" & IIf(Entity.UserID = 0, String.Empty, Entity.UserID.ToString))
                            sb.Append(vbCrLf & "事件描述:" & Entity.EventAlarmCode)
                            ' Manual in/out events get a tip that stays until it is closed and is
                            ' tracked per map; others get a tip that closes by itself.
                            If lstManualInOutEvent.Contains(Entity.EventAlarmCodeInt32) Then
                                Me.BeginInvoke(New PlayManualClosePopStringHandler(AddressOf Play), New Object() {NewRowMapID, spCtr, sb.ToString()})
                            Else
                                Me.BeginInvoke(New PlayAutoClosePopStringHandler(AddressOf Play), New Object() {spCtr, sb.ToString()})
                            End If
                        End If
                        Exit For
                    End If
                Next
                ' The sound is played for each alarm entity on the shown map, in the background so
                ' the loop goes on.
                If lstAlarmEvent.Contains(Entity.EventAlarmCodeInt32) Then
                    My.Computer.Audio.Play(Application.StartupPath & "\ResourceFile\alarm.wav", AudioPlayMode.Background)
                End If
Skip:
            Next

        Catch ex As Exception
            WriteLog("MonitorMap.HandleInOutEvent", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Greys every light of the disconnected terminal on the shown map, the same image
    ''' ApplyDoorStatus uses for a door that is not on line.
    ''' </summary>
    Private Sub HandleOnTerminalDisconnected(ByVal En As TerminalEntity)
        Try
            For Each ctr As Control In Pic_MainMap.Controls
                If Not (TypeOf ctr Is LightControl) Then Continue For
                Dim spCtr As LightControl = ctr
                If spCtr.TerminalID <> En.TerminalID Then Continue For

                If spCtr.TerminalID = En.TerminalID Then
                    spCtr.SetImage(LightControl.BF50AliveType.Modern, LightControl.AliveStatus.Sleep)
                End If
            Next

        Catch ex As Exception
            WriteLog("Monitor_Map.ApplyDoorStatus", ex.Message)
        End Try
    End Sub
    Public Delegate Sub PlayAutoClosePopStringHandler(ByVal control As LightControl, ByVal Des As String)
    Public Delegate Sub PlayManualClosePopStringHandler(ByVal MapID As String, ByVal control As LightControl, ByVal Des As String)

    Enum InvokeType
        Blink
        PopString
    End Enum
    Public Delegate Sub PlayBlinkHandler(ByVal control As LightControl)
    Public Sub Play(ByVal ctr As LightControl)
        ctr.Blink()
    End Sub
    ''' <summary>
    ''' Auto-closing tip over the light; it is not recorded in MaxTipDictionary, so it is not put
    ''' back when the map is shown again.
    ''' </summary>
    Public Sub Play(ByVal ctr As LightControl, ByVal Des As String)
        Dim tip As New TipBox
        Pic_MainMap.Controls.Add(tip)
        tip.BringToFront()
        tip.Pop(Des, Me.Text, ctr)
    End Sub
    ''' <summary>
    ''' Manual-close tip: it is recorded under the map before it pops, which may close the oldest
    ''' kept tip of that map.
    ''' </summary>
    Public Sub Play(ByVal MapID As String, ByVal ctr As LightControl, ByVal Des As String)
        Dim tip As New TipBox
        Pic_MainMap.Controls.Add(tip)
        tip.BringToFront()
        OperateTipBox(MapID, tip, TipAction.Add)
        tip.Pop(Des, Me.Text, ctr, False)
    End Sub
    ''' <summary>
    ''' Setting SelectedNode raises AfterSelect, which runs iniMap and sets CurrentMapID before the
    ''' batch is replayed.
    ''' </summary>
    Public Sub InvokeTreenode(ByVal node As TreeNode, ByVal Ea As Service.ExecuteArgz)
        Tree_MapName.SelectedNode = node
        IsReplaying = True
        Try
            HandleInOutEvent(Ea)
        Finally
            ' Cleared in Finally so that a failing replay does not block later automatic
            ' switching.
            IsReplaying = False
        End Try
    End Sub
    Private Sub Tree_MapName_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tree_MapName.AfterSelect
        Dim selectedNode As TreeNode = Tree_MapName.SelectedNode
        If selectedNode Is Nothing Then Exit Sub
        iniMap(selectedNode.Name)
    End Sub
    ''' <summary>
    ''' Draws one map: it clears the box, loads the image from the stored photo bytes and places one
    ''' light per map point, then applies status and kept tips.
    ''' </summary>
    Public Sub iniMap(ByVal MapID As String)
        CurrentMapID = MapID
        ' Clear only detaches the controls, so kept tip boxes can be added back by ApplyTipBox
        ' below.
        Pic_MainMap.Controls.Clear()
        Try
            For Each MainMapRow As DataRow In mapTable.Rows
                If MainMapRow("MapID") = MapID Then
                    Pic_MainMap.Image = Image.FromStream(New MemoryStream(MainMapRow("Photo"), False))
                    Application.DoEvents()
                    If Not (IsNothing(Pic_MainMap.Image)) Then
                        ' Scale is box size over image size; for example a 800-pixel-wide box and
                        ' a 1600-pixel image give 0.5, so a point stored at X 400 is placed at
                        ' 200.
                        scaleWidth = Pic_MainMap.Width / Pic_MainMap.Image.Width
                        scaleHeight = Pic_MainMap.Height / Pic_MainMap.Image.Height
                    Else
                        scaleWidth = 1
                        scaleHeight = 1
                    End If

                    For Each MainMapPointRow As DataRow In mapPointTable.Rows
                        If MainMapPointRow("MapID") <> MapID Then Continue For

                        Dim door As New LightControl(IIf(IsRemoteControl, LightControl.EditMode.RemoteControl, LightControl.EditMode.None), LightControl.BF50AliveType.Classic)
                        door.DoorID = MainMapPointRow("DoorID")
                        ' Original coordinates are in image pixels and are kept so that
                        ' Pic_MainMap_Resize can scale them again.
                        door.OriginalX = MainMapPointRow("X")
                        door.OriginalY = MainMapPointRow("Y")
                        door.X = door.OriginalX * scaleWidth
                        door.Y = door.OriginalY * scaleHeight
                        door.Location = New Point(door.X, door.Y)
                        door.pic_Image.Size = DoorIconSize

                        ' Door name, terminal ID and door index are copied from the door with the
                        ' same DoorID; these are what event and status handling match on.
                        For Each DoorRow As DataRow In DoorTable.Rows
                            If DoorRow("DoorID") = door.DoorID Then
                                door.DoorName = DoorRow("DoorName")
                                door.TerminalID = DoorRow("TerminalID")
                                door.DoorIndex = DoorRow("DoorIndex")
                                Exit For
                            End If
                        Next
                        Pic_MainMap.Controls.Add(door)
                    Next
                    '应用门禁状态
                    ApplyCurrentPageDoorStatus()
                    '应用抓拍图片
                    ApplyTipBox(MapID)
                    ' Only the first map row with this ID is drawn.
                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the MonitorMap settings that frm_Monitor_Map_Setting writes. The icon size is the
    ''' index of its list (16, 24, 36, 48 pixels; 24 when not set) and applies to the doors iniMap
    ''' places next; the animation settings are read by LightControl itself.
    ''' </summary>
    Public Sub ApplyConfig()
        Dim Sizes() As Integer = {16, 24, 36, 48}
        Dim SizeMode As String = GetNodeValue("MonitorMap/DoorIconSizeMode")
        ' A stored value of 2 gives 36-pixel icons; a missing, non-numeric or out-of-range value
        ' gives 24.
        Dim Side As Integer = If(IsNumeric(SizeMode) AndAlso Val(SizeMode) >= 0 AndAlso Val(SizeMode) <= 3, Sizes(CInt(SizeMode)), 24)
        DoorIconSize = New Size(Side, Side)
        blnShowInOutDetail = GetNodeValue("MonitorMap/ShowInOutDetail") = "1"
        lstActivatedEvent = GetNodeChildrenValues("MonitorMap/ActivatedEvent").ConvertAll(Function(v) CInt(v))
        lstAlarmEvent = GetNodeChildrenValues("MonitorMap/AlarmEvent").ConvertAll(Function(v) CInt(v))
    End Sub
    Public Sub ApplyCurrentPageDoorStatus()
        For Each ctr As Control In Pic_MainMap.Controls
            ' Passes each light's terminal ID, so a terminal with several doors on the map is
            ' refreshed once per door.
            If TypeOf ctr Is LightControl Then ApplyDoorStatus(CType(ctr, LightControl).TerminalID, EventArgs.Empty)
        Next
    End Sub
    ''' <summary>
    ''' Called from the door status event on any thread; the terminal ID is boxed as sender and
    ''' ApplyDoorStatus runs on the UI thread.
    ''' </summary>
    Public Sub handleApplyDoorStatus(ByVal TerminalID As Integer)
        Try
            If IsHandleCreated Then
                Me.BeginInvoke(New EventHandler(AddressOf ApplyDoorStatus), New Object() {TerminalID, EventArgs.Empty})
            End If

        Catch ex As Exception
            WriteLog("Monitor_Map.HandleApplyDoorStatus", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' sender is the terminal ID, as handleApplyDoorStatus passes it through BeginInvoke. Each of its
    ''' doors on this map is lit while TaldaLia's last report has the door on line, greyed otherwise.
    ''' </summary>
    Public Sub ApplyDoorStatus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim StatusList As List(Of DoorStatusEntity) = Service.CurrentService.GetDoorStatusList(CInt(sender))
            For Each ctr As Control In Pic_MainMap.Controls
                If Not (TypeOf ctr Is LightControl) Then Continue For
                Dim spCtr As LightControl = ctr
                If spCtr.TerminalID <> CInt(sender) Then Continue For
                If StatusList.Exists(Function(s) s.DoorNo = spCtr.DoorIndex AndAlso s.Alive = DoorStatusEntity.AliveStatus.OnLine) Then
                    spCtr.SetImage(LightControl.BF50AliveType.Classic, LightControl.AliveStatus.OnLine)
                Else
                    spCtr.SetImage(LightControl.BF50AliveType.Modern, LightControl.AliveStatus.Sleep)
                End If
            Next
        Catch ex As Exception
            WriteLog("Monitor_Map.ApplyDoorStatus", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the scale from the new box size and moves every light from its original
    ''' coordinates; tip boxes are not moved.
    ''' </summary>
    Private Sub Pic_MainMap_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic_MainMap.Resize
        If Not (IsNothing(Pic_MainMap.Image)) Then
            scaleWidth = Pic_MainMap.Width / Pic_MainMap.Image.Width
            scaleHeight = Pic_MainMap.Height / Pic_MainMap.Image.Height
        Else
            scaleWidth = 1
            scaleHeight = 1
        End If
        For Each ctr As Control In Pic_MainMap.Controls
            If Not (TypeOf ctr Is LightControl) Then Continue For
            Dim light As LightControl = ctr
            light.X = light.OriginalX * scaleWidth
            light.Y = light.OriginalY * scaleHeight
            light.Location = New Point(light.X, light.Y)
        Next
    End Sub
    Private Sub btn_Add_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click, btn_Add_Tool.Click
        Dim frm As New frm_Monitor_Map_Add(Nothing)
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Copies the shown lights into edit-mode lights at their unscaled coordinates, so the edit
    ''' form works in image pixels.
    ''' </summary>
    Private Sub btn_Modify_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click, btn_Modify_Tool.Click
        Dim selectedNode As TreeNode = Tree_MapName.SelectedNode
        If selectedNode Is Nothing Then
            MessageBox.Show("请选择记录", Me.Text)
            Exit Sub
        End If
        Dim lstLight As New List(Of LightControl)
        Dim door As LightControl
        For Each ctr As Control In Pic_MainMap.Controls
            If Not (TypeOf ctr Is LightControl) Then Continue For
            Dim osp As LightControl = ctr
            door = New LightControl(LightControl.EditMode.Edit, LightControl.BF50AliveType.Classic)
            door.DoorID = osp.DoorID
            door.Cursor = Cursors.Default
            door.X = osp.OriginalX
            door.Y = osp.OriginalY
            door.Location = New Point(door.X, door.Y)
            door.DoorName = osp.DoorName
            door.pic_Image.Size = osp.pic_Image.Size
            lstLight.Add(door)
        Next
        Dim frm As New frm_Monitor_Map_Add(lstLight)
        ' Once the edit form saves, its OnRefreshEvent makes every open monitor form reload
        ' through LoadData.
        frm.IsAdd = False
        frm.txt_Name.Text = selectedNode.Text
        frm.txt_Note.Text = selectedNode.ToolTipText
        frm.MapID = selectedNode.Name
        frm.pic_Image.Image = Pic_MainMap.Image
        frm.ShowDialog()
    End Sub
    Private Sub btn_Delete_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click, btn_Delete_Tool.Click
        Dim selectedNode As TreeNode = Tree_MapName.SelectedNode
        If selectedNode Is Nothing Then
            MessageBox.Show("请选择记录", Me.Text)
            Exit Sub
        End If
        ' Only an explicit No cancels; the box offers no other choice.
        If MessageBox.Show("确定删除?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then Exit Sub
        Try
            ' LoadData afterwards redraws the tree and shows the first remaining map.
            Module1.DBStore.DeleteMap(selectedNode.Name)
            LoadData()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btn_Refresh_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click, btn_Refresh_Tool.Click
        LoadData()
    End Sub
    Private Sub btn_Setting_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Setting.Click, btn_Setting_Tool.Click
        Dim frm As New frm_Monitor_Map_Setting
        If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ApplyConfig()
        End If
    End Sub
    ''' <summary>
    ''' Menu items mirror the toolbar buttons, so SetRight only has to disable the toolbar.
    ''' </summary>
    Private Sub ContextMenuStrip_TreeMap_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_TreeMap.Opening
        btn_Add.Enabled = btn_Add_Tool.Enabled
        btn_Modify.Enabled = btn_Modify_Tool.Enabled
        btn_Delete.Enabled = btn_Delete_Tool.Enabled
        btn_Setting.Enabled = btn_Setting_Tool.Enabled
        btn_Refresh.Enabled = btn_Refresh_Tool.Enabled
    End Sub
    Private Sub CloseMap()
        If OpenedMapIDList.Contains(CurrentMapID) Then OpenedMapIDList.Remove(CurrentMapID)
    End Sub
    Private Sub OpenMap()
        If Not OpenedMapIDList.Contains(CurrentMapID) Then OpenedMapIDList.Add(CurrentMapID)
    End Sub
    ''' <summary>
    ''' Called when any tip box closes; it is dropped from whichever map list holds it.
    ''' </summary>
    Public Sub RemoveTip(ByVal ctr As TipBox)
        ' Monitor locks can be re-entered by the same thread, so the nested lock in OperateTipBox
        ' does not block here.
        SyncLock MaxTipDictionary
            For Each de As KeyValuePair(Of String, List(Of TipBox)) In MaxTipDictionary
                If de.Value.Contains(ctr) Then
                    OperateTipBox(de.Key, ctr, TipAction.Delete)
                    Exit For
                End If
            Next
        End SyncLock

    End Sub
    ''' <summary>
    ''' Add keeps at most MaxTipCount tips per map; adding a 21st removes and closes the oldest, at
    ''' index 0. A map ID with no list is ignored.
    ''' </summary>
    Public Sub OperateTipBox(ByVal MapID As String, ByVal ctr As TipBox, ByVal Action As TipAction)
        Try
            SyncLock MaxTipDictionary
                Select Case Action
                    Case TipAction.Add
                        If MaxTipDictionary.ContainsKey(MapID) Then
                            MaxTipDictionary(MapID).Add(ctr)
                            If MaxTipDictionary(MapID).Count > MaxTipCount Then
                                Dim removing As TipBox = MaxTipDictionary(MapID)(0)
                                MaxTipDictionary(MapID).Remove(removing)
                                removing.Close()
                            End If
                        End If
                    Case TipAction.Delete
                        If MaxTipDictionary.ContainsKey(MapID) Then MaxTipDictionary(MapID).Remove(ctr)
                End Select

            End SyncLock
        Catch ex As Exception
            WriteLog("MonitorMap.OperateTipBox", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Puts a map's kept tips back on top after iniMap cleared the box, so they are not hidden
    ''' behind the lights.
    ''' </summary>
    Public Sub ApplyTipBox(ByVal MapID As String)
        Try
            SyncLock MaxTipDictionary
                If MaxTipDictionary.ContainsKey(MapID) Then
                    For Each tip As TipBox In MaxTipDictionary(MapID)
                        Pic_MainMap.Controls.Add(tip)
                        tip.BringToFront()
                    Next
                End If
            End SyncLock
        Catch ex As Exception
            WriteLog("MonitorMap.ApplyTipBox", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Without read rights the whole form is disabled; without write rights editing is switched
    ''' off; terminal rights set IsRemoteControl for lights drawn later.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As AppAccession) Implements Pool.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
            btn_Add_Tool.Enabled = False
            btn_Modify_Tool.Enabled = False
            btn_Delete_Tool.Enabled = False
            btn_Setting_Tool.Enabled = False
            ContextMenuStrip_TreeMap.Enabled = False
        End If
        If Not Smc.OperateTerminal Then
            IsRemoteControl = False
            Exit Sub
        End If
        IsRemoteControl = True
    End Sub
    Public Enum TipAction
        Add
        Delete
    End Enum

End Class
