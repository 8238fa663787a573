' Shows a rolling, newest-on-top list of event records, one per RealtimeMonitorControl row, fed
' either by IP-camera capture events or by realtime door-log transactions, depending on
' configuration. Row count, picture sizes, picture size modes and event filters are read from
' configuration nodes under MonitorImage. ApplyConfig reloads the event filters and DoBind
' subscribes one feed. Feed handlers run off the UI thread, so Add and AddRealtime pass each
' record through BeginInvoke to AddIPCameraCapturedInJPEG, which writes it into the next slot of a
' circular array of rows. In capture mode, a timer shows a tooltip every 20 seconds until the
' first capture event disposes it.
Imports TaldaLia.Entity

Public Class frm_Monitor_Image
    ''' <summary>
    ''' Number of rows in Ctr. Every loop is bounded by it, so it must change together with Ctr
    ''' whenever the array is resized.
    ''' </summary>
    Private CtrAmount As Integer
    Private Ctr() As RealtimeMonitorControl
    ''' <summary>
    ''' Index of the slot written last. It starts at -1 so that the first record lands in slot 0.
    ''' </summary>
    Private AddIndex As Integer = -1
    Private ImageWidth As Integer = 0
    Private ImageHeight As Integer = 0
    ''' <summary>
    ''' Event codes that are displayed. A record whose code is not in this list is dropped, so an
    ''' empty list shows nothing.
    ''' </summary>
    Private lstActivatedEvent As List(Of Integer) = New List(Of Integer)
    Private lstAlarmEvent As List(Of Integer) = New List(Of Integer)
    Private UserImageCollection As Dictionary(Of Integer, Image) = New Dictionary(Of Integer, Image)

    ''' <summary>
    ''' Shared by every instance of this window. Toggling it in one window changes all of them, and
    ''' a new window starts with the last choice.
    ''' </summary>
    Shared IsShowAtTop As Boolean = True

    ''' <summary>
    ''' Detaches both feed handlers so the event center stops calling into the closed form.
    ''' DisposePopTimer also stops the tooltip timer and removes its own capture handler.
    ''' </summary>
    Private Sub frm_System_Monitor_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf Add
        RemoveHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf AddRealtime

        DisposePopTimer(Nothing)
    End Sub

    Sub New()
        ' Ctr is sized here, before Load, so that Ini can fill every slot.
        MyBase.New()

        InitializeComponent()

        '计算控件显示的最大数
        CtrAmount = GetMaxControlAmount()

        '初始化控件数组
        ReDim Ctr(CtrAmount - 1)

        Me.Icon = Pool.PubDefine.ApplicationIcon
    End Sub

    ''' <summary>
    ''' The order matters: Ini creates the rows and binds the feed, and SetImageSize then lays those
    ''' rows out. Resize is hooked last because its handler indexes Ctr(0).
    ''' </summary>
    Private Sub frm_System_Monitor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chk_ShowAtTop.Checked = IsShowAtTop
        Ini()
        SetImageSize()
        Me.ActiveControl = ToolStrip1

        ToolTip1.ToolTipTitle = Me.Text

        ' In capture mode, the tip first appears after 1 s and then every 20 s, until a capture
        ' event reaches DisposePopTimer.
        If Para.GetCapturedImageMonitorType() = Para.CapturedImageMonitorType.CapturedImage Then
            AddHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf DisposePopTimer
            PopTimer = New Threading.Timer(AddressOf PopTipCamera, Nothing, 1000, 20000)
        End If

        AddHandler Me.Resize, AddressOf frm_Monitor_Image_Resize
    End Sub

    ''' <summary>
    ''' Nothing when no timer is running. DoBind checks this to decide whether the dispose handler
    ''' is still needed.
    ''' </summary>
    Private PopTimer As Threading.Timer

    ''' <summary>
    ''' Timer callback, run on a thread-pool thread. It hands the tooltip to the UI thread through
    ''' the EventHandler overload, and it does nothing before the window handle exists.
    ''' </summary>
    Public Sub PopTipCamera(obj As Object)
        If Me.IsHandleCreated Then
            Me.BeginInvoke(New EventHandler(AddressOf PopTipCamera), Nothing, EventArgs.Empty)
        End If
    End Sub

    Private TipCameraString As String = ""

    ''' <summary>
    ''' Runs on the UI thread. It shows the tip at offset (120, 10) within the form for 5000 ms.
    ''' </summary>
    Public Sub PopTipCamera(sender As Object, e As System.EventArgs)
        Try
            ToolTip1.Show(TipCameraString, Me, 120, 10, 5000)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Change(-1, -1) cancels further callbacks before Dispose. Setting the field to Nothing lets
    ''' DoBind see that the timer has gone. The argument is unused, so this method can serve as an
    ''' event handler and can also be called with Nothing on close.
    ''' </summary>
    Public Sub DisposePopTimer(Exe As TaldaLia.Service.ExecuteArgz)
        Try
            RemoveHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf DisposePopTimer
            If Not IsNothing(PopTimer) Then
                PopTimer.Change(-1, -1)
                PopTimer.Dispose()
                PopTimer = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' All handlers are removed first so that repeated ApplyConfig calls never stack duplicate
    ''' subscriptions. Exactly one of the two feeds is then attached.
    ''' </summary>
    Private Sub DoBind()
        RemoveHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf Add
        RemoveHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf DisposePopTimer
        RemoveHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf AddRealtime
        If Para.GetCapturedImageMonitorType() = Para.CapturedImageMonitorType.CapturedImage Then
            AddHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf Add
        Else
            AddHandler WelsarexEventCenter.OnRealtimeTransaction, AddressOf AddRealtime
        End If
        ' The dispose handler was removed above, so it is re-added only while the timer still
        ' exists.
        If Not IsNothing(PopTimer) Then
            AddHandler WelsarexEventCenter.OnIPCameraCapturedInIPEG, AddressOf DisposePopTimer
        End If
    End Sub

    ''' <summary>
    ''' Creates CtrAmount rows and shows only the first. With Dock Top, WinForms puts the control
    ''' added last at the top, so higher slots stack above lower ones.
    ''' </summary>
    Private Sub Ini()
        Try

            Dim PicMode_Instance As Integer = GetInstancePicMode()
            Dim PicMode_FromFile As Integer = GetFromFilePicMode()
            For n As Integer = 0 To CtrAmount - 1
                Ctr(n) = New RealtimeMonitorControl()
                Ctr(n).Name = CStr(n)
                If n = 0 Then
                Else
                    Ctr(n).Visible = False
                End If
                Ctr(n).pic_Realtime.SizeMode = CType(PicMode_Instance, PictureBoxSizeMode)
                Ctr(n).pic_FromFile.SizeMode = CType(PicMode_FromFile, PictureBoxSizeMode)
                Ctr(n).Dock = DockStyle.Top
                pnl_Main.Controls.Add(Ctr(n))
            Next

            ' An undocked label, 1 pixel high and 985 wide, added to the panel after the rows.
            Dim span As Label = New Label
            span.Height = 1
            span.Width = 985
            pnl_Main.Controls.Add(span)

            ' ApplyConfig also binds the feed, so no record can arrive before the rows exist.
            ApplyConfig()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out every row with both pictures side by side and 10 px gaps. For example, with width
    ''' 340 and realtime picture left L: the file picture starts at L+350 and pnl_Big is L+700 wide.
    ''' </summary>
    Public Sub SetImageSize()
        '获取设置图片大小
        Call GetImageSize()

        For n As Integer = 0 To CtrAmount - 1
            '设置大小
            Ctr(n).pic_Realtime.Width = ImageWidth
            Ctr(n).pic_FromFile.Left = Ctr(n).pic_Realtime.Left + Ctr(n).pic_Realtime.Width + 10
            Ctr(n).pic_FromFile.Width = Ctr(n).pic_Realtime.Width
            Ctr(n).pnl_Big.Width = Ctr(n).pic_FromFile.Left + Ctr(n).pic_FromFile.Width + 10

            Ctr(n).pic_Realtime.Height = ImageHeight
            ' The row height is ImageHeight + 14, so the default 260 gives 274.
            Ctr(n).Height = 274 + ImageHeight - 260
            Ctr(n).pic_FromFile.Height = Ctr(n).pic_Realtime.Height
            Ctr(n).pnl_Big.Height = Ctr(n).pic_Realtime.Height + 10

            ' Lets each row rearrange its own children after the size change.
            Ctr(n).RealtimeMonitorControl_Resize(Nothing, Nothing)
        Next

        '设置上面的Label坐标
        lbl_Detail.Left = Ctr(0).txt_DateTime.Left + Ctr(0).pnl_Big.Left
        ' Header labels follow row 0 and sit 30 px left of each picture's centre. With width 340,
        ' the offset from the picture's left edge is 170 - 30 = 140.
        lbl_RealtimeImage.Left = CInt(Ctr(0).pic_Realtime.Left + Ctr(0).pnl_Big.Left + Ctr(0).pic_Realtime.Width / 2 - 30)
        ' Uses pic_Realtime's width because both pictures were given the same width above.
        lbl_FileImage.Left = CInt(Ctr(0).pic_FromFile.Left + Ctr(0).pnl_Big.Left + Ctr(0).pic_Realtime.Width / 2 - 30)
    End Sub

    ''' <returns>获取设置控件最大显示数量</returns>
    ''' <remarks>从配置文件中</remarks>
    Private Function GetMaxControlAmount() As Integer
        ' Falls back to 10 when the value is empty, is not numeric, or reading it throws. A
        ' decimal value such as "7.6" is rounded by CInt to 8.
        Try
            Dim AmountString As String = Pool.Func.GetNodeValue("MonitorImage/MaxRecord")
            If String.IsNullOrEmpty(AmountString) Then
                Return 10
            Else
                If IsNumeric(AmountString) Then
                    Return CInt(AmountString)
                End If
                Return 10
            End If
        Catch ex As Exception
            Pool.Func.WriteLog("MonitorImage.GetMaxControlAmount", ex.Message)
            Return 10
        End Try
    End Function

    ''' <returns>获取设置抓拍图片显示模式</returns>
    ''' <remarks>0：原始大小 1：适应大小 2：等比例缩放</remarks>
    Private Function GetInstancePicMode() As Integer
        ' Returns a PictureBoxSizeMode value: "0" gives 1 (StretchImage), "1" gives 4 (Zoom), "2"
        ' gives 3 (CenterImage), and anything else gives 1.
        Dim PicMode As String = Pool.Func.GetNodeValue("MonitorImage/CapturedImageDisplayMode")
        If PicMode = "0" Then
            Return 1
        ElseIf PicMode = "1" Then
            Return 4
        ElseIf PicMode = "2" Then
            Return 3
        Else
            Return 1
        End If
    End Function

    ''' <returns>获取设置照片显示模式</returns>
    ''' <remarks>0：原始大小 1：适应大小 2：等比例缩放</remarks>
    Private Function GetFromFilePicMode() As Integer
        ' Uses the same mapping as GetInstancePicMode, applied to the file photo.
        Dim PicMode As String = Pool.Func.GetNodeValue("MonitorImage/FromFileImageDisplayMode")
        If PicMode = "0" Then
            Return 1
        ElseIf PicMode = "1" Then
            Return 4
        ElseIf PicMode = "2" Then
            Return 3
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Falls back to 340 × 260 when a value is empty or not numeric. The variable widthString is
    ''' reused for the height.
    ''' </summary>
    Private Sub GetImageSize()
        Dim widthString As String = Pool.Func.GetNodeValue("MonitorImage/ImageDisplayWidth")
        If Not String.IsNullOrEmpty(widthString) AndAlso IsNumeric(widthString) Then
            ImageWidth = CInt(widthString)
        Else
            ImageWidth = 340
        End If

        widthString = Pool.Func.GetNodeValue("MonitorImage/ImageDisplayHeight")
        If Not String.IsNullOrEmpty(widthString) AndAlso IsNumeric(widthString) Then
            ImageHeight = CInt(widthString)
        Else
            ImageHeight = 260
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both code lists from child nodes. CInt throws on a non-numeric entry and leaves the
    ''' list partly filled. lstColor is shared, so loading colours here affects every open window.
    ''' </summary>
    Public Sub ApplyConfig()
        '获取设置需显示的事件代码
        lstActivatedEvent.Clear()
        Dim ListEventString As List(Of String) = Pool.Func.GetNodeChildrenValues("MonitorImage/ActivatedEvent")
        For n As Integer = 0 To ListEventString.Count - 1
            lstActivatedEvent.Add(CInt(ListEventString(n)))
        Next
        ListEventString = Nothing

        '获取设置闪烁显示的事件代码
        lstAlarmEvent.Clear()
        ListEventString = Pool.Func.GetNodeChildrenValues("MonitorImage/AlarmEvent")
        For n As Integer = 0 To ListEventString.Count - 1
            lstAlarmEvent.Add(CInt(ListEventString(n)))
        Next
        ListEventString = Nothing
        RealtimeMonitorControl.lstColor = Module1.DBStore.LoadRealtimeImageEventColor()

        DoBind()
    End Sub

    ''' <summary>
    ''' Filters by command type and skips records that arrive before the handle exists. BeginInvoke
    ''' is not called until the handle exists.
    ''' </summary>
    Public Sub Add(En As TaldaLia.Service.ExecuteArgz)
        If En.CommandType <> TaldaLia.Define.CommandType.IPCameraCapturedinJPEG Then Exit Sub
        If Not Me.IsHandleCreated Then Exit Sub

        ' The entity arrives as sender. Both arguments are passed: Mono, unlike .NET, does not
        ' complete a single argument with EventArgs.Empty and drops the call.
        Me.BeginInvoke(New EventHandler(AddressOf AddIPCameraCapturedInJPEG), New Object() {En.CallbackEntity, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Copies each door-log record into a capture entity, with no image, and posts one BeginInvoke
    ''' per record so the UI thread handles them in arrival order.
    ''' </summary>
    Public Sub AddRealtime(Ea As TaldaLia.Service.ExecuteArgz)
        If Ea.CommandType <> TaldaLia.Define.CommandType.RealtimeTransaction Then Exit Sub
        If Not Me.IsHandleCreated Then Exit Sub
        If Not IsNothing(Ea.EntityList) Then
            For Each rtl As DoorLogEntity In Ea.EntityList
                Dim cap As IPCameraCapturedInJPEGEntity = New IPCameraCapturedInJPEGEntity
                cap.EventAlarmCode = rtl.EventAlarmCode
                cap.CardNo = rtl.CardNo
                cap.EventAlarmCodeInt32 = rtl.EventAlarmCodeInt32
                cap.InOutIndication = rtl.InOutIndication
                cap.InOutIndicationInt32 = rtl.InOutIndicationInt32
                cap.VerificationSource = rtl.VerificationSource
                cap.VerificationSourceInt32 = rtl.VerificationSourceInt32
                cap.TerminalID = rtl.TerminalID
                cap.DoorName = rtl.DoorName
                cap.UserID = rtl.UserID
                cap.EntryDate = rtl.EntryDate
                cap.UserName = rtl.UserName
                cap.Department = rtl.Department
                cap.EmployeeID = rtl.EmployeeID
                Me.BeginInvoke(New EventHandler(AddressOf AddIPCameraCapturedInJPEG), New Object() {cap, EventArgs.Empty})
            Next

        End If
    End Sub

    Public Sub AddIPCameraCapturedInJPEG(sender As Object, e As System.EventArgs)
        Try

            ' Keeps AddIndex and Ctr consistent with the settings handler, which locks on the same
            ' object.
            SyncLock Me
                Dim En As IPCameraCapturedInJPEGEntity = CType(sender, IPCameraCapturedInJPEGEntity)


                If Not lstActivatedEvent.Contains(En.EventAlarmCodeInt32) Then Exit Sub

                ' Circular slot choice: with 10 rows the sequence is 0…9 and then 0 again,
                ' overwriting the oldest. Using >= also resets AddIndex when the row count shrinks
                ' below it.
                If AddIndex >= CtrAmount - 1 Then
                    AddIndex = 0
                Else
                    AddIndex = AddIndex + 1
                End If

                ' On the first pass the slots were added in index order, so each newly shown slot
                ' already sits above the older ones.
                If Ctr(AddIndex).IsBlank Then
                    Ctr(AddIndex).SetValue(En)
                    Ctr(AddIndex).Visible = True
                Else
                    ' Removing and re-adding a reused row moves it to the end of the collection,
                    ' which puts it at the top.
                    Ctr(AddIndex).SetValue(En)
                    pnl_Main.Controls.Remove(Ctr(AddIndex))
                    pnl_Main.Controls.Add(Ctr(AddIndex))
                End If

                If lstAlarmEvent.Contains(En.EventAlarmCodeInt32) Then
                    ' Plays in the background so the UI thread is not blocked. The path is
                    ' relative to the application's startup folder.
                    My.Computer.Audio.Play(Application.StartupPath & "\ResourceFile\alarm.wav", AudioPlayMode.Background)
                End If

                ' Scrolls to the top so that the newest row is visible.
                If IsShowAtTop Then
                    pnl_Main.AutoScrollPosition = New System.Drawing.Point(0, 0)
                End If
            End SyncLock

        Catch ex As Exception
            Pool.Func.WriteLog("RealtimeImageMonitor.AddRealtimeLog", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The old size is saved so that rows are re-laid out only when the size changed or rows were
    ''' added.
    ''' </summary>
    Private Sub btn_Setting_Click(sender As Object, e As EventArgs) Handles btn_setting.Click
        Dim frm As New frm_Monitor_Image_Setting
        Dim i_ImageWidth As Integer = Me.ImageWidth
        Dim i_ImageHeight As Integer = Me.ImageHeight
        Dim bool_NeedResetImageSize As Boolean = False
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SyncLock Me
                Try
                    GetImageSize()
                    If i_ImageWidth <> Me.ImageWidth OrElse i_ImageHeight <> Me.ImageHeight Then
                        bool_NeedResetImageSize = True
                    End If

                    Dim NewAmount As Integer = GetMaxControlAmount()    '计算控件显示的最大数
                    If NewAmount = CtrAmount Then
                    ElseIf NewAmount < CtrAmount Then
                        '移除多余的控件
                        For n As Integer = CtrAmount - 1 To NewAmount Step -1
                            ' Removes and disposes rows from the highest index down before
                            ' truncating. For example, going from 10 to 6 removes slots 9, 8, 7
                            ' and 6.
                            pnl_Main.Controls.Remove(Ctr(n))
                            Ctr(n).Dispose()
                        Next
                        ReDim Preserve Ctr(NewAmount - 1)   '重新定义数组大小
                        CtrAmount = NewAmount
                    Else

                        ' New slots start hidden and docked, and a relayout is forced so that they
                        ' get the configured picture size.
                        ReDim Preserve Ctr(NewAmount - 1)   '重新定义数组大小
                        For n As Integer = CtrAmount To NewAmount - 1
                            Ctr(n) = New RealtimeMonitorControl
                            Ctr(n).Name = CStr(n)
                            Ctr(n).Visible = False
                            Ctr(n).Dock = DockStyle.Top
                            pnl_Main.Controls.Add(Ctr(n))
                        Next
                        CtrAmount = NewAmount
                        bool_NeedResetImageSize = True
                    End If

                    If bool_NeedResetImageSize Then SetImageSize()

                    ' Size modes are applied to all rows, including the newly created ones.
                    Dim PicMode_Instance As Integer = GetInstancePicMode()
                    Dim PicMode_FromFile As Integer = GetFromFilePicMode()
                    For n As Integer = 0 To CtrAmount - 1
                        Ctr(n).pic_Realtime.SizeMode = CType(PicMode_Instance, PictureBoxSizeMode)
                        Ctr(n).pic_FromFile.SizeMode = CType(PicMode_FromFile, PictureBoxSizeMode)
                    Next

                    ' May switch the feed between camera captures and realtime transactions.
                    ApplyConfig()
                Catch ex As Exception
                    MessageBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Another monitor of the same kind in a window of its own.
    ''' </summary>
    Private Sub btn_NewWindow_Click(sender As Object, e As EventArgs) Handles btn_NewWindow.Click
        Try
            ' Creates an instance of the window's runtime type, so a derived form opens another of
            ' its own kind. Each window subscribes to the feeds independently.
            CType(Activator.CreateInstance(Me.GetType()), Form).Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chk_ShowAtTop_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ShowAtTop.CheckedChanged
        IsShowAtTop = chk_ShowAtTop.Checked
    End Sub

    ''' <summary>
    ''' Re-reads the size from configuration and lays out every row on each resize.
    ''' </summary>
    Private Sub frm_Monitor_Image_Resize(sender As Object, e As System.EventArgs)
        SetImageSize()
    End Sub


End Class
