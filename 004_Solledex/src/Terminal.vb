' Keeps one shared DataTable of known terminals, seeded as offline rows from the database and
' updated as terminals connect and disconnect, and answers lookups by terminal ID or channel. Add
' marks a connecting terminal online, records its report, inserts or refreshes its row, raises a
' connect event, notifies cloud clients and, for most models, queues default door-group requests.
' SetOffLine empties the row's channel and sends the disconnect notice. IsAlive and GetChannelID
' treat a row as connected when its ChannelID is non-empty, and rows loaded from the database
' start with it empty. Methods lock on the table object itself, and the lookups near the end
' expect IniTerminalTable to have run already.
Imports Pool.Func

Public Class Terminal

    ''' <summary>
    ''' Raised from Add while the table lock is still held, after a row is inserted for a terminal
    ''' ID that had none.
    ''' </summary>
    Public Shared Event OnNewConnected(ByVal En As TaldaLia.Entity.TerminalEntity)
    ''' <summary>
    ''' Raised from Add, also under the table lock, when the ID already has a row, for example one
    ''' loaded from the database.
    ''' </summary>
    Public Shared Event OnOldTerminalConnected(ByVal En As TaldaLia.Entity.TerminalEntity)
    ''' <summary>
    ''' Raised by SetOffLine after the lock is released, even when no row matched the ID.
    ''' </summary>
    Public Shared Event OnDisconnected(ByVal TerminalID As Integer)
    ''' <summary>
    ''' Raised after LoadTerminalFromDB has merged the database rows.
    ''' </summary>
    Public Shared Event OnRefresh()


    ''' <summary>
    ''' Built once by IniTerminalTable, and the same object serves as the lock for reading and
    ''' writing its rows. Every column is a string except ModelID, so TerminalID comparisons
    ''' elsewhere go through string or late-bound conversions.
    ''' </summary>
    Private Shared _TerminalTable As DataTable
    ' What each terminal reported when it connected last (TerminalInfoControl shows it).
    Private Shared ReadOnly Reports As New Dictionary(Of Integer, TaldaLia.Entity.TerminalEntity)
    ''' <summary>
    ''' Status texts written to the Status column; rows loaded from the database start with the
    ''' offline text.
    ''' </summary>
    Private Shared strOffLine As String = "离线"
    Private Shared strOnLine As String = "在线"

    ''' <summary>
    ''' Double-checked locking: the outer null test skips the lock once the table exists, and the
    ''' inner test stops a thread that waited on the lock from building the table a second time.
    ''' </summary>
    Friend Shared Sub IniTerminalTable()
        If Not _TerminalTable Is Nothing Then
            Exit Sub
        End If
        SyncLock (GetType(Terminal))
            If Not _TerminalTable Is Nothing Then
                Exit Sub
            End If
            Dim Tbl As New DataTable
            Try
                Tbl.Columns.Add(New DataColumn("ChannelID", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("Status", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("TerminalID", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("Name", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("Protocol", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("IPAddress", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("MacAddress", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("SerialNo", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("ModelName", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("ModelID", GetType(Integer)))
                Tbl.Columns.Add(New DataColumn("FirmwareVersion", GetType(System.String)))
                Tbl.Columns.Add(New DataColumn("Note", GetType(System.String)))
                ' The table is assigned before loading so that LoadTerminalFromDB sees it and
                ' loads rows instead of calling back here. If the load throws, the error is logged
                ' and the assigned table stays in place.
                _TerminalTable = Tbl
                LoadTerminalFromDB()
            Catch ex As Exception
                WriteLog("Terminal.IniTerminalTable", ex.Message)
            End Try
        End SyncLock

    End Sub

    ''' <summary>
    ''' Returns the live table, creating and loading it on first use; it is the same object the
    ''' class locks on.
    ''' </summary>
    Public Shared ReadOnly Property TerminalTable() As DataTable
        Get
            If _TerminalTable Is Nothing Then
                IniTerminalTable()
            End If
            Return _TerminalTable
        End Get
    End Property

    ''' <summary>
    ''' A snapshot taken under the table lock, so the caller can read or bind it without racing Add
    ''' or SetOffLine.
    ''' </summary>
    Public Shared ReadOnly Property Copy() As DataTable
        Get
            If _TerminalTable Is Nothing Then
                IniTerminalTable()
            End If
            SyncLock (_TerminalTable)
                Return _TerminalTable.Copy
            End SyncLock
        End Get
    End Property


    ''' <summary>
    ''' Merges every database terminal into the table: unknown IDs become offline rows and known IDs
    ''' get their Name and Note refreshed. When the table does not exist yet, IniTerminalTable
    ''' builds it and calls this method itself, so this call exits to avoid a second load. A Nothing
    ''' result from DBStore ends the call without raising OnRefresh.
    ''' </summary>
    Public Shared Sub LoadTerminalFromDB()

        If _TerminalTable Is Nothing Then
            IniTerminalTable()
            Exit Sub
        End If
        Dim RecTable As DataTable = DBStore.LoadTerminal(String.Empty)
        If RecTable Is Nothing Then
            Exit Sub
        End If
        Dim Ter As New DBData.Terminal
        ' AddFromDB takes this same lock again in IsExistInTerminalTable, which is allowed because
        ' SyncLock is reentrant on the same thread.
        SyncLock (_TerminalTable)
            For Each Rd As DataRow In RecTable.Rows
                Ter.TerminalID = CInt(Rd("TerminalID"))
                Ter.TerminalName = CStr(Rd("TerminalName"))
                Ter.Note = Rd("Note").ToString
                AddFromDB(Ter)
            Next
        End SyncLock
        RaiseEvent OnRefresh()
    End Sub

    ''' <summary>
    ''' Inserts an offline row with empty connection fields, protocol TCP and ModelID 0, which stay
    ''' that way until the terminal connects. An ID that already has a row goes to UpdateFromDB
    ''' instead. The caller holds the table lock.
    ''' </summary>
    Private Shared Function AddFromDB(ByVal Ter As DBData.Terminal) As Boolean
        If Ter Is Nothing Then
            Return False
        End If
        If IsExistInTerminalTable(Ter.TerminalID) = False Then
            Try
                Dim dr As DataRow = _TerminalTable.NewRow
                dr("ChannelID") = String.Empty
                dr("Status") = strOffLine
                dr("TerminalID") = Ter.TerminalID
                dr("Protocol") = "TCP"
                dr("Name") = Ter.TerminalName
                dr("IPAddress") = String.Empty
                dr("MacAddress") = String.Empty
                dr("SerialNo") = String.Empty
                dr("ModelName") = String.Empty
                dr("FirmwareVersion") = String.Empty
                dr("Note") = Ter.Note
                dr("ModelID") = 0
                _TerminalTable.Rows.Add(dr)
            Catch ex As Exception
                WriteLog("Terminal.AddFromDB", ex.Message)
                Return False
            End Try
        Else
            Return UpdateFromDB(Ter)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Refreshes only Name and Note on the first row whose TerminalID matches and leaves the
    ''' connection fields untouched. The match is a late-bound comparison between the string column
    ''' and the integer ID.
    ''' </summary>
    Private Shared Function UpdateFromDB(ByVal Ter As DBData.Terminal) As Boolean
        Try
            For Each Rd As DataRow In _TerminalTable.Rows
                If Rd("TerminalID") = Ter.TerminalID Then
                    Rd("Name") = Ter.TerminalName
                    Rd("Note") = Ter.Note
                    UpdateFromDB = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            WriteLog("Terminal.UpdateFromDB", ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Deletes the rows for the given IDs, then shuts down the channel of each deleted row that was
    ''' connected. The loop runs from the last row to the first so that RemoveAt does not shift rows
    ''' it has not visited yet. Channels are collected under the lock and shut down after it is
    ''' released. An exception stops the removal part way, returns False and shuts down nothing.
    ''' </summary>
    Public Shared Function RemoveFromDB(ByVal TerminalIDList As List(Of Integer)) As Boolean
        If _TerminalTable Is Nothing Then
            Return False
        End If
        Dim ChannelIDList As New List(Of String)
        SyncLock (_TerminalTable)
            Try
                For i As Int32 = _TerminalTable.Rows.Count - 1 To 0 Step -1
                    Dim TerminalID As Integer = _TerminalTable.Rows(i).Item("TerminalID")
                    If TerminalIDList.Contains(TerminalID) Then
                        Dim ChID As String = _TerminalTable.Rows(i).Item("ChannelID").ToString
                        If String.IsNullOrEmpty(ChID) = False Then
                            ChannelIDList.Add(ChID)
                        End If
                        _TerminalTable.Rows.RemoveAt(i)
                    End If
                Next
            Catch ex As Exception
                WriteLog("Terminal.RemoveFromDB", ex.Message)
                Return False
            End Try
        End SyncLock
        For Each us As String In ChannelIDList
            TaldaLia.Service.CurrentService.ShutDown(us)
        Next
        Return True

    End Function


    ''' <summary>
    ''' Entry point for a terminal that has connected. If a logged-on user has the terminal filter
    ''' enabled, a terminal outside that user's list is ignored completely: no report, no row and no
    ''' events. Otherwise the steps run in this order: mark online and store the report, insert or
    ''' update the row and raise the matching event, notify cloud clients, then queue the default
    ''' groups.
    ''' </summary>
    Public Shared Sub Add(ByVal Ter As TaldaLia.Entity.TerminalEntity)
        If Ter Is Nothing Then
            Exit Sub
        End If
        If _TerminalTable Is Nothing Then
            IniTerminalTable()
        End If

        If IsNothing(Para.LogonUser) = False Then

            If Para.LogonUser.IsTerminalEnabled = True Then
                If Para.LogonUser.TerminalList.Contains(Ter.TerminalID) = False Then
                    Exit Sub
                End If
            End If
        End If

        ' Status is set on the entity before it is stored or copied, so both the report and the
        ' row show it online.
        Ter.Status = strOnLine
        ' Replaces any earlier report for the same ID. SetOffLine and RemoveFromDB do not remove
        ' entries.
        SyncLock Reports
            Reports(Ter.TerminalID) = Ter
        End SyncLock

        SyncLock (_TerminalTable)
            If IsExistInTerminalTable(Ter) = False Then

                Dim dr As DataRow = _TerminalTable.NewRow
                dr("ChannelID") = Ter.ChannelID
                dr("Status") = Ter.Status
                dr("TerminalID") = Ter.TerminalID
                dr("Name") = Ter.Name
                dr("Protocol") = Ter.ProtocolType.ToString
                dr("IPAddress") = Ter.IPAddress
                dr("MacAddress") = Ter.MacAddress
                dr("SerialNo") = Ter.SerialNo
                dr("ModelName") = Ter.ModelName
                dr("FirmwareVersion") = Ter.FirmwareVersion
                dr("Note") = Ter.Note
                dr("ModelID") = Ter.ModelID
                Try
                    _TerminalTable.Rows.Add(dr)
                Catch ex As Exception
                    WriteLog("Terminal.Add", ex.Message)
                    Exit Sub
                End Try

                RaiseEvent OnNewConnected(Ter)

            Else
                ' UpdateTerminalTable leaves Name and Note alone, so names set in the database
                ' survive reconnects.
                UpdateTerminalTable(Ter)
                RaiseEvent OnOldTerminalConnected(Ter)
            End If
        End SyncLock

        ' The cloud message takes its connection details from the entity but its Name and Note
        ' from the table row, which may hold database values rather than the reported ones. Errors
        ' here are logged and do not stop the group sync below.
        Try
            If 1 = 1 Then
                Dim TerEn As New CloudServer.Entity.Terminal With _
                        {.IsOnline = True, _
                        .ModelName = Ter.ModelName, _
                        .IPAddress = Ter.IPAddress, _
                        .FWVersion = Ter.FirmwareVersion, _
                        .TerminalID = Ter.TerminalID, _
                        .ModelID = Ter.ModelID, _
                        .MacAddress = Ter.MacAddress, _
                        .ChannelID = Ter.ChannelID, _
                        .SerialNo = Ter.SerialNo}

                SyncLock (_TerminalTable)
                    For i As Integer = 0 To _TerminalTable.Rows.Count - 1
                        Dim dr As DataRow = _TerminalTable.Rows(i)
                        If dr("TerminalID").ToString = Ter.TerminalID.ToString Then
                            TerEn.TerminalName = dr("Name")
                            TerEn.Note = dr("Note")
                            Exit For
                        End If
                    Next
                End SyncLock

                CloudServer.Tools.SendToAll_TerminalConnected(TerEn)
            End If
        Catch ex As Exception
            WriteLog("Terminal.Add", ex.Message)
        End Try


        ' Models 2 and 12 (DortavoS3 in GetModelType) never get the default door groups; every other
        ' model, including unknown ones, does.
        Select Case Ter.ModelID
            Case 2, 12
                Exit Sub
        End Select
        ' Runs on a pool thread so that the 100 ms pauses in SyncGroup do not hold up the connect
        ' path.
        System.Threading.ThreadPool.QueueUserWorkItem(AddressOf SyncGroup, Ter)
    End Sub

    ''' <summary>
    ''' Sends four AddGroup requests, one each for group indexes 251 to 254, and each grants a
    ''' single door with time zone 1. Index i opens door i - 250, so 253 sets TimeZoneID03 and
    ''' Door03Accessible. Each request carries one group and goes to the terminal's channel through
    ''' the sending queue, with 100 ms between requests. Any exception ends the remaining sends
    ''' silently.
    ''' </summary>
    Friend Shared Sub SyncGroup(ByVal obj As Object)
        Try
            Dim Ter As TaldaLia.Entity.TerminalEntity = obj
            For i As Integer = 251 To 254
                Dim GrpInfo As New List(Of TaldaLia.Entity.GroupEntity)
                Dim Grp As New TaldaLia.Entity.GroupEntity
                With Grp
                    .Index = i
                    Select Case i
                        Case 251
                            .TimeZoneID01 = 1
                            .Door01Accessible = 1
                        Case 252
                            .TimeZoneID02 = 1
                            .Door02Accessible = 1
                        Case 253
                            .TimeZoneID03 = 1
                            .Door03Accessible = 1
                        Case 254
                            .TimeZoneID04 = 1
                            .Door04Accessible = 1
                    End Select
                End With
                GrpInfo.Add(Grp)
                Dim AddGrp As New TaldaLia.Request.AddGroupRequest(Ter.TerminalID, GrpInfo)
                Dim Args As New TaldaLia.Service.ExecuteArgz(Ter.ChannelID, AddGrp)
                TaldaLia.Service.SendingQueue.Send(Args)

                Threading.Thread.Sleep(100)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies connection and hardware fields onto the first row with the same TerminalID and
    ''' returns True. Returns False when no row matches, the table is missing or an error is logged.
    ''' The caller holds the table lock.
    ''' </summary>
    Private Shared Function UpdateTerminalTable(ByVal Ter As TaldaLia.Entity.TerminalEntity) As Boolean
        If _TerminalTable Is Nothing Then
            Return False
        End If
        If Ter Is Nothing Then
            Return False
        End If
        Try
            For i As Integer = 0 To _TerminalTable.Rows.Count - 1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID").ToString = Ter.TerminalID.ToString Then
                    dr("ChannelID") = Ter.ChannelID.ToString
                    dr("Status") = Ter.Status
                    dr("Protocol") = Ter.ProtocolType.ToString
                    dr("MacAddress") = Ter.MacAddress
                    dr("IPAddress") = Ter.IPAddress
                    dr("SerialNo") = Ter.SerialNo
                    dr("ModelName") = Ter.ModelName
                    dr("FirmwareVersion") = Ter.FirmwareVersion
                    dr("ModelID") = Ter.ModelID
                    Return True
                End If
            Next
        Catch ex As Exception
            WriteLog("Terminal.UpdateTerminalTable", ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks the row offline and empties its ChannelID, which is the field IsAlive and both
    ''' GetChannelID overloads test, then notifies cloud clients using the row's stored details.
    ''' </summary>
    Public Shared Sub SetOffLine(ByVal Ter As TaldaLia.Entity.TerminalEntity)
        If _TerminalTable Is Nothing Then
            Exit Sub
        End If
        If Ter Is Nothing Then
            Exit Sub
        End If

        Ter.Status = strOffLine

        SyncLock (_TerminalTable)
            Try
                For i As Integer = 0 To _TerminalTable.Rows.Count - 1
                    Dim dr As DataRow = _TerminalTable.Rows(i)
                    If dr("TerminalID") = Ter.TerminalID Then
                        dr("Status") = Ter.Status
                        dr("ChannelID") = String.Empty
                        Try
                            ' ModelID, MacAddress and SerialNo are not set on this message.
                            Dim TerEn As New CloudServer.Entity.Terminal With _
                                    {.IsOnline = False, _
                                    .ChannelID = String.Empty, _
                                    .IPAddress = dr("IPAddress"), _
                                    .TerminalID = dr("TerminalID"), _
                                    .ModelName = dr("ModelName"), _
                                    .FWVersion = dr("FirmwareVersion"), _
                                    .TerminalName = dr("Name"), _
                                    .Note = dr("Note")}

                            CloudServer.Tools.SendToAll_TerminalDisconnected(TerEn)

                        Catch ex As Exception
                            WriteLog("Terminal.SetOffLine", ex.Message)
                        End Try

                        Exit For
                    End If
                Next
            Catch ex As Exception
                WriteLog("Terminal.SetOffLine", ex.Message)
            End Try
        End SyncLock

        RaiseEvent OnDisconnected(Ter.TerminalID)
    End Sub

    ''' <summary>
    ''' Compares IDs as text, so a row holding "7" matches an entity with ID 7. When the table is
    ''' missing, this creates it and returns False without searching.
    ''' </summary>
    Private Shared Function IsExistInTerminalTable(ByVal Ter As TaldaLia.Entity.TerminalEntity) As Boolean
        If _TerminalTable Is Nothing Then
            IniTerminalTable()
            Return False
        End If
        SyncLock (_TerminalTable)
            For i As Integer = 0 To _TerminalTable.Rows.Count - 1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID").ToString = Ter.TerminalID.ToString Then
                    Return True
                End If
            Next
        End SyncLock
        Return False
    End Function

    ''' <summary>
    ''' Integer overload used by AddFromDB; the column text and the integer are compared through a
    ''' late-bound conversion.
    ''' </summary>
    Private Shared Function IsExistInTerminalTable(ByVal TerminalID As Integer) As Boolean
        If _TerminalTable Is Nothing Then
            IniTerminalTable()
            Return False
        End If
        SyncLock (_TerminalTable)
            For i As Integer = 0 To _TerminalTable.Rows.Count - 1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID").ToString = TerminalID Then
                    Return True
                End If
            Next
        End SyncLock
        Return False
    End Function


    ''' <summary>
    ''' Searches from the last row. A matching row with an empty channel ends the search with False
    ''' and an empty string, and so does an unknown ID. These lookups expect the table to exist and
    ''' do not create it.
    ''' </summary>
    Public Shared Function GetChannelID(ByRef ChannelIDString As String, ByVal TID As Integer) As Boolean
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID") = TID Then
                    If String.IsNullOrEmpty(dr("ChannelID")) = False Then
                        ChannelIDString = dr("ChannelID")
                        Return True
                    Else
                        ChannelIDString = String.Empty
                        Return False
                    End If
                End If
            Next
        End SyncLock
        ChannelIDString = String.Empty
        Return False
    End Function

    ''' <summary>
    ''' Same search, but returns the channel text, or an empty string for an offline or unknown
    ''' terminal.
    ''' </summary>
    Public Shared Function GetChannelID(ByVal TID As Integer) As String
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID") = TID Then
                    If String.IsNullOrEmpty(dr("ChannelID")) = False Then
                        Return dr("ChannelID").ToString
                    Else
                        Return String.Empty
                    End If
                End If
            Next
        End SyncLock
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the ID of the last row whose ChannelID equals the argument, or -1 when no row does.
    ''' </summary>
    Public Shared Function GetTerminalID(ByVal ChannelID As String) As Integer
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("ChannelID") = ChannelID Then
                    Return dr("TerminalID")
                End If
            Next
        End SyncLock
        Return -1
    End Function

    ''' <summary>
    ''' Nothing for a terminal that has not connected since the start.
    ''' </summary>
    Public Shared Function GetTerminalEntity(ByVal TID As Integer) As TaldaLia.Entity.TerminalEntity
        SyncLock Reports
            If Reports.ContainsKey(TID) Then Return Reports(TID)
        End SyncLock
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an empty string for an unknown ID.
    ''' </summary>
    Public Shared Function GetTerminalName(ByVal TID As Integer) As String
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID") = TID Then
                    Return dr("Name")
                End If
            Next

        End SyncLock
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns IDs in reverse row order and includes offline terminals.
    ''' </summary>
    Public Shared Function GetTerminalIDList() As List(Of Integer)
        Dim Li As New List(Of Integer)
        SyncLock (_TerminalTable)
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Li.Add(_TerminalTable.Rows(i).Item("TerminalID"))
            Next
        End SyncLock
        Return Li
    End Function

    ''' <summary>
    ''' Returns 0 for an unknown ID, which is also the ModelID of a database-loaded row that has not
    ''' connected yet.
    ''' </summary>
    Public Shared Function GetModelID(ByVal TID As Integer) As Integer
        SyncLock (_TerminalTable)
            For Each Dr As DataRow In _TerminalTable.Rows
                If Dr("TerminalID") = TID Then
                    Return Dr("ModelID")
                End If
            Next
        End SyncLock
        Return 0
    End Function

    ''' <summary>
    ''' 0 and 10 map to DortavoS1, 1 and 11 to DortavoS2, 2 and 12 to DortavoS3. Any other ModelID or an
    ''' unknown ID gives Nothing, the default value of the return type.
    ''' </summary>
    Public Shared Function GetModelType(ByVal TID As Integer) As Para.ModelType
        ' A database-loaded row keeps ModelID 0 until its terminal connects, so it maps to
        ' DortavoS1; a terminal reporting 11 maps to DortavoS2.
        SyncLock (_TerminalTable)
            For Each Dr As DataRow In _TerminalTable.Rows
                If Dr("TerminalID") = TID Then
                    Dim ModelID = Dr("ModelID")
                    If ModelID = 0 OrElse ModelID = 10 Then
                        Return Para.ModelType.DortavoS1
                    End If
                    If ModelID = 1 OrElse ModelID = 11 Then
                        Return Para.ModelType.DortavoS2
                    End If
                    If ModelID = 2 OrElse ModelID = 12 Then
                        Return Para.ModelType.DortavoS3
                    End If
                    Return Nothing
                End If
            Next
        End SyncLock
        Return Nothing
    End Function

    ''' <summary>
    ''' True only when the ID has a row with a non-empty ChannelID; the Status text is not
    ''' consulted.
    ''' </summary>
    Public Shared Function IsAlive(ByVal Tid As Integer) As Boolean
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID") = Tid Then
                    If String.IsNullOrEmpty(dr("ChannelID")) = False Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next
            Return False
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns the firmware text last reported on connect, which is empty for a database row that
    ''' has never connected and for an unknown ID.
    ''' </summary>
    Public Shared Function GetFirmwareVersion(ByVal Tid As Integer) As String
        SyncLock _TerminalTable
            For i As Integer = _TerminalTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = _TerminalTable.Rows(i)
                If dr("TerminalID") = Tid Then
                    Return dr("FirmwareVersion")
                End If
            Next
            Return String.Empty
        End SyncLock
    End Function


End Class
