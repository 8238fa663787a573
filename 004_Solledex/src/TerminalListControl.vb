' User control that shows terminals in a grid bound to a DataTable copied from Terminal. On load
' it binds the table and subscribes to Terminal's shared refresh, connect, reconnect and
' disconnect events. Each handler moves itself onto the UI thread with BeginInvoke and then edits
' rows of the bound table in place, so the grid updates through data binding. An online counter is
' set by ReBindTerminal and then moved up or down by each event. Subscriptions are removed when
' the handle is missing or the parent goes away, and grid clicks and selection are passed on as
' the control's own events.
Imports TaldaLia.Entity
Public Class TerminalListControl

    ''' <summary>
    ''' OnDisconnected writes this text into the Status column.
    ''' </summary>
    Shared strOffLine As String = "离线"
    Shared strOnLine As String = "在线"
    Public Sub New()
        InitializeComponent()
        ' This runs after InitializeComponent because dgv1 exists only from that point.
        OriginalColor = dgv1.RowsDefaultCellStyle.BackColor
    End Sub
#Region "Event"
    '选择变更事件
    Public Event OnSelectionChangedEvent(ByVal Datagridviewrow As System.Windows.Forms.DataGridViewRow)
    Public Event CellDoubleClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region
#Region "Private Members"
    '显示在线离线全部
    Private _Filter As Solledex.Para.TerminalDisplayType = Solledex.Para.TerminalDisplayType.None
    ''' <summary>
    ''' ReBindTerminal sets this by counting rows that have a channel ID. ReCount then adds 1 for
    ''' each connect event and subtracts 1 for each disconnect that matches a row.
    ''' </summary>
    Private OnLineAmount As Integer = 0
    Private OriginalColor As Color = Color.White
    ''' <summary>
    ''' These delegates let the connect and disconnect handlers post themselves, with their
    ''' argument, to the UI thread.
    ''' </summary>
    Private Delegate Sub TerminalConnectHandler(ByVal En As TerminalEntity)
    Private Delegate Sub TerminalDisconnectHandler(ByVal TerminalID As Integer)
    ''' <summary>
    ''' Setting the filter does not rebind the grid. It takes effect on the next ReBindTerminal and
    ''' on later OnNewConnected calls.
    ''' </summary>
    Public WriteOnly Property Filter() As Solledex.Para.TerminalDisplayType
        Set(ByVal value As Solledex.Para.TerminalDisplayType)
            _Filter = value
        End Set
    End Property
#End Region
#Region "Private Methods"
    Private Sub TerminalListControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In the designer, the control skips binding and stays off Terminal's shared events.
        If DesignMode Then Return
        dgv1.AutoGenerateColumns = False
        ReBindTerminal()
        ' Handlers are removed before they are added. If Load runs again, each handler is then
        ' attached only once, and RemoveHandler does nothing when the handler is not attached.
        UnRegister()
        AddHandler Terminal.OnRefresh, AddressOf ReBindTerminal
        AddHandler Terminal.OnNewConnected, AddressOf OnNewConnected
        AddHandler Terminal.OnDisconnected, AddressOf OnDisconnected
        AddHandler Terminal.OnOldTerminalConnected, AddressOf OnOldConnected
    End Sub
    Private Sub UnRegister()
        RemoveHandler Terminal.OnRefresh, AddressOf ReBindTerminal
        RemoveHandler Terminal.OnNewConnected, AddressOf OnNewConnected
        RemoveHandler Terminal.OnDisconnected, AddressOf OnDisconnected
        RemoveHandler Terminal.OnOldTerminalConnected, AddressOf OnOldConnected
    End Sub
#End Region
#Region "Public Methods"

    Public Sub ReBindTerminal()
        Try
            If InvokeRequired Then
                ' BeginInvoke queues the rebind on the UI thread and returns at once, so a caller
                ' on another thread sees no change yet.
                BeginInvoke(New Solledex.Para.EmptyHandler(AddressOf ReBindTerminal))
                Return
            End If
            ' The grid's old binding is dropped before a new table is attached.
            dgv1.DataSource = Nothing
            ' Any filter value other than None or Camera leaves the grid with no data source.
            Select Case _Filter
                Case Solledex.Para.TerminalDisplayType.None
                    dgv1.DataSource = Terminal.Copy
                Case Solledex.Para.TerminalDisplayType.Camera
                    Dim dt As System.Data.DataTable = Terminal.Copy
                    Dim intCount As Integer
                    ' Rows are walked backwards so RemoveAt never shifts an unvisited row. For
                    ' example, with rows 0 to 3, removing row 2 moves row 3 down to index 2, which
                    ' has already been checked.
                    For intCount = dt.Rows.Count - 1 To 0 Step -1
                        Dim dr As System.Data.DataRow = dt.Rows(intCount)
                        ' Only rows whose ModelName contains "S3" are kept, and the match is
                        ' case-sensitive.
                        If Not dr("ModelName").ToString.Contains("S3") Then
                            dt.Rows.RemoveAt(intCount)
                        End If
                    Next
                    dgv1.DataSource = dt
            End Select
            Dim tmpOnlineCount As Integer = 0
            ' A row counts as online when its channel cell is not empty. OnDisconnected clears
            ' that cell, which keeps both paths consistent.
            For I As Integer = 0 To dgv1.RowCount - 1
                If Not String.IsNullOrEmpty(CStr(dgv1.Rows(I).Cells("channelidcolumn").Value)) Then
                    tmpOnlineCount += 1
                Else

                End If
            Next
            OnLineAmount = tmpOnlineCount
        Catch ex As Exception
            ' Errors are logged and not rethrown, so whoever raised the event does not fail.
            Pool.Func.WriteLog("TerminalListControl.ReBindTerminal", ex.ToString)
        End Try
    End Sub
    Private Sub OnNewConnected(ByVal Ter As TerminalEntity)
        ' Without a window handle, BeginInvoke cannot marshal the call. The control therefore
        ' detaches from Terminal and drops this event.
        If Not Me.IsHandleCreated Then
            UnRegister()
            Return
        End If
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New TerminalConnectHandler(AddressOf OnNewConnected), Ter)
                Return
            End If
            ' The handler edits the table bound to the grid, so a new row appears in the grid
            ' without a rebind.
            Dim dt As System.Data.DataTable = dgv1.DataSource
            If IsNothing(dt) Then Return
            ' This repeats the Camera filter from ReBindTerminal. Appending "" turns a Nothing
            ' ModelName into an empty string before Contains is called.
            If _Filter = Solledex.Para.TerminalDisplayType.Camera AndAlso Not (Ter.ModelName & "").Contains("S3") Then Return
            Dim dr As System.Data.DataRow = dt.NewRow
            dr("ChannelID") = Ter.ChannelID
            dr("Status") = Ter.Status
            dr("TerminalID") = Ter.TerminalID '终端编号
            dr("Name") = Ter.Name '名称
            dr("Protocol") = Ter.ProtocolType.ToString '协议
            dr("IPAddress") = Ter.IPAddress 'IP地址
            dr("MacAddress") = Ter.MacAddress 'MAC地址
            dr("SerialNo") = Ter.SerialNo '序列号
            dr("ModelName") = Ter.ModelName '型号
            dr("FirmwareVersion") = Ter.FirmwareVersion '韧体版本
            dr("Note") = Ter.Note '备注
            dr("ModelID") = Ter.ModelID
            dt.Rows.Add(dr)
            ' The online count goes up for every row added here.
            ReCount(True, Ter.TerminalID)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnOldConnected(ByVal Ter As TerminalEntity)
        If Not Me.IsHandleCreated Then
            UnRegister()
            Return
        End If
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New TerminalConnectHandler(AddressOf OnOldConnected), Ter)
                Return
            End If
            Dim dt As System.Data.DataTable = dgv1.DataSource
            If IsNothing(dt) Then Return
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                Dim row As DataRow = dt.Rows(i)
                ' TerminalIDs are compared as text, so the column's stored type does not affect
                ' the match. Only the first matching row is updated.
                If row("TerminalID").ToString = Ter.TerminalID.ToString Then
                    row("ChannelID") = Ter.ChannelID.ToString
                    row("Status") = Ter.Status
                    row("Protocol") = Ter.ProtocolType.ToString
                    row("MacAddress") = Ter.MacAddress
                    row("IPAddress") = Ter.IPAddress
                    row("SerialNo") = Ter.SerialNo
                    row("ModelName") = Ter.ModelName
                    row("FirmwareVersion") = Ter.FirmwareVersion
                    row("ModelID") = Ter.ModelID
                    Exit For
                End If
            Next
            ' The increment happens after the loop, whether or not a row matched.
            ReCount(True, Ter.TerminalID)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnDisconnected(ByVal TerminalID As Integer)
        If Not Me.IsHandleCreated Then
            UnRegister()
            Return
        End If
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New TerminalDisconnectHandler(AddressOf OnDisconnected), TerminalID)
                Return
            End If
            Dim dt As System.Data.DataTable = dgv1.DataSource
            If IsNothing(dt) Then Return
            Dim i As Integer
            Dim IsFoundTerminal As Integer = 0
            ' The search runs from the last row and stops at the first match. Only a matched row
            ' lowers the online count.
            For i = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(i)("TerminalID") = TerminalID Then
                    ' Clearing ChannelID makes this row count as offline the next time
                    ' ReBindTerminal counts rows.
                    dt.Rows(i)("ChannelID") = String.Empty
                    dt.Rows(i)("Status") = strOffLine
                    IsFoundTerminal = CInt(dt.Rows(i)("TerminalID"))
                    ReCount(False, IsFoundTerminal)
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReCount(ByVal IsOnline As Boolean, ByVal Tid As Integer)
        ' SyncLock on the control serializes updates to OnLineAmount from the event handlers.
        SyncLock Me
            Try
                If IsOnline Then
                    OnLineAmount += 1
                Else
                    OnLineAmount -= 1
                End If
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub

    Private Sub dgv1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv1.DoubleClick
        RaiseEvent CellDoubleClickEvent(sender, e)
    End Sub

    Private Sub dgv1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv1.SelectionChanged
        Try
            ' SelectionChanged also fires when the selection becomes empty, for example when
            ' DataSource is set to Nothing, so the event is raised only when a row is selected.
            If dgv1.SelectedRows.Count > 0 Then
                RaiseEvent OnSelectionChangedEvent(dgv1.SelectedRows(0))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An empty handler stops DataGridView from showing its default error dialog for binding or
    ''' format errors.
    ''' </summary>
    Private Sub dgv1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv1.DataError
    End Sub

    Private Sub TerminalListControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
        ' Once the control is removed from its parent, or the parent is disposed, it leaves
        ' Terminal's shared events so they no longer call into it.
        If IsNothing(Me.Parent) OrElse Me.Parent.IsDisposed Then
            UnRegister()
        End If
    End Sub

#End Region


    Public Sub DoRefresh() '刷新
        ' This does not rebind the grid. ReBindTerminal runs only when Terminal raises OnRefresh
        ' or when a caller invokes it.
        Terminal.LoadTerminalFromDB()
    End Sub

    Public ReadOnly Property CurrentRow() As DataGridViewRow
        Get
            ' At least one row must be selected. With no selection, indexing SelectedRows(0)
            ' throws.
            Return dgv1.SelectedRows(0)
        End Get
    End Property

    Public ReadOnly Property SelectedRows As DataGridViewSelectedRowCollection
        Get
            Return dgv1.SelectedRows
        End Get
    End Property


End Class
