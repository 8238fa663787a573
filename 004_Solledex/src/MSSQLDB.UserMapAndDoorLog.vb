#Region "Imports"

Imports System.Threading

Imports TaldaLia.Service
Imports TaldaLia.Define
Imports TaldaLia.Request
Imports TaldaLia.Entity

Imports System.IO
Imports Pool
#End Region


Partial Class MSSQLDB
    Implements iDBStore

#Region "用户相关代码"
    ''' <summary>
    ''' For each user name, deletes the Users row and clears any Door.BindInfo that points to it,
    ''' all in one transaction. Any failure rolls back every name and rethrows. The return value
    ''' counts names processed, not rows affected: three names, one of them unknown, still return 3.
    ''' </summary>
    Public Function DeleteUser(ByVal IDList As System.Collections.Generic.List(Of String)) As Integer Implements iDBStore.DeleteUser
        Dim TotalAmount As Integer = 0
        Dim t_DBConnection As Common.DbConnection = DBFactory.CreateConnection
        t_DBConnection.Open()
        Dim t_Transaction As Common.DbTransaction = t_DBConnection.BeginTransaction()
        Dim t_Command As Common.DbCommand = t_DBConnection.CreateCommand
        t_Command.Transaction = t_Transaction
        Dim pUserName As Common.DbParameter = t_Command.CreateParameter

        pUserName.ParameterName = "@UserName"
        pUserName.DbType = DbType.String
        t_Command.Parameters.Add(pUserName)

        Try
            Dim Index As Integer = 0
            For Each UserName As String In IDList
                Index += 1
                ' One @UserName parameter is shared by both statements; only its value and
                ' CommandText change per step.
                t_Command.Parameters(0).Value = UserName
                t_Command.CommandText = "DELETE  FROM [Users] WHERE UserName=@UserName"
                t_Command.ExecuteNonQuery()
                t_Command.CommandText = "update [Door] set BindInfo=NULL WHERE BindInfo=@UserName"
                t_Command.ExecuteNonQuery()
                TotalAmount += 1
            Next
            t_Transaction.Commit()
        Catch ex As Exception
            t_Transaction.Rollback()
            Throw ex

        Finally
            t_Command.Transaction = Nothing
            t_Command = Nothing
            t_Transaction.Dispose()

            t_DBConnection.Close()
            t_DBConnection.Dispose()
            t_DBConnection = Nothing
        End Try
        Return TotalAmount
    End Function

    ''' <summary>
    ''' True when a Users row matches both name and password exactly. As a fallback, the name
    ''' "system" in any letter case is accepted with any password, but only while the Users table is
    ''' empty. On a fresh database "System" logs in; once any user exists it needs a real match.
    ''' </summary>
    Public Function IsUserNamePasswordMatch(ByVal UserName As String, ByVal Password As String) As Boolean Implements iDBStore.IsUserNamePasswordMatch
        Dim blResult As Boolean = False
        Dim tt_DBConnection As Common.DbConnection = DBFactory.CreateConnection
        Dim tt_Command As Common.DbCommand = tt_DBConnection.CreateCommand
        tt_Command.CommandText = "select count(*) from [Users] where UserName=@UserName AND Password=@Password"

        Dim pUserName As Common.DbParameter = tt_Command.CreateParameter
        pUserName.ParameterName = "@UserName"
        pUserName.DbType = DbType.String
        pUserName.Value = UserName
        tt_Command.Parameters.Add(pUserName)

        Dim pPassword As Common.DbParameter = tt_Command.CreateParameter
        pPassword.ParameterName = "@Password"
        pPassword.DbType = DbType.String
        pPassword.Value = Password
        tt_Command.Parameters.Add(pPassword)
        Try
        tt_DBConnection.Open()
        ' The scalar is compared by late binding, so a count of 1 or more counts as a match.
        If tt_Command.ExecuteScalar > 0 Then
            blResult = True
        Else
            blResult = False
        End If
        If Not blResult Then
            '用户表为空时 可用 System 无密码 登录软件
            If UserName.ToLower = "system" Then
                ' The same command is reused, and the unused name and password parameters stay
                ' attached.
                tt_Command.CommandText = "SELECT count(*) FROM [Users]"
                If tt_Command.ExecuteScalar > 0 Then
                    blResult = False
                Else
                    blResult = True
                End If
            End If
        End If
        Finally
        tt_Command = Nothing
        tt_DBConnection.Close()
        tt_DBConnection.Dispose()
        tt_DBConnection = Nothing
        End Try
        Return blResult
    End Function

    ''' <summary>
    ''' Returns Nothing when the user does not exist. If several rows come back, the last one read
    ''' wins. Note receives the role name from the LEFT JOIN, not Users.Note. RoleID and NickName
    ''' are cast directly, so NULL in either column throws.
    ''' </summary>
    Public Function LoadUserByUserName(ByVal UserName As String) As DBData.UserEntity Implements iDBStore.LoadUserByUserName
        Dim En As DBData.UserEntity = Nothing
        Dim tt_DBConnection As Common.DbConnection = DBFactory.CreateConnection
        Dim tt_Command As Common.DbCommand = tt_DBConnection.CreateCommand
        tt_Command.CommandText = "select UserName,NickName,Users.RoleID,Users.Note,Roles.RoleName from [Users] LEFT JOIN Roles ON Users.RoleID=Roles.RoleID where UserName=@UserName"

        Dim pUserName As Common.DbParameter = tt_Command.CreateParameter
        pUserName.ParameterName = "@UserName"
        pUserName.DbType = DbType.String
        pUserName.Value = UserName
        tt_Command.Parameters.Add(pUserName)
        Dim reader As Common.DbDataReader = Nothing
        Try
        tt_DBConnection.Open()
        reader = tt_Command.ExecuteReader
        While reader.Read
            En = New DBData.UserEntity
            En.UserName = CType(reader("UserName"), String)
            En.RoleID = CType(reader("RoleID"), Integer)
            En.NickName = CType(reader("NickName"), String)
            ' With no matching role, "admin" (any case) gets a fixed text and every other user
            ' gets an empty string.
            If Not reader("RoleName") Is DBNull.Value Then
                En.Note = CType(reader("RoleName"), String)
            Else
                If En.UserName.ToLower = "admin" Then
                    En.Note = "默认帐号"
                Else
                    En.Note = String.Empty
                End If

            End If
        End While
        Finally
        If reader IsNot Nothing Then reader.Close()
        tt_Command = Nothing
        tt_DBConnection.Close()
        tt_DBConnection.Dispose()
        tt_DBConnection = Nothing
        End Try
        Return En
    End Function

#End Region


#Region "电子地图代码"

    ''' <summary>
    ''' Gives the map the smallest positive MapID not already used: with {1,2,4} present, the map
    ''' gets 3. It writes that ID back into En and into every point, which the caller can see. It
    ''' then inserts the map row and its points in one transaction and returns the map insert's row
    ''' count.
    ''' </summary>
    Public Function AddMap(ByVal En As DBData.MapEntity, ByVal MapPointList As System.Collections.Generic.List(Of DBData.MapPointEntity)) As Integer Implements iDBStore.AddMap
        Dim t_DBConnection As Common.DbConnection = DBFactory.CreateConnection

        t_DBConnection.Open()
        Dim t_Transaction As Common.DbTransaction = t_DBConnection.BeginTransaction()

        Dim t_Command As Common.DbCommand = t_DBConnection.CreateCommand
        t_Command.Transaction = t_Transaction
        Dim TotalAmount As Integer

        Try
            '这个地方对地图主键进行修改了.
            t_Command.CommandText = "SELECT MapID FROM [MapPhoto]"
            Dim list As New System.Collections.Generic.List(Of Integer)
            ' The reader must be closed before the command runs again on this connection.
            Dim Reader = t_Command.ExecuteReader()
            While Reader.Read()
                list.Add(CInt(Reader(0)))
            End While
            Reader.Close()
            For idx As Integer = 1 To Integer.MaxValue
                If list.Contains(idx) = False Then
                    En.MapID = idx
                    Exit For
                End If
            Next

            t_Command.CommandText = "INSERT INTO [MapPhoto](MapID,Name,Photo,Note) VALUES(@MapID,@Name,@Photo,@Note)"
            CreateParameterOfMap(En, t_Command)
            TotalAmount = t_Command.ExecuteNonQuery()

            For Each mapPoint As DBData.MapPointEntity In MapPointList
                mapPoint.MapID = En.MapID

                ' The point values are inserted as numeric literals in the SQL text; only the map
                ' row uses parameters.
                t_Command.CommandText = "INSERT INTO [MapPoint](MapID,DoorID,X,Y) VALUES(" & mapPoint.MapID & "," & mapPoint.DoorID & "," & mapPoint.X & "," & mapPoint.Y & ")"
                t_Command.ExecuteNonQuery()
            Next
            t_Transaction.Commit()

        Catch ex As Exception
            t_Transaction.Rollback()
            Throw ex
        Finally
            t_Command = Nothing
            t_Transaction.Dispose()

            t_DBConnection.Close()
            t_DBConnection.Dispose()
            t_DBConnection = Nothing
        End Try
        ' Reached only on success, because the Catch rethrows.
        Pool.Func.WriteLog("Add Map", "Success" & "." & "Amount:1" & " , " & "Map name:" & En.Name)
        Return TotalAmount
    End Function

    ''' <summary>
    ''' Updates only Name and Note, so the photo is kept. It then replaces all points by deleting
    ''' them and inserting the new list. The return value is the map update's row count, so an
    ''' unknown MapID returns 0, yet its points are still deleted and reinserted.
    ''' </summary>
    Public Function UpdateMap(ByVal En As DBData.MapEntity, ByVal MapPointList As System.Collections.Generic.List(Of DBData.MapPointEntity)) As Integer Implements iDBStore.UpdateMap
        Dim t_DBConnection As Common.DbConnection = DBFactory.CreateConnection

        t_DBConnection.Open()
        Dim t_Transaction As Common.DbTransaction = t_DBConnection.BeginTransaction()

        Dim t_Command As Common.DbCommand = t_DBConnection.CreateCommand
        t_Command.Transaction = t_Transaction
        Dim TotalAmount As Integer
        Try
            t_Command.CommandText = "UPDATE [MapPhoto] SET Name=@Name,Note=@Note WHERE MapID=" & En.MapID
            Dim pName As Common.DbParameter = t_Command.CreateParameter

            pName.ParameterName = "@Name"
            pName.Value = En.Name
            pName.DbType = DbType.String
            t_Command.Parameters.Add(pName)

            pName = t_Command.CreateParameter
            pName.ParameterName = "@Note"
            pName.Value = En.Note
            pName.DbType = DbType.String
            t_Command.Parameters.Add(pName)

            TotalAmount = t_Command.ExecuteNonQuery()

            t_Command.CommandText = "DELETE FROM [MapPoint] WHERE MapID=" & En.MapID
            t_Command.ExecuteNonQuery()

            For Each mapPoint As DBData.MapPointEntity In MapPointList
                mapPoint.MapID = En.MapID

                t_Command.CommandText = "INSERT INTO [MapPoint](MapID,DoorID,X,Y) VALUES(" & mapPoint.MapID & "," & mapPoint.DoorID & "," & mapPoint.X & "," & mapPoint.Y & ")"
                t_Command.ExecuteNonQuery()
            Next
            t_Transaction.Commit()

        Catch ex As Exception
            t_Transaction.Rollback()
            Throw ex
        Finally
            t_Command = Nothing
            t_Transaction.Dispose()

            t_DBConnection.Close()
            t_DBConnection.Dispose()
            t_DBConnection = Nothing
        End Try
        Pool.Func.WriteLog("Update Map", "Success" & "." & "Amount:1" & " , " & "Map name:" & En.Name)
        Return TotalAmount
    End Function

    ''' <summary>
    ''' Deletes the map row and its points in one transaction and returns the number of map rows
    ''' removed. It logs before the transaction is disposed.
    ''' </summary>
    Public Function DeleteMap(ByVal MapID As Integer) As Integer Implements iDBStore.DeleteMap

        Dim TotalAmount As Integer = 0
        Dim t_DBConnection As Common.DbConnection = DBFactory.CreateConnection

        t_DBConnection.Open()
        Dim t_Transaction As Common.DbTransaction = t_DBConnection.BeginTransaction()

        Dim t_Command As Common.DbCommand = t_DBConnection.CreateCommand
        t_Command.Transaction = t_Transaction

        Try
            t_Command.CommandText = "DELETE FROM [MapPhoto] WHERE MapID=" & MapID
            TotalAmount = t_Command.ExecuteNonQuery()
            t_Command.CommandText = "DELETE FROM [MapPoint] WHERE MapID=" & MapID
            t_Command.ExecuteNonQuery()
            t_Transaction.Commit()
            Pool.Func.WriteLog("Delete Map", "Success" & ". " & "Amount:" & TotalAmount)
        Catch ex As Exception
            t_Transaction.Rollback()
            Throw ex
        Finally

            t_Command.Dispose()

            t_Transaction.Dispose()

            t_DBConnection.Close()
            t_DBConnection.Dispose()
            t_DBConnection = Nothing
        End Try
        Return TotalAmount
    End Function

    Public Function LoadMap(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadMap
        ' FindStr follows WHERE 1=1 directly, so it must be empty or start with " AND ".
        Return Pool.DBCommon.GetDatatable("SELECT * FROM [MapPhoto] WHERE 1=1  " & FindStr)
    End Function

    Public Function LoadMapPoint(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadMapPoint
        Return Pool.DBCommon.GetDatatable("SELECT * FROM [MapPoint] WHERE 1=1  " & FindStr)
    End Function

    ''' <summary>
    ''' MapID is sent as Int64. Photo has no DbType, so the provider infers it from En.Photo.
    ''' </summary>
    Private Sub CreateParameterOfMap(ByVal En As DBData.MapEntity, ByRef cmd As Common.DbCommand)
        Dim parameter As Common.DbParameter = cmd.CreateParameter
        parameter.ParameterName = "@MapID"
        parameter.Value = En.MapID
        parameter.DbType = DbType.Int64
        cmd.Parameters.Add(parameter)

        parameter = cmd.CreateParameter
        parameter.ParameterName = "@Name"
        parameter.Value = En.Name
        parameter.DbType = DbType.String
        cmd.Parameters.Add(parameter)

        parameter = cmd.CreateParameter
        parameter.ParameterName = "@Photo"
        parameter.Value = En.Photo
        cmd.Parameters.Add(parameter)


        parameter = cmd.CreateParameter
        parameter.ParameterName = "@Note"
        parameter.Value = En.Note
        parameter.DbType = DbType.String
        cmd.Parameters.Add(parameter)

    End Sub
#End Region

#Region "Door相关方法-Real Time"
    Public Sub SaveDoorLog(ByVal Ea As ExecuteArgz) Implements iDBStore.SaveDoorLog
        ' Runs the save on the caller's thread, unlike the real-time variant below.
        If IsNothing(Ea.EntityList) Then Return
        SaveDoorLogAsync(Ea)
    End Sub

    Public Sub SaveDoorLogRealtimeTransaction(ByVal Ea As ExecuteArgz) Implements iDBStore.SaveDoorLogRealtimeTransaction
        If IsNothing(Ea.EntityList) Then Return
        ' Queues the save on the thread pool and returns at once. Failures only reach the log.
        ThreadPool.QueueUserWorkItem(AddressOf SaveDoorLogAsync, Ea)
    End Sub

    ''' <summary>
    ''' Saves each DoorLogEntity unless DoorLog already holds a row with the same DateTime,
    ''' TerminalID, DoorNo and LogIndex. LogArrivalDateTime comes from the server clock. For
    ''' real-time transactions, each newly inserted row is acknowledged to its terminal through
    ''' SendingQueue. The SyncLock is on the argument object, so it only serialises calls that share
    ''' the same ExecuteArgz.
    ''' </summary>
    Private Sub SaveDoorLogAsync(ByVal obj As Object)
        Dim DBConnection As Common.DbConnection = DBFactory.CreateConnection
        Dim cmd As Common.DbCommand = DBConnection.CreateCommand
        SyncLock obj
            Try

                DBConnection.Open()

                ' Parameters are built once; only their values change for each entity.
                CreateParameterOfDoorLogData(cmd)

                Dim Ea As ExecuteArgz = CType(obj, ExecuteArgz)
                Dim EntityList As Generic.List(Of TaldaLia.IEntity) = Ea.EntityList
                For i As Integer = 0 To EntityList.Count - 1
                    Dim En As DoorLogEntity = CType(EntityList(i), DoorLogEntity)

                    cmd.Parameters("@DateTime").Value = En.EntryDate
                    cmd.Parameters("@TerminalID").Value = En.TerminalID
                    cmd.Parameters("@DoorNo").Value = En.DoorNo
                    cmd.Parameters("@LogIndex").Value = En.LogIndex
                    cmd.Parameters("@UserID").Value = En.UserID
                    cmd.Parameters("@EventID").Value = En.EventAlarmCodeInt32
                    cmd.Parameters("@InOutID").Value = En.InOutIndicationInt32
                    cmd.Parameters("@VerificationID").Value = En.VerificationSourceInt32
                    cmd.Parameters("@EmployeeID").Value = En.EmployeeID
                    cmd.Parameters("@CardNo").Value = En.CardNo

                    cmd.Parameters("@EventAlarmCode").Value = En.EventAlarmCode
                    cmd.Parameters("@InOutIndication").Value = En.InOutIndication
                    cmd.Parameters("@VerificationSource").Value = En.VerificationSource

                    cmd.Parameters("@FKeyID").Value = En.FunctionKeyInt32

                    cmd.Parameters("@DepType").Value = En.DepType
                    cmd.CommandText = "SELECT COUNT(*) FROM [DoorLog] WHERE [DateTime]=@DateTime AND TerminalID=@TerminalID AND DoorNo=@DoorNo AND LogIndex=@LogIndex"
                    If cmd.ExecuteScalar > 0 Then
                    Else
                        cmd.CommandText = "INSERT INTO [DoorLog]([DateTime],TerminalID,DoorNo,LogIndex,UserID,EmployeeID,CardNo,EventAlarmCode,InOutIndication,VerificationSource,EventID,InOutID,VerificationID,LogArrivalDateTime,FKeyID,DepType) VALUES (@DateTime,@TerminalID,@DoorNo,@LogIndex,@UserID,@EmployeeID,@CardNo,@EventAlarmCode,@InOutIndication,@VerificationSource,@EventID,@InOutID,@VerificationID,GetDate(),@FKeyID,@DepType)"


                        cmd.ExecuteNonQuery()
                        ' The acknowledgement follows only a fresh insert, so duplicates are not
                        ' acknowledged again. Terminals with no channel ID are skipped.
                        If Ea.CommandType = TaldaLia.Define.CommandType.RealtimeTransaction Then
                            Dim InnerChannelID As String = Terminal.GetChannelID(En.TerminalID)
                            If Not String.IsNullOrEmpty(InnerChannelID) Then
                                Dim request As New RealtimeTransactionRequest(En.TerminalID, En.LogIndex)
                                Dim dstEa As New ExecuteArgz(InnerChannelID, request)
                                SendingQueue.Send(dstEa)
                            End If
                        End If

                    End If
                Next
            Catch ex As Exception
                ' Errors are logged and not rethrown. The first failure, such as a cast error for
                ' a non-DoorLogEntity, stops the remaining entities.
                Pool.Func.WriteLog("DBStore.SaveDoorLogAsync", ex.Message)
            Finally

                cmd.Dispose()

                DBConnection.Close()
                DBConnection.Dispose()
                DBConnection = Nothing
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Creates the 15 named parameters that SaveDoorLogAsync fills by name. A name missing here
    ''' makes that lookup throw.
    ''' </summary>
    Private Sub CreateParameterOfDoorLogData(ByRef cmd As Common.DbCommand)

        Dim param As Common.DbParameter = cmd.CreateParameter
        param.ParameterName = "@DateTime"
        param.DbType = DbType.DateTime
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@TerminalID"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@DoorNo"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@LogIndex"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@UserID"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@EmployeeID"
        param.DbType = DbType.String
        param.Value = String.Empty
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@CardNo"
        param.DbType = DbType.String
        param.Value = String.Empty
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@EventAlarmCode"
        param.DbType = DbType.String
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@InOutIndication"
        param.DbType = DbType.String
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@VerificationSource"
        param.DbType = DbType.String
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@EventID"
        param.DbType = DbType.Int32
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@InOutID"
        param.DbType = DbType.Int32
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@VerificationID"
        param.DbType = DbType.Int32
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@FKeyID"
        param.DbType = DbType.Int32
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@DepType"
        param.DbType = DbType.Int32
        cmd.Parameters.Add(param)

    End Sub

    '抓拍图片       
    Public Sub SaveRealtimeCapturedImageData(ByVal Ea As ExecuteArgz) Implements iDBStore.SaveRealtimeCapturedImageData

        ' Only JPEG captures from IP cameras that have a callback entity are saved, on the thread
        ' pool.
        If Ea.CommandType <> TaldaLia.Define.CommandType.IPCameraCapturedinJPEG Then Return

        If IsNothing(Ea.CallbackEntity) Then Return
        ThreadPool.QueueUserWorkItem(AddressOf SaveRealtimeCapturedImageDataAsync, Ea)
    End Sub


    '抓拍图片       
    Private Sub SaveRealtimeCapturedImageDataAsync(ByVal Obj As Object)
        ' Oversize images are not stored. Instead, after a three-second pause, the Note of the
        ' matching DoorLog row is updated; if that row does not exist yet, nothing changes.
        ' Otherwise the image is inserted into DoorCaptured unless a row with the same four-part
        ' key exists. Return inside SyncLock still releases the lock.
        SyncLock Obj
            Dim En As IPCameraCapturedInJPEGEntity = CType(CType(Obj, ExecuteArgz).CallbackEntity, IPCameraCapturedInJPEGEntity)
            If En.CapturedImageBytes Is Nothing Then Return

            If Tools.IsImageTooLarge(En.CapturedImageBytes, False) Then
                System.Threading.Thread.Sleep(3000)
                DBCommon.ExecuteNonQuery("update DoorLog set Note=N'" & "超过限制大小,未抓拍" & "' where TerminalID=" & En.TerminalID & " AND DoorNo=" & En.DoorNo & " and LogIndex=" & En.LogIndex & _
                                         " and DateTime='" & Tools.DateTimeToSQLString(En.EntryDate, Tools.DateType.YYYY_MM_DD_HH_MM_SS) & "'")
                Return
            End If

            Dim DBConnection As Common.DbConnection = DBFactory.CreateConnection
            DBConnection.Open()
            Dim cmd As Common.DbCommand = DBConnection.CreateCommand
            Try
                CreateParameterOfRealtimeCapturedImageData(cmd)



                cmd.Parameters("@DateTime").Value = En.EntryDate
                cmd.Parameters("@TerminalID").Value = En.TerminalID
                cmd.Parameters("@DoorNo").Value = En.DoorNo
                cmd.Parameters("@LogIndex").Value = En.LogIndex
                cmd.Parameters("@UserID").Value = En.UserID
                ' Clone gives the parameter its own copy of the byte array.
                cmd.Parameters("@CapturedImage").Value = En.CapturedImageBytes.Clone

                cmd.CommandText = "SELECT COUNT(*) FROM [DoorCaptured] WHERE [DateTime]=@DateTime AND TerminalID=@TerminalID AND DoorNo=@DoorNo AND LogIndex=@LogIndex"
                If cmd.ExecuteScalar <= 0 Then
                    cmd.CommandText = "INSERT INTO [DoorCaptured]([DateTime],TerminalID,DoorNo,LogIndex,CapturedImage,UserID) VALUES (@DateTime,@TerminalID,@DoorNo,@LogIndex,@CapturedImage,@UserID)"
                    cmd.ExecuteNonQuery()
                End If

            Catch ex As Exception

                Pool.Func.WriteLog("SaveRealtimeCapturedImageDataAsync.SaveLog", ex.Message)
            Finally

                cmd.Dispose()

                DBConnection.Close()
                DBConnection.Dispose()
                DBConnection = Nothing
            End Try
        End SyncLock
    End Sub
   
    ''' <summary>
    ''' Reads the two most recently arrived DoorLog rows for the user, skips one whose DateTime
    ''' equals CurrentDate, and loads the captured image of the first other row. Example: if the
    ''' newest row is the current event, the image comes from the event before it. Returns Nothing
    ''' when no such row or image exists.
    ''' </summary>
    Public Function GetCapturedLatestImageInByUserID(ByVal UserID As ULong, ByVal CurrentDate As DateTime) As System.Drawing.Image Implements iDBStore.GetCapturedLatestImageInByUserID
        Dim DoorImage As System.Drawing.Image = Nothing

        Dim DBConnection As Common.DbConnection = DBFactory.CreateConnection
        DBConnection.Open()
        Dim DbCommand As Common.DbCommand = DBConnection.CreateCommand
        Dim dbreader As Common.DbDataReader = Nothing
        Try

        DbCommand.CommandText = "SELECT TOP 2 DateTime,LogIndex,TerminalID,DoorNo,InOutID FROM DoorLog WHERE UserID=" & UserID.ToString & " ORDER BY LogArrivalDateTime DESC"
        dbreader = DbCommand.ExecuteReader

        '认为UserID及时间 不会相同 相同就是脏数据
        Dim MinLogIndex As Integer = 0
        Dim EntryDate As DateTime = DateTime.MinValue
        ' Integer.MinValue marks that no log row was chosen, and it gates the image lookup below.
        Dim TermiID As Integer = Integer.MinValue
        Dim DoorNo As Integer = 0
        While dbreader.Read
            If dbreader("DateTime") = CurrentDate Then
                Continue While
            End If

            MinLogIndex = dbreader("LogIndex") : EntryDate = dbreader("DateTime") : TermiID = dbreader("TerminalID") : DoorNo = dbreader("DoorNo")
            Exit While

        End While
        dbreader.Close()

        If TermiID > Integer.MinValue Then
            DbCommand.Parameters.Clear()
            CreateParaOfDoorlogPKey(DbCommand, EntryDate, TermiID, DoorNo, MinLogIndex)
            DbCommand.CommandText = "SELECT TOP 1 CapturedImage FROM DoorCaptured WHERE TerminalID=" & "@TerminalID AND DoorNo=" & "@DoorNo AND DateTime=" & "@DateTime AND LogIndex=" & "@LogIndex"
            dbreader = DbCommand.ExecuteReader

            While dbreader.Read
                Dim Bit As Byte() = CType(dbreader(0), Byte())
                Dim BitStream As New System.IO.MemoryStream(CType(dbreader(0), Byte()))
                ' The MemoryStream is not disposed here, which keeps it alive for the returned
                ' Image; GDI+ images loaded from a stream need their stream to stay open.
                DoorImage = Drawing.Image.FromStream(BitStream)
                Exit While
            End While
            dbreader.Close()
        End If

        Finally
        If dbreader IsNot Nothing Then dbreader.Close()
        dbreader = Nothing

        DbCommand.Dispose()
        DBConnection.Close()
        DBConnection.Dispose()
        DBConnection = Nothing
        End Try

        Return DoorImage
    End Function

    Private Sub CreateParameterOfRealtimeCapturedImageData(ByRef cmd As Common.DbCommand)
        Dim param As Common.DbParameter = cmd.CreateParameter
        param.ParameterName = "@DateTime"
        param.DbType = DbType.DateTime
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@TerminalID"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@DoorNo"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@LogIndex"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@CapturedImage"
        cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@UserID"
        param.DbType = DbType.Int64
        cmd.Parameters.Add(param)
    End Sub

    ''' <summary>
    ''' Adds the four-column key (DateTime, TerminalID, DoorNo, LogIndex) shared by DoorLog and
    ''' DoorCaptured. The Integer inputs are sent with Int64 parameter types.
    ''' </summary>
    Private Shared Sub CreateParaOfDoorlogPKey(ByRef Cmd As System.Data.Common.DbCommand, ByVal LogTime As System.DateTime, ByVal TerminalID As Integer, ByVal DoorNo As Integer, ByVal LogIndex As Integer)
        Dim Parameter As Common.DbParameter

        Parameter = Cmd.CreateParameter
        Parameter.ParameterName = "@DateTime"
        Parameter.DbType = DbType.DateTime
        Parameter.Value = LogTime
        Cmd.Parameters.Add(Parameter)

        Parameter = Cmd.CreateParameter
        Parameter.ParameterName = "@TerminalID"
        Parameter.DbType = DbType.Int64
        Parameter.Value = TerminalID
        Cmd.Parameters.Add(Parameter)

        Parameter = Cmd.CreateParameter
        Parameter.ParameterName = "@DoorNo"
        Parameter.DbType = DbType.Int64
        Parameter.Value = DoorNo
        Cmd.Parameters.Add(Parameter)

        Parameter = Cmd.CreateParameter
        Parameter.ParameterName = "@LogIndex"
        Parameter.DbType = DbType.Int64
        Parameter.Value = LogIndex
        Cmd.Parameters.Add(Parameter)

    End Sub

#End Region


End Class
