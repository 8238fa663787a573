Imports System.Data.Common
Partial Class MSSQLDB
    Implements iDBStore

    '添加门口机通道设定
    Public Sub AddDoor(ByVal En As DBData.Door) Implements iDBStore.AddDoor
        ' Opens a dedicated connection and command without a transaction. It rejects a duplicate
        ' TerminalID/DoorIndex pair, picks a new DoorID, then inserts the row. The connection and
        ' command are disposed in the Finally block on every path.
        Dim cmd As DbCommand
        Dim DBConn As DbConnection = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        cmd = DBConn.CreateCommand()

        Try
            Dim obj_tmp As Object

            ' A terminal may hold each DoorIndex only once. The exception text is passed unchanged
            ' to the caller as the error shown for a duplicate channel.
            cmd.CommandText = "select count(*) from Door where TerminalID=" & En.TerminalID & " AND DoorIndex=" & En.DoorIndex
            If cmd.ExecuteScalar > 0 Then
                Throw New Exception("通道已存在")
            End If

            ' MAX returns DBNull on an empty table, which leads to DoorID 1. Otherwise the next ID
            ' is MAX+1, so a current maximum of 41 yields 42.
            cmd.CommandText = "select MAX(DoorID) from Door"
            obj_tmp = cmd.ExecuteScalar

            If obj_tmp IsNot DBNull.Value Then
                ' MAX is read as Long so a value at the Integer limit can be compared before it is
                ' narrowed into the Integer DoorID.
                Dim tmp As Long = CType(obj_tmp, Long)

                '编号无效
                If tmp >= Integer.MaxValue Then
                    ' Once the maximum reaches Integer.MaxValue, MAX+1 cannot fit, so IDs are
                    ' probed upward from 1 with one query each. The first ID with no row is
                    ' reused; with IDs 1, 2 and 4 present, 3 is chosen.
                    Dim id As Integer
                    For id = 1 To Integer.MaxValue
                        cmd.CommandText = "select 1 from Door where DoorID=" & id.ToString

                        ' When no row matches, "select 1" returns Nothing, which compares as 0
                        ' under late binding, so the ID counts as free.
                        If cmd.ExecuteScalar > 0 Then
                            Continue For
                        Else
                            En.DoorID = id
                            Exit For
                        End If
                    Next
                Else
                    '编号++
                    En.DoorID = tmp + 1I
                End If
            Else
                En.DoorID = 1
            End If

            ' Final guard: a DoorID that is still zero or negative at this point is refused before
            ' anything is written.
            If En.DoorID <= 0 Then
                Throw New Exception("不能自动分配门编号")
            End If

            ' Numeric fields are concatenated into the SQL text, and the four text fields go
            ' through parameters. DoorType and DefaultCamera are stored as their integer values,
            ' which GetOneDoorByDoorID reads back with CInt.
            Dim sql As String = "insert into Door(DoorID,DoorName,TerminalID,DoorIndex,DoorType,CameraIN,CameraOut,Note,DefaultCamera)  values(" & _
                En.DoorID & ",@DoorName," & En.TerminalID & "," & En.DoorIndex & "," & CInt(En.DoorType) & _
                ",@CameraIN,@CameraOut,@Note," & CInt(En.DefaultCamera) & ")"

            Dim Par As DbParameter

            ' The parameters are added to the same command that ran the earlier probes. They only
            ' take effect once CommandText switches to the insert. Null strings are stored as
            ' empty strings rather than NULL.
            Par = cmd.CreateParameter()
            Par.ParameterName = "@DoorName"
            Par.DbType = DbType.String
            Par.Value = If(En.DoorName, String.Empty)
            cmd.Parameters.Add(Par)

            Par = cmd.CreateParameter()
            Par.ParameterName = "@CameraIN"
            Par.DbType = DbType.String
            Par.Value = If(En.CameraIN, String.Empty)
            cmd.Parameters.Add(Par)

            Par = cmd.CreateParameter()
            Par.ParameterName = "@CameraOut"
            Par.DbType = DbType.String
            Par.Value = If(En.CameraOut, String.Empty)
            cmd.Parameters.Add(Par)

            Par = cmd.CreateParameter()
            Par.ParameterName = "@Note"
            Par.DbType = DbType.String
            Par.Value = If(En.Note, String.Empty)
            cmd.Parameters.Add(Par)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The log entry is written only after the insert succeeds, because an exception skips
            ' this line.
            Pool.Func.WriteLog("新增通道", "终端机:" & En.TerminalID & ",编号:" & En.DoorIndex)
        Catch ex As Exception
            ' Rethrows with the original stack intact. The Finally block below still releases the
            ' command and connection.
            Throw
        Finally
            cmd.Dispose()
            DBConn.Dispose()
            DBConn = Nothing
        End Try
    End Sub

    '删除门
    Public Sub DeleteDoor(ByVal DoorID As Integer) Implements iDBStore.DeleteDoor
        ' Removes the door, its map points and its person access rows inside one transaction, so
        ' either all three deletes apply or none do.
        Dim cmd As DbCommand
        Dim DBConn As DbConnection = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim Trans As DbTransaction = DBConn.BeginTransaction
        cmd = DBConn.CreateCommand()
        cmd.Transaction = Trans

        Try
            cmd.CommandText = "delete from Door where DoorID=" & DoorID
            cmd.ExecuteNonQuery()

            cmd.CommandText = "delete from MapPoint where DoorID=" & DoorID
            cmd.ExecuteNonQuery()

            cmd.CommandText = "delete from PersonDoorAccession where DoorID=" & DoorID
            cmd.ExecuteNonQuery()

            Trans.Commit()
            Pool.Func.WriteLog("删除通道", "编号:" & DoorID)
        Catch ex As Exception
            ' Rolls back any deletes that already ran before the failure, then rethrows to the
            ' caller.
            Trans.Rollback()
            Throw
        Finally
            cmd.Dispose()
            Trans.Dispose()
            DBConn.Dispose()
            DBConn = Nothing
        End Try
    End Sub

    Public Function IsExistDoorID(ByVal DoorID As Integer) As Boolean Implements iDBStore.IsExistDoorID
        ' True when at least one Door row carries this DoorID.
        Dim cmd As String = "select count(*) from Door where DoorID=" & DoorID
        If Pool.DBCommon.ExecuteScalar(cmd) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    '查询门口机通道
    Public Function LoadDoor(ByVal FindStr As String) As DataTable Implements iDBStore.LoadDoor
        ' FindStr is appended after "where 1=1", so it must be empty or begin with a connector
        ' such as " AND ...". An empty string returns every door.
        Dim str As String = "select * from Door where 1=1 " & FindStr
        Return Pool.DBCommon.GetDatatable(str)
    End Function

    '查询Door
    Public Function GetOneDoorByDoorID(ByVal DoorID As Integer) As DBData.Door Implements iDBStore.GetOneDoorByDoorID
        ' Maps the single matching row into a new Door entity and returns Nothing when no row
        ' exists. Each column is converted with CStr or CInt, so a NULL in any of them makes the
        ' conversion throw.
        Dim str As String = "select top 1 * from Door where DoorID=" & DoorID
        Using tbl As DataTable = Pool.DBCommon.GetDatatable(str)
            If tbl.Rows.Count > 0 Then
                Dim en As DBData.Door = New DBData.Door
                Dim row As DataRow = tbl.Rows(0)

                en.TerminalID = CStr(row("TerminalID"))
                en.DoorName = CStr(row("DoorName"))
                en.DoorID = CInt(row("DoorID"))

                en.DoorType = CInt(row("DoorType"))
                en.DoorIndex = CInt(row("DoorIndex"))

                en.CameraOut = CStr(row("CameraOut"))
                en.CameraIN = CStr(row("CameraIN"))
                en.Note = CStr(row("Note"))

                en.DefaultCamera = CInt(row("DefaultCamera"))

                Return en
            End If
        End Using
        Return Nothing
    End Function

    '取摄像头IP
    Public Function GetCameraIPByDoorID(ByVal DoorID As ULong, ByVal IsIn As Boolean) As String Implements iDBStore.GetCameraIPByDoorID
        Dim cmd As String

        ' IsIn selects the entry-camera column; False selects the exit-camera column.
        If IsIn Then
            cmd = "select top 1 CameraIN from Door where DoorID=" & DoorID.ToString
        Else
            cmd = "select top 1 CameraOut from Door where DoorID=" & DoorID.ToString
        End If

        Dim result As Object = Pool.DBCommon.ExecuteScalar(cmd)

        ' A missing row gives Nothing, which becomes an empty string. A NULL column comes back as
        ' DBNull, whose ToString is also empty.
        If IsNothing(result) Then
            Return String.Empty
        Else
            Return result.ToString
        End If
    End Function

    Public Function GetCameraDefaultIPByDoorID(ByVal DoorID As ULong) As String Implements iDBStore.GetCameraDefaultIPByDoorID
        Dim cmd As String = "select top 1 CameraIN,CameraOut,DefaultCamera from Door where DoorID=" & DoorID.ToString
        Using tbl As DataTable = Pool.DBCommon.GetDatatable(cmd)
            If tbl.Rows.Count > 0 Then
                Dim row As DataRow = tbl.Rows(0)

                ' DefaultCamera chooses the camera: 0 returns CameraIN, 1 returns CameraOut, and
                ' any other value returns an empty string. A missing row also falls through to the
                ' empty string.
                Select Case row("DefaultCamera")
                    Case 0
                        Return row("CameraIN").ToString
                    Case 1
                        Return row("CameraOut").ToString
                    Case Else
                        Return String.Empty
                End Select
            End If
            Return String.Empty
        End Using
    End Function

    Public Sub ModifyDoor(ByVal En As DBData.Door) Implements iDBStore.ModifyDoor
        ' Updates every editable column except TerminalID, keyed by DoorID. The
        ' TerminalID/DoorIndex uniqueness test that AddDoor runs is not repeated here;
        ' IsExistDoorExceptMe performs it while excluding the door itself.
        Dim cmd As String = "update Door set " & _
            "DoorName=@DoorName," & _
            "Note=@Note," & _
            "CameraIN=@CameraIN," & _
            "CameraOut=@CameraOut," & _
            "DoorType=" & CInt(En.DoorType) & "," & _
            "DoorIndex=" & En.DoorIndex & "," & _
            "DefaultCamera=" & CInt(En.DefaultCamera) & _
            " where DoorID=" & En.DoorID

        ' The log call sits after the Try block, so it runs only when the update did not throw.
        ' The Finally block disposes the connection either way.
        Dim DBConn As DbConnection = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim DBCmd As DbCommand = DBConn.CreateCommand()

        Try
            DBCmd.CommandText = cmd

            Dim Par As DbParameter

            Par = DBCmd.CreateParameter()
            Par.ParameterName = "@DoorName"
            Par.DbType = DbType.String
            Par.Value = If(En.DoorName, String.Empty)
            DBCmd.Parameters.Add(Par)

            Par = DBCmd.CreateParameter()
            Par.ParameterName = "@Note"
            Par.DbType = DbType.String
            Par.Value = If(En.Note, String.Empty)
            DBCmd.Parameters.Add(Par)

            Par = DBCmd.CreateParameter()
            Par.ParameterName = "@CameraIN"
            Par.DbType = DbType.String
            Par.Value = If(En.CameraIN, String.Empty)
            DBCmd.Parameters.Add(Par)

            Par = DBCmd.CreateParameter()
            Par.ParameterName = "@CameraOut"
            Par.DbType = DbType.String
            Par.Value = If(En.CameraOut, String.Empty)
            DBCmd.Parameters.Add(Par)

            DBCmd.ExecuteNonQuery()
        Finally
            DBCmd.Dispose()
            DBConn.Dispose()
            DBConn = Nothing
        End Try

        Pool.Func.WriteLog("修改通道", "编号:" & En.DoorID)
    End Sub

    Public Function GetAccessibleDoorListByUserID(ByVal UserID As ULong) As List(Of Integer) Implements iDBStore.GetAccessibleDoorListByUserID
        Dim cmd As String
        Dim lst As New List(Of Integer)

        ' Returns the DoorIDs linked to the user in PersonDoorAccession. Each value is converted
        ' implicitly to Integer on Add, and a user with no rows gets an empty list.
        cmd = "select DoorID from PersonDoorAccession where UserID=" & UserID
        Using tbl As DataTable = Pool.DBCommon.GetDatatable(cmd)
            For Each row As DataRow In tbl.Rows
                lst.Add(row(0))
            Next
        End Using

        Return lst
    End Function
    Public Function GetAccessibleDoorTableByUserID(ByVal UserID As ULong) As System.Data.DataTable Implements iDBStore.GetAccessibleDoorTableByUserID
        Dim cmd As String

        ' The LEFT JOIN keeps doors whose terminal has no Terminal row; Department is then NULL
        ' for them.
        cmd = "select Door.DoorID,Door.DoorName,Door.TerminalID,Terminal.Department " & _
        "from Door  LEFT JOIN Terminal ON Door.TerminalID=Terminal.TerminalID where " & _
        "Door.DoorID IN(select DoorID from PersonDoorAccession where UserID=" & UserID.ToString & ")"
        Return Pool.DBCommon.GetDatatable(cmd)
    End Function

    Public Sub UpdateDoorBindInfo(ByVal DoorIDList As List(Of Integer)) Implements iDBStore.UpdateDoorBindInfo
        ' The batch first clears BindInfo on every door currently bound to the current user name,
        ' then binds the listed doors. An empty list therefore only clears. Both statements share
        ' the single @UserName parameter.
        Dim cmd As String = "update Door set BindInfo=NULL where BindInfo=@UserName "
        If DoorIDList.Count > 0 Then
            Dim strIDs As String = String.Empty

            ' Builds a comma-separated ID list; for example, [3, 7] becomes "3,7".
            For Each id As Integer In DoorIDList
                If String.IsNullOrEmpty(strIDs) Then
                    strIDs = id
                Else
                    strIDs &= "," & id
                End If
            Next

            If Not String.IsNullOrEmpty(strIDs) Then
                cmd &= vbCrLf & " update Door set BindInfo=@UserName where DoorID IN(" & strIDs & ")"
            End If

        End If

        Dim DBConn As DbConnection = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim DBCmd As DbCommand = DBConn.CreateCommand()

        Try
            DBCmd.CommandText = cmd

            Dim Par As DbParameter = DBCmd.CreateParameter()
            Par.ParameterName = "@UserName"
            Par.DbType = DbType.String
            ' The current user name comes from Pool.Func.UserName; Nothing is replaced with an
            ' empty string.
            Par.Value = If(Pool.Func.UserName, String.Empty)
            DBCmd.Parameters.Add(Par)

            DBCmd.ExecuteNonQuery()
        Finally
            DBCmd.Dispose()
            DBConn.Dispose()
            DBConn = Nothing
        End Try
    End Sub

    Public Function IsExistDoorExceptMe(ByVal En As DBData.Door) As Boolean Implements iDBStore.IsExistDoorExceptMe
        ' True when another door (a different DoorID) already uses this TerminalID/DoorIndex pair.
        ' It is the edit-time counterpart of the duplicate check in AddDoor.
        Dim cmd As String = "select count(*) from Door where TerminalID=" & En.TerminalID & " and DoorIndex=" & En.DoorIndex & " and DoorID<>" & En.DoorID
        Dim result As Integer = Pool.DBCommon.ExecuteScalar(cmd)
        If result > 0 Then Return True Else Return False
    End Function

    Public Function LoadTimeZone() As DataTable Implements iDBStore.LoadTimeZone
        ' Returns every TimeZone row unfiltered.
        Dim sql As String = "select * from TimeZone"
        Return Pool.DBCommon.GetDatatable(sql)
    End Function

    ''' <summary>
    ''' Maps a floor string to a GroupID. An existing FloorAccession row is reused; otherwise the
    ''' lowest unused GroupID from 2 to 254 is assigned and a new row is stored with the raw floor
    ''' bytes. An empty FloorStr returns 0 without touching the database.
    ''' </summary>
    Public Function GetOneLiftGroupID(ByVal FloorData() As Byte, ByVal FloorStr As String) As Integer Implements iDBStore.GetOneLiftGroupID
        If String.IsNullOrEmpty(FloorStr) Then Return 0

        Dim DBConn As DbConnection = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim cmd As DbCommand = DBConn.CreateCommand()
        Try

        Dim Par As DbParameter

        Par = cmd.CreateParameter()
        Par.ParameterName = "@FloorStr"
        Par.DbType = DbType.String
        Par.Value = FloorStr
        cmd.Parameters.Add(Par)

        cmd.CommandText = "select top 1 GroupID from FloorAccession where FloorStr=@FloorStr"
        Dim result As Object = cmd.ExecuteScalar
        ' Clears the lookup parameter so the insert can add @FloorStr again without a duplicate
        ' name.
        cmd.Parameters.Clear()
        If result Is DBNull.Value OrElse result Is Nothing Then
            '群组不存在,需要新建
        Else
            ' Early return for an existing group. Setting DBConn to Nothing makes the Finally
            ' block skip Dispose, while the command is still disposed.
            DBConn.Close()
            DBConn = Nothing
            Return CInt(result)
        End If


        Dim ID As Integer = 0

        ' Scans upward for the first GroupID with no rows; with 2 and 3 in use, 4 is chosen.
        For GroupIndex As Integer = 2 To 254 '此处注意，群编号从2开始
            cmd.CommandText = "select count(*) from FloorAccession where GroupID=" & GroupIndex.ToString

            If cmd.ExecuteScalar() <= 0 Then
                ID = GroupIndex
                Exit For
            Else
                Continue For
            End If
        Next

        ' All 253 IDs from 2 to 254 are taken, so the method fails instead of returning 0.
        If ID <= 0 Then
            DBConn.Close()
            Throw New Exception("群组编号已满")
        End If

        Par = cmd.CreateParameter
        Par = cmd.CreateParameter()
        Par.ParameterName = "@GroupID"
        Par.DbType = DbType.Int32
        Par.Value = ID
        cmd.Parameters.Add(Par)

        ' The floor bytes are stored alongside FloorStr; only FloorStr is used as the lookup key
        ' above.
        Par = cmd.CreateParameter()
        Par.ParameterName = "@FloorData"
        Par.DbType = DbType.Binary
        Par.Value = FloorData
        cmd.Parameters.Add(Par)

        Par = cmd.CreateParameter()
        Par.ParameterName = "@FloorStr"
        Par.DbType = DbType.String
        Par.Value = FloorStr
        cmd.Parameters.Add(Par)

        cmd.CommandText = "INSERT INTO FloorAccession(GroupID,FloorData,FloorStr) VALUES(@GroupID,@FloorData,@FloorStr)"
        cmd.ExecuteNonQuery()

        DBConn.Close()
        Return ID
        Finally
            cmd.Dispose()
            If DBConn IsNot Nothing Then DBConn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Group is bracketed because it is a reserved SQL word. FindStr follows the same " AND ..."
    ''' convention as LoadDoor.
    ''' </summary>
    Public Function LoadGroup(ByVal FindStr As String) As DataTable Implements iDBStore.LoadGroup
        If String.IsNullOrEmpty(FindStr) Then
            Return Pool.DBCommon.GetDatatable("select * from [Group]")
        Else
            Return Pool.DBCommon.GetDatatable("select * from [Group] where 1=1 " & FindStr)
        End If
    End Function

    ''' <summary>
    ''' Inserts the group with IsFixed forced to 0, then one GroupAccession row per list entry, all
    ''' in one transaction. The return value is the row count of the last insert run, which is the
    ''' group insert itself when the list is empty.
    ''' </summary>
    Public Function AddGroup(ByVal En As DBData.GroupEntity) As Integer Implements iDBStore.AddGroup
        Dim DBConn As DbConnection = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim Trans As DbTransaction = DBConn.BeginTransaction
        Dim cmd As DbCommand = DBConn.CreateCommand()
        cmd.Transaction = Trans
        Dim result As Integer

        Try
            cmd.CommandText = "INSERT INTO [Group](GroupID,GroupName,Note,IsFixed,IsLift) VALUES(@GroupID,@Name,@Note,0,@IsLift)"
            ' Adds @GroupID, @Name, @Note and @IsLift, all of which the group insert consumes.
            CreateParameterOfGroup(En, cmd)
            result = cmd.ExecuteNonQuery()

            For Each Temp As DBData.GroupEntity.GroupAccession In En.AccessionList
                ' The group parameters are cleared before each accession row, so every insert gets
                ' a freshly built parameter set.
                cmd.Parameters.Clear()
                CreateParameterOfGroupAccession(Temp, cmd)

                cmd.CommandText = "INSERT INTO [GroupAccession](GroupID,DoorID,Accessible,TimeZoneID) VALUES(@GroupID,@DoorID,@Accessible,@TimeZoneID)"
                result = cmd.ExecuteNonQuery()
            Next

            Trans.Commit()
            Pool.Func.WriteLog("新增群组", "Success. GroupID:" & En.GroupID)
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ' Cleanup detaches the transaction and closes and disposes the connection on both the
            ' success and failure paths.
            cmd.Transaction = Nothing
            cmd = Nothing
            Trans.Dispose()
            DBConn.Close()
            DBConn.Dispose()
            DBConn = Nothing
        End Try
        Return result
    End Function

    Public Function UpdateGroup(ByVal En As DBData.GroupEntity) As Integer Implements iDBStore.UpdateGroup
        Dim result As Integer = 0
        Dim DBConn As DbConnection
        Dim cmd As DbCommand

        DBConn = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim Trans As DbTransaction = DBConn.BeginTransaction
        cmd = DBConn.CreateCommand()
        cmd.Transaction = Trans

        Try
            ' GroupID is set to its own value, so a group's ID never changes here. IsLift is added
            ' as a parameter but not written. The existing accession rows are then deleted and
            ' rebuilt from AccessionList within the same transaction.
            cmd.CommandText = "UPDATE [Group] SET GroupID=@GroupID,GroupName=@Name,Note=@Note WHERE GroupID=@GroupID"
            CreateParameterOfGroup(En, cmd)
            result = cmd.ExecuteNonQuery()

            '删除[GroupAccession]
            cmd.CommandText = "DELETE  FROM [GroupAccession] WHERE GroupID=@GroupID"
            ' This delete still uses the @GroupID parameter added for the update, because the
            ' parameters are only cleared inside the loop.
            cmd.ExecuteNonQuery()

            For Each Temp As DBData.GroupEntity.GroupAccession In En.AccessionList
                cmd.Parameters.Clear()
                CreateParameterOfGroupAccession(Temp, cmd)

                cmd.CommandText = "INSERT INTO [GroupAccession](GroupID,DoorID,Accessible,TimeZoneID) VALUES(@GroupID,@DoorID,@Accessible,@TimeZoneID)"
                ' The result is overwritten per row, so with a non-empty list it reports the last
                ' insert rather than the update.
                result = cmd.ExecuteNonQuery()
            Next

            Trans.Commit()
            Pool.Func.WriteLog("修改群组", "Success. GroupID:" & En.GroupID)
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            cmd.Transaction = Nothing
            cmd = Nothing
            Trans.Dispose()
            DBConn.Close()
            DBConn.Dispose()
            DBConn = Nothing
        End Try
        Return result
    End Function

    Public Function DeleteGroup(ByVal IDList As System.Collections.Generic.List(Of Integer)) As Integer Implements iDBStore.DeleteGroup
        Dim Effected As Integer = 0
        Dim DBConn As DbConnection
        Dim cmd As DbCommand
        Dim Par_GroupID As DbParameter

        DBConn = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim Trans As DbTransaction = DBConn.BeginTransaction
        cmd = DBConn.CreateCommand()
        cmd.Transaction = Trans

        Par_GroupID = cmd.CreateParameter
        Par_GroupID.ParameterName = "@GroupID"
        Par_GroupID.DbType = DbType.Int64
        cmd.Parameters.Add(Par_GroupID)

        Try
            Dim result As Integer = 0
            Dim tmpGroupID As Integer
            For Each tmpGroupID In IDList
                result += 1
                cmd.Parameters(0).Value = tmpGroupID

                cmd.CommandText = "DELETE  FROM [Group] WHERE GroupID=@GroupID"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE  FROM [GroupAccession] WHERE GroupID=@GroupID"
                cmd.ExecuteNonQuery()

                Effected += 1

                '删除电梯的楼层表
                cmd.CommandText = "DELETE FROM FloorAccession WHERE GroupID=@GroupID"
                cmd.ExecuteNonQuery()
            Next

            ' The commit covers every ID in the list; a failure on any one rolls back all earlier
            ' deletes.
            Trans.Commit()
            Pool.Func.WriteLog("删除群组", "Success.Amount:" & Effected)
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            cmd.Transaction = Nothing
            cmd = Nothing
            Trans.Dispose()
            DBConn.Close()
            DBConn.Dispose()
            DBConn = Nothing
        End Try

        Return Effected
    End Function

    Public Function IsExistGroupID(ByVal En As DBData.GroupEntity) As Boolean Implements iDBStore.IsExistGroupID
        ' True when a [Group] row already has the entity's GroupID.
        Dim str As String = "select count(*) from [Group] where GroupID=" & En.GroupID
        If Pool.DBCommon.ExecuteScalar(str) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns either the raw accession rows or, with IsJoinDoor, DoorIndex/TerminalID/TimeZoneID
    ''' taken from Door. The inner join drops accessions whose door no longer exists.
    ''' </summary>
    Public Function LoadGroupAccession(ByVal GroupID As Integer, Optional ByVal IsJoinDoor As Boolean = False) As DataTable Implements iDBStore.LoadGroupAccession
        Dim sql As String = "SELECT * FROM [GroupAccession]  WHERE GroupID=" & GroupID

        If IsJoinDoor Then
            Dim str As String = "SELECT DoorIndex,TerminalID,TimeZoneID FROM GroupAccession inner Join Door ON Door.DoorID=GroupAccession.DoorID"
            sql = str & " WHERE GroupID=" & GroupID
        End If

        Return Pool.DBCommon.GetDatatable(sql)
    End Function
    Public Function LoadGroupAccessionDetail(ByVal GroupID As Integer) As DataTable Implements iDBStore.LoadGroupAccessionDetail
        ' TimeZoneIDName is returned as an empty-string column alongside the joined door name and
        ' access fields.
        Dim str As String = "SELECT Door.DoorName,Door.DoorID,Accessible,TimeZoneID,'' as TimeZoneIDName FROM GroupAccession inner Join Door ON Door.DoorID=GroupAccession.DoorID"
        Dim sql As String = str & " WHERE GroupID=" & GroupID

        Return Pool.DBCommon.GetDatatable(sql)
    End Function

    ''' <summary>
    ''' Rebuilds GroupMapping rows for each BigGroupID in the list, inside one transaction. A
    ''' per-terminal GroupID is assigned to each entry, reusing an existing one for the same door,
    ''' time zone and floors when possible.
    ''' </summary>
    Public Sub UpdateGroupMapping(ByVal Lst As System.Collections.Generic.List(Of DBData.GroupMappingEntity)) Implements iDBStore.UpdateGroupMapping
        Dim DBConn As DbConnection
        Dim cmd As DbCommand

        DBConn = Pool.DBFactory.CreateConnection()
        DBConn.Open()
        Dim Trans As DbTransaction = DBConn.BeginTransaction
        cmd = DBConn.CreateCommand()
        cmd.Transaction = Trans

        Try
            '每个BigGroupID组内的人员放在一个列表中
            Dim ListPerson As List(Of UInt32) = New List(Of UInt32)
            Dim Par_FloorData As DbParameter
            For Each Temp As DBData.GroupMappingEntity In Lst
                ' Existing mappings of a BigGroupID are deleted only the first time it appears in
                ' this call. Later entries with the same BigGroupID therefore do not erase rows
                ' inserted earlier in the loop.
                If Not ListPerson.Contains(Temp.BigGroupID) Then
                    cmd.CommandText = "DELETE FROM GroupMapping WHERE BigGroupID=" & Temp.BigGroupID
                    cmd.ExecuteNonQuery()
                    ListPerson.Add(Temp.BigGroupID)
                End If

                If Not Temp.IsLift Then
                    cmd.CommandText = "SELECT GroupID FROM GroupMapping WHERE TerminalID=" & Temp.TerminalID & " AND DoorIndex=" & Temp.DoorIndex & " AND TZIndex=" & Temp.TZIndex
                Else
                    ' Lift entries must also match FloorData, so the parameter is rebuilt before
                    ' the lookup.
                    cmd.Parameters.Clear()
                    Par_FloorData = cmd.CreateParameter()
                    Par_FloorData.ParameterName = "@FloorData"
                    Par_FloorData.DbType = DbType.AnsiString
                    Par_FloorData.Value = If(Temp.FloorData, String.Empty)
                    cmd.Parameters.Add(Par_FloorData)

                    cmd.CommandText = "SELECT GroupID FROM GroupMapping WHERE TerminalID=" & Temp.TerminalID & " AND DoorIndex=" & Temp.DoorIndex & " AND TZIndex=" & Temp.TZIndex & " AND FloorData=@FloorData"
                End If

                Dim objResult As Object = cmd.ExecuteScalar
                ' Both operands of And are evaluated. When no row is found, CInt(Nothing) is 0, so
                ' the entry falls through to allocation. Only GroupIDs of 2 or more are reused;
                ' for example, a matching row holding 5 gives GroupID 5.
                If Not IsNothing(objResult) And CInt(objResult) >= 2 Then
                    Temp.GroupID = CInt(objResult)
                Else
                    '查询群组ID列表，从中挑选一个最小的出来当新建的群组ID
                    cmd.CommandText = "SELECT GroupID FROM GroupMapping WHERE TerminalID=" & Temp.TerminalID

                    ' The reader is closed before the command runs again, because the connection
                    ' allows only one open reader at a time by default.
                    Dim Rd As DbDataReader = cmd.ExecuteReader
                    Dim lstGroupID As New List(Of Integer)
                    While Rd.Read()
                        lstGroupID.Add(CInt(Rd(0)))
                    End While
                    Rd.Close()

                    Dim blSuccess As Boolean = False
                    ' BigGroupID is preferred when it is at most 250 and unused on this terminal.
                    ' Otherwise the lowest free ID from 2 to 250 is used, so BigGroupID 12 with
                    ' {2, 3, 12} already used yields 4.
                    If Temp.BigGroupID <= 250 Then
                        '根据次群组列表，把BigGroupID作为次群组ID
                        If Not lstGroupID.Contains(Temp.BigGroupID) Then
                            Temp.GroupID = Temp.BigGroupID
                            blSuccess = True
                        End If
                    End If

                    If Not blSuccess Then
                        For Index As Integer = 2 To 250
                            If Not lstGroupID.Contains(Index) Then
                                Temp.GroupID = Index
                                blSuccess = True
                                Exit For
                            End If
                        Next
                    End If

                    If Not blSuccess Then
                        Throw New Exception("No groupid can be assigned")
                    End If
                End If

                ' The parameters are cleared and @FloorData is re-added so the insert always
                ' carries exactly one copy, whichever branch ran above.
                cmd.Parameters.Clear()
                Par_FloorData = cmd.CreateParameter()
                Par_FloorData.ParameterName = "@FloorData"
                Par_FloorData.DbType = DbType.AnsiString
                Par_FloorData.Value = If(Temp.FloorData, String.Empty)
                cmd.Parameters.Add(Par_FloorData)

                cmd.CommandText = "INSERT INTO GroupMapping(BigGroupID,GroupID,TerminalID,DoorIndex,TZIndex,Accessible,FloorData) " & _
                        "VALUES(" & Temp.BigGroupID & "," & Temp.GroupID & "," & Temp.TerminalID & "," & Temp.DoorIndex & _
                                                "," & Temp.TZIndex & "," & CInt(Temp.Accessible) & ",@FloorData)"
                cmd.ExecuteNonQuery()
            Next

            Trans.Commit()
            ' The log records only the first entry's GroupID, written after commit.
            If Lst.Count > 0 Then Pool.Func.WriteLog("新增群组", "Success.GroupID:" & Lst(0).GroupID)
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            cmd.Transaction = Nothing
            cmd = Nothing
            Trans.Dispose()
            DBConn.Close()
            DBConn.Dispose()
            DBConn = Nothing
        End Try
    End Sub

    Public Function LoadGroupMapping(ByVal FindStr As String) As DataTable Implements iDBStore.LoadGroupMapping
        Dim sql As String = "SELECT * FROM GroupMapping"
        ' Without a filter every mapping row is returned; a filter follows the " AND ..."
        ' convention.
        If Not String.IsNullOrEmpty(FindStr) Then sql = "SELECT * FROM GroupMapping WHERE 1=1 " & FindStr
        Return Pool.DBCommon.GetDatatable(sql)
    End Function

    ''' <summary>
    ''' Fills the four named parameters used by the group insert and update. Name and Note are
    ''' passed as they are, without the empty-string substitution used for door fields. IsLift is
    ''' sent as an Int32.
    ''' </summary>
    Private Sub CreateParameterOfGroup(ByVal En As DBData.GroupEntity, ByRef cmd As DbCommand)
        Dim Par_GroupID As DbParameter = cmd.CreateParameter
        With Par_GroupID
            .ParameterName = "@GroupID"
            .Value = En.GroupID
            .DbType = DbType.Int32
        End With
        cmd.Parameters.Add(Par_GroupID)

        Dim PAR_Name As DbParameter = cmd.CreateParameter
        With PAR_Name
            .ParameterName = "@Name"
            .Value = En.Name
            .DbType = DbType.String
        End With
        cmd.Parameters.Add(PAR_Name)

        Dim Par_Note As DbParameter = cmd.CreateParameter
        With Par_Note
            .ParameterName = "@Note"
            .Value = En.Note
            .DbType = DbType.String
        End With
        cmd.Parameters.Add(Par_Note)

        Dim Par_Is_Lift As DbParameter = cmd.CreateParameter
        With Par_Is_Lift
            .ParameterName = "@IsLift"
            .Value = En.IsLift
            .DbType = DbType.Int32
        End With
        cmd.Parameters.Add(Par_Is_Lift)

    End Sub

End Class
