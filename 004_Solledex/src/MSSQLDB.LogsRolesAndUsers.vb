Imports System.Data.Common
Imports Pool

Partial Class MSSQLDB
    Implements iDBStore

    ''' <summary>
    ''' 汇总加载所有费用数据
    ''' </summary>
    Public Function LoadAllFeeSum(ByVal Dt1 As Date, ByVal Dt2 As Date) As System.Data.DataTable Implements iDBStore.LoadAllFeeSum
        ' Both end dates go through the same helper, and the filter compares them as text against
        ' AddDate converted with SQL Server style 112 (yyyymmdd). The time of day is therefore
        ' dropped and both end days are included. The ordering is only correct if the helper's
        ' output uses that same digit layout.
        Dim S1 As String = Pool.Tools.DateTimeToSQLString(Dt1)
        Dim S2 As String = Pool.Tools.DateTimeToSQLString(Dt2)
        Dim FindStr As String = " convert(varchar(10),AddDate,112) between '" & S1 & "' AND '" & S2 & "'"
        ' Seven single-row aggregate queries are joined by UNION, one per fee source. The first
        ' select names the columns and the later ones take those names by position. Each row
        ' carries a different literal label, so UNION's duplicate removal never merges two
        ' modules.
        Dim SQL As String = "select '物业缴费' as ModuleName, count(*) as Count,Sum(Amount) as Amount,Max(AddDate) as MaxDate,Max(Amount) as MaxOne  from DetailFeeOwner where " & FindStr
        SQL &= " union select '停车缴费',count(*) as Count,Sum(Amount) as Amount,Max(AddDate) as MaxDate,Max(Amount) as MaxOne  from DetailFeeStaticCar where " & FindStr
        SQL &= " union select '临时车辆缴费',count(*) as Count,Sum(Amount) as Amount,Max(AddDate) as MaxDate,Max(Amount) as MaxOne  from DetailFeeTempCar where " & FindStr
        ' The water and power tables keep their amount in Amounttotal rather than Amount, so both
        ' the Sum and the Max read that column instead.
        SQL &= " union select '水费',count(*) as Count,Sum(Amounttotal) as Amount,Max(AddDate) as MaxDate,Max(Amounttotal) as MaxOne from DetailFeeOwnerWater where " & FindStr
        SQL &= " union select '电费',count(*) as Count,Sum(Amounttotal) as Amount,Max(AddDate) as MaxDate,Max(Amounttotal) as MaxOne from DetailFeeOwnerpower where " & FindStr
        ' The same view feeds two rows: feeStyle 0 gives the shared water fee and feeStyle 1 gives
        ' the shared power fee.
        SQL &= " union select '公摊水费',count(*) as Count,Sum(fcFee) as Amount,Max(AddDate) as MaxDate,Max(fcFee) as MaxOne from VDetaiFeeCommon where feeStyle=0 and " & FindStr
        SQL &= " union select '公摊电费',count(*) as Count,Sum(fcFee) as Amount,Max(AddDate) as MaxDate,Max(fcFee) as MaxOne from VDetaiFeeCommon where feeStyle=1 and " & FindStr
        Dim DT As DataTable = Pool.DBCommon.GetDatatable(SQL)

        ' When no row falls in the date range, Sum returns NULL while count returns 0. Such
        ' amounts are written back as 0 for display and left out of the total. For example,
        ' amounts 100, NULL and 50 show as 100, 0 and 50, with a total of 150.
        Dim SM As Double = 0
        For Each dr As DataRow In DT.Rows
            If dr("Amount") Is DBNull.Value Then
                dr("Amount") = 0
            Else
                ' dr("Amount") is an Object, and adding it to a Double relies on VB's implicit
                ' late-bound conversion.
                SM += dr("Amount")
            End If
        Next

        ' The total row is built after the loop, so it is never counted into its own sum. Only
        ' ModuleName and Amount are set, which leaves Count, MaxDate and MaxOne as DBNull in that
        ' row.
        Dim dr_sum As DataRow = DT.NewRow
        With dr_sum
            .Item("ModuleName") = "合计"
            .Item("Amount") = SM
        End With
        DT.Rows.Add(dr_sum)
        Return DT
    End Function

    ''' <summary>
    ''' 更新实时图像事件报警颜色
    ''' </summary>
    ''' <param name="lst">事件列表</param>
    Public Function UpdateRealtimeImageEventColor(ByVal lst As Dictionary(Of Integer, Integer)) As Integer Implements iDBStore.UpdateRealtimeImageEventColor
        ' Replaces the whole EventColor mapping with the dictionary's pairs inside one transaction
        ' and returns the number of rows inserted. An empty dictionary leaves the table empty and
        ' returns 0.
        Dim r As Integer
        Dim cnt As DbConnection = Pool.DBFactory.CreateConnection
        cnt.Open()
        Dim cmd As DbTransaction = cnt.BeginTransaction()
        Dim command As DbCommand
        command = cnt.CreateCommand()
        command.Transaction = cmd
        Try
            ' Truncating first means any code missing from lst disappears rather than keeping its
            ' old colour. In SQL Server, TRUNCATE inside a transaction is undone by Rollback.
            command.CommandText = "truncate table [EventColor]"
            command.ExecuteNonQuery()

            For Each kv As KeyValuePair(Of Integer, Integer) In lst
                ' Key and value are Integers, so they concatenate as plain digits. Each pair runs
                ' one insert that adds 1 to r.
                command.CommandText = "INSERT INTO [EventColor](EventCode,ColorCode) VALUES(" & kv.Key & "," & kv.Value & ")"
                r += command.ExecuteNonQuery()
            Next

            cmd.Commit()
        Catch ex As Exception
            ' Rollback restores the table to its state before the truncate, so a failure partway
            ' through never leaves a half-written mapping.
            cmd.Rollback()
            Throw ex
        Finally
            command = Nothing
            cmd.Dispose()
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
        Return r
    End Function

    ''' <summary>
    ''' 加载实时图像事件报警颜色
    ''' </summary>
    Public Function LoadRealtimeImageEventColor() As Dictionary(Of Integer, Integer) Implements iDBStore.LoadRealtimeImageEventColor
        ' Reads every EventColor row into a dictionary keyed by EventCode, the same shape
        ' UpdateRealtimeImageEventColor writes. Dictionary.Add throws if an EventCode occurs
        ' twice. Both columns are converted implicitly from the reader's Object values.
        Dim lst As New Dictionary(Of Integer, Integer)
        Dim cnt As DbConnection = Pool.DBFactory.CreateConnection
        cnt.Open()
        Dim command As DbCommand
        command = cnt.CreateCommand()
        command.CommandText = "SELECT * FROM [EventColor] "

        Dim dr As DbDataReader
        dr = command.ExecuteReader
        While dr.Read
            lst.Add(dr("EventCode"), dr("ColorCode"))
        End While
        dr.Close()
        dr = Nothing

        command.Dispose()
        cnt.Dispose()
        cnt = Nothing

        Return lst
    End Function

#Region "系统日志"


    ''' <summary>
    ''' 删除系统日志
    ''' </summary>
    Public Sub DeleteSystemLog(ByVal IDList As List(Of ULong)) Implements iDBStore.DeleteSystemLog
        ' Deletes the given log IDs one statement at a time within a single transaction, so either
        ' all of them go or none do. An empty list commits nothing but still writes a log entry
        ' with count 0.
        Dim command As DbCommand
        Dim cnt As DbConnection
        Dim c As Integer = 0
        cnt = Pool.DBFactory.CreateConnection()
        cnt.Open()
        Dim cm As DbTransaction = cnt.BeginTransaction()
        command = cnt.CreateCommand
        command.Transaction = cm
        Try
            For n As Integer = 0 To IDList.Count - 1
                ' Each ULong ID is concatenated as digits. An ID with no matching row simply
                ' affects 0 rows and raises no error.
                command.CommandText = "DELETE  FROM [SystemLog] WHERE ID=" & IDList(n)
                c += command.ExecuteNonQuery()
            Next
            cm.Commit()
            ' The log entry is written only after Commit succeeds. It reports the number of IDs
            ' requested, not the c rows actually deleted.
            Pool.Func.WriteLog("删除系统日志", "成功.数量:" & IDList.Count.ToString)
        Catch ex As Exception
            cm.Rollback()
            Throw ex
        Finally
            command.Transaction = Nothing
            command = Nothing
            cm.Dispose()
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 分页加载系统日志
    ''' </summary>
    ''' <param name="CurrentPage">当前页</param>
    ''' <param name="PageSize">每页数</param>
    ''' <param name="FindStr">条件字符串</param>
    ''' <param name="TotalCount">总数</param>
    ''' <param name="Obj">指定数据库时使用</param>
    Public Function LoadSystemLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadSystemLogPage
        ' Returns one page of SystemLog ordered by ID descending and reports the filtered total
        ' through TotalCount. FindStr is appended after "WHERE 1=1" and after the subquery
        ' condition, so it must be empty or begin with " AND ".
        Dim da As DataAdapter
        Dim cmd As DbCommand
        Dim ds As DataSet = New DataSet
        Dim SQL As String
        Dim cnt As DbConnection = Pool.DBFactory.CreateConnection()
        SQL = String.Empty
        ' Page 1 is a plain TOP. Later pages skip (CurrentPage-1)*PageSize rows: they take the
        ' smallest ID among that many newest matches and then select the next PageSize IDs below
        ' it. With CurrentPage=3 and PageSize=20, the inner query takes the top 40 IDs, MIN gives
        ' the 40th, and rows 41 to 60 are returned. A page past the end returns no rows.
        Select Case CurrentPage
            Case 1
                SQL &= "SELECT TOP " & PageSize & " * FROM [SystemLog] WHERE 1=1 " & FindStr & " ORDER BY SystemLog.ID DESC"
            Case Else
                SQL &= "SELECT TOP " & PageSize & " * FROM [SystemLog] " & _
                 " WHERE ID<(SELECT MIN(ID) FROM " & _
                 " (SELECT TOP " & (CurrentPage - 1) * PageSize & " ID FROM SystemLog WHERE 1=1 " & FindStr & " ORDER BY ID DESC) as T) " & FindStr & " ORDER BY SystemLog.ID DESC"
        End Select

        ' The count runs on its own command, and the connection is opened only around
        ' ExecuteScalar. The later Fill call then opens and closes the closed connection by
        ' itself.
        cmd = cnt.CreateCommand
        cmd.CommandText = "SELECT COUNT(*) From SystemLog"
        ' The filter is added only when FindStr has text, so the count matches the same rows the
        ' page query sees.
        If Not String.IsNullOrEmpty(FindStr) Then cmd.CommandText &= " Where 1=1 " & FindStr
        cnt.Open()
        ' ExecuteScalar returns an Object, which is converted implicitly into the ByRef Integer.
        TotalCount = cmd.ExecuteScalar()
        cnt.Close()

        da = Pool.DBFactory.CreateDataAdapter(SQL, cnt)
        da.Fill(ds)

        da = Nothing
        SQL = Nothing
        cnt.Dispose()
        cnt = Nothing

        Return ds.Tables(0)
    End Function
#End Region

#Region "角色管理"
    ''' <summary>
    ''' 加载所有用户组
    ''' </summary>
    Public Function LoadRoles(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadRoles
        ' FindStr follows "WHERE 1=1", so it must be empty (the default) or start with " AND ".
        Return Pool.DBCommon.GetDatatable("SELECT * FROM [Roles] WHERE 1=1  " & FindStr)
    End Function

    ''' <summary>
    ''' 加载指定用户组的所有权限
    ''' </summary>
    Public Function LoadRolesAccessionByRoleID(ByVal RoleID As Integer) As DataTable Implements iDBStore.LoadRolesAccessionByRoleID
        Return Pool.DBCommon.GetDatatable("SELECT * FROM [RoleAccession] WHERE RoleID=" & RoleID)
    End Function
    ''' <summary>
    ''' 删除角色
    ''' </summary>
    Public Function DeleteRole(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteRole
        ' For each ID, deletes the role, its module permissions and its department scopes, and
        ' moves its users to RoleID 0, all in one transaction. r counts the IDs processed, not the
        ' rows removed, so an ID with no matching role still adds 1.
        Dim r As Integer = 0
        Dim command As DbCommand
        Dim cnt As DbConnection
        cnt = Pool.DBFactory.CreateConnection()
        cnt.Open()
        Dim cm As DbTransaction = cnt.BeginTransaction()
        command = cnt.CreateCommand
        command.Transaction = cm
        ' One @RoleID parameter is shared by all four statements, and only its Value changes for
        ' each ID.
        Dim p_RoleID As DbParameter
        Dim SQL As String
        p_RoleID = command.CreateParameter
        p_RoleID.ParameterName = "@RoleID"
        p_RoleID.DbType = DbType.Int64
        command.Parameters.Add(p_RoleID)
        Try
            For Each ID As Integer In IDList
                command.Parameters(0).Value = ID

                SQL = "DELETE  FROM [Roles] WHERE RoleID=@RoleID"
                command.CommandText = SQL
                command.ExecuteNonQuery()

                SQL = "DELETE  FROM [RoleAccession] WHERE RoleID=@RoleID"
                command.CommandText = SQL
                command.ExecuteNonQuery()

                SQL = "DELETE  FROM [RoleDepartment] WHERE RoleID=@RoleID"
                command.CommandText = SQL
                command.ExecuteNonQuery()

                r += 1
                ' Users are kept rather than deleted. They end up with RoleID 0, which LoadUsers'
                ' left join still lists, with an empty RoleName.
                SQL = "UPDATE [Users] SET RoleID=0 WHERE RoleID=@RoleID"
                command.CommandText = SQL
                command.ExecuteNonQuery()

            Next
            cm.Commit()
            Pool.Func.WriteLog("删除角色", "Success.数量:" & r)
        Catch ex As Exception
            cm.Rollback()
            Throw ex
        Finally
            command.Transaction = Nothing
            command = Nothing
            cm.Dispose()
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
        Return r
    End Function

    ''' <summary>
    ''' 指定用户组编号是否存在
    ''' </summary>
    ''' <param name="ID">编号</param>
    Public Function IsExistRoleID(ByVal ID As Integer) As Boolean Implements iDBStore.IsExistRoleID
        ' The count comes back as an Object and is compared with 0 through implicit conversion.
        If Pool.DBCommon.ExecuteScalar("select count(*) from [Roles] where RoleID=" & ID) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 添加角色
    ''' </summary>
    Public Function AddRole(ByVal En As Solledex.DBData.RoleEntity) As Integer Implements iDBStore.AddRole
        ' Inserts the role row and then rewrites its permission, department and terminal rows on
        ' the same command and transaction. A failure in any step therefore leaves no part of the
        ' role behind. The return value is the row count from the Roles insert alone.
        Dim r As Integer
        Dim cnt As DbConnection
        Dim command As DbCommand
        cnt = Pool.DBFactory.CreateConnection
        cnt.Open()
        Dim cm As DbTransaction = cnt.BeginTransaction()
        command = cnt.CreateCommand
        command.Transaction = cm
        ' The parameters must exist before the Try block, because both the INSERT and the first
        ' DELETE inside DoUpdateRoleAccession read @RoleID.
        CreateParameterOfRole(En, command)
        Try
            command.CommandText = "INSERT INTO [Roles](RoleID,RoleName,Note) VALUES(@RoleID,@RoleName,@Note)"
            r = command.ExecuteNonQuery()
            DoUpdateRoleAccession(command, En)
            cm.Commit()
            Pool.Func.WriteLog("新增角色", "Success.编号:" & En.RoleID)
        Catch ex As Exception
            cm.Rollback()
            Throw ex
        Finally
            command.Transaction = Nothing
            command = Nothing
            cm.Dispose()
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
        Return r
    End Function

    ''' <summary>
    ''' 更新指定角色
    ''' </summary>
    Public Function UpdateRole(ByVal En As Solledex.DBData.RoleEntity) As Integer Implements iDBStore.UpdateRole
        Dim r As Integer
        Dim cnt As DbConnection
        Dim command As DbCommand
        cnt = Pool.DBFactory.CreateConnection
        cnt.Open()
        Dim cm As DbTransaction = cnt.BeginTransaction()
        command = cnt.CreateCommand
        command.Transaction = cm
        CreateParameterOfRole(En, command)
        Try
            ' The WHERE clause uses the same En.RoleID that SET writes, so this cannot change a
            ' role's ID. If no role matches, r is 0, yet the child rows below are still rewritten
            ' and committed.
            command.CommandText = "UPDATE [Roles] SET RoleID=@RoleID,RoleName=@RoleName,Note=@Note WHERE RoleID=" & En.RoleID
            r = command.ExecuteNonQuery()
            DoUpdateRoleAccession(command, En)
            cm.Commit()
            Pool.Func.WriteLog("修改角色", "Success.编号:" & En.RoleID)
        Catch ex As Exception
            cm.Rollback()
            Throw ex
        Finally
            command.Transaction = Nothing
            command = Nothing
            cm.Dispose()
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
        Return r
    End Function

    ''' <summary>
    ''' 更新角色权限列表
    ''' </summary>
    Private Sub DoUpdateRoleAccession(ByVal cmd As DbCommand, ByVal En As DBData.RoleEntity)
        ' Expects cmd to already be enlisted in the caller's transaction and to still hold the
        ' role's @RoleID parameter. That is why this DELETE runs before Parameters.Clear. Each of
        ' the three child tables is then replaced by a delete followed by fresh inserts.
        cmd.CommandText = "DELETE FROM [RoleAccession] WHERE RoleID=@RoleID "
        cmd.ExecuteNonQuery()

        ' Clearing drops the role parameters so the four permission parameters can be created
        ' without clashing on the @RoleID and @Note names.
        cmd.Parameters.Clear()
        CreateParameterOfRoleAccession(cmd)
        ' An empty AccessionList leaves the role with no permission rows. The parameter values are
        ' reset for each entry and the same INSERT text is reused.
        For Each Ra As Solledex.DBData.RoleEntity.RoleAccession In En.AccessionList
            cmd.Parameters("@RoleID").Value = En.RoleID
            cmd.Parameters("@ModuleID").Value = Ra.ModuleID
            cmd.Parameters("@Accession").Value = Ra.Accession
            cmd.Parameters("@Note").Value = Ra.Note

            cmd.CommandText = "INSERT INTO [RoleAccession](RoleID,ModuleID,Accession,Note) VALUES(@RoleID,@ModuleID,@Accession,@Note)"
            cmd.ExecuteNonQuery()
        Next

        Dim SQL As String

        ' The remaining statements use literal values, so the parameters are cleared again.
        cmd.Parameters.Clear()
        cmd.CommandText = "DELETE FROM [RoleDepartment] WHERE RoleID=" & En.RoleID
        cmd.ExecuteNonQuery()
        ' DepType 1, 2 and 3 mark the house, company and car-place scopes. Get_RoleEntityByID
        ' reads the same codes back, so the numbering must match in both places.
        If En.IsHouseEnabled Then
            SQL = "INSERT INTO RoleDepartment(RoleID,DepartmentID,DepType) VALUES(" & En.RoleID & "," & En.HouseID & ",1)"
            cmd.CommandText = SQL
            cmd.ExecuteNonQuery()
        End If
        If En.IsCompanyEnabled Then
            SQL = "INSERT INTO RoleDepartment(RoleID,DepartmentID,DepType) VALUES(" & En.RoleID & "," & En.CompanyID & ",2)"
            cmd.CommandText = SQL
            cmd.ExecuteNonQuery()
        End If
        If En.IsCarPlaceEnabled Then
            SQL = "INSERT INTO RoleDepartment(RoleID,DepartmentID,DepType) VALUES(" & En.RoleID & "," & En.CarPlaceID & ",3)"
            cmd.CommandText = SQL
            cmd.ExecuteNonQuery()
        End If

        ' Terminal IDs are stored in one row joined by '|', for example {3,7,12} becomes "3|7|12".
        ' If terminal scope is enabled with an empty list, the stored string is empty, and reading
        ' it back gives an enabled scope with no terminals.
        cmd.CommandText = "DELETE FROM [RoleTerminal] WHERE RoleID=" & En.RoleID
        cmd.ExecuteNonQuery()
        If En.IsTerminalEnabled Then
            Dim sTer As String = String.Empty
            For Each ter As Integer In En.TerminalList
                If String.IsNullOrEmpty(sTer) Then
                    sTer = ter.ToString
                Else
                    sTer &= "|" & ter.ToString
                End If
            Next
            cmd.CommandText = "INSERT INTO RoleTerminal(RoleID,TerminalList) VALUES(" & En.RoleID & ",'" & sTer & "')"
            cmd.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>
    ''' 建立角色参数
    ''' </summary>
    Private Sub CreateParameterOfRole(ByVal En As DBData.RoleEntity, ByRef cmd As System.Data.Common.DbCommand)
        ' Adds @RoleID, @RoleName and @Note with values taken from the entity. The names must
        ' match the placeholders in AddRole's INSERT, UpdateRole's UPDATE and the first DELETE in
        ' DoUpdateRoleAccession.
        Dim p As DbParameter

        p = cmd.CreateParameter
        p.ParameterName = "@RoleID"
        p.Value = En.RoleID
        p.DbType = DbType.Int32
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@RoleName"
        p.Value = En.RoleName
        p.DbType = DbType.String
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@Note"
        p.Value = En.Note
        p.DbType = DbType.String
        cmd.Parameters.Add(p)

    End Sub

    ''' <summary>
    ''' 建立用户组权限参数
    ''' </summary>
    Private Sub CreateParameterOfRoleAccession(ByRef cmd As DbCommand)
        ' Creates the four permission parameters without values, and DoUpdateRoleAccession sets
        ' them for each row. It must be called on a command whose parameters were just cleared,
        ' because @RoleID and @Note would otherwise be duplicated.
        Dim p As DbParameter

        p = cmd.CreateParameter
        p.ParameterName = "@RoleID"
        p.DbType = DbType.Int32
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@ModuleID"
        p.DbType = DbType.Int32
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@Accession"
        p.DbType = DbType.Int32
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@Note"
        p.DbType = DbType.String
        cmd.Parameters.Add(p)

    End Sub

    ''' <summary>
    ''' 根据ID获取角色相关信息
    ''' </summary>
    Public Function Get_RoleEntityByID(ByVal RoleID As Integer) As DBData.RoleEntity Implements iDBStore.Get_RoleEntityByID
        ' Fills only the terminal and department scope of a role; the entity's other members keep
        ' what the RoleEntity constructor gives them. A single command runs several readers and
        ' scalars in turn, so each reader is closed before the next statement runs.
        Dim En As New DBData.RoleEntity
        Dim cnt As DbConnection = Pool.DBFactory.CreateConnection()
        cnt.Open()
        Dim command As DbCommand
        command = cnt.CreateCommand
        Dim dr As DbDataReader = Nothing
        Dim strContent As String
        Try

        command.CommandText = "Select * from RoleTerminal where RoleID=" & RoleID
        dr = command.ExecuteReader()
        En.IsTerminalEnabled = False
        ' Several RoleTerminal rows are merged together and repeated IDs are skipped. Pieces that
        ' are not numeric, such as an empty string, are ignored. For example, "3|x|3|7" gives
        ' {3,7}. Any row at all, even an empty one, marks terminal scope as enabled.
        While dr.Read
            strContent = dr("TerminalList")
            For Each s As String In strContent.Split("|"c)
                If IsNumeric(s) Then
                    Dim i As Integer = s
                    If Not En.TerminalList.Contains(i) Then
                        En.TerminalList.Add(i)
                    End If
                End If
            Next
            En.IsTerminalEnabled = True
        End While
        dr.Close()

        command.CommandText = "select * from RoleDepartment where RoleID=" & RoleID
        Dim n_Type As Object
        dr = command.ExecuteReader()
        ' Only the house flag is reset here; the company and car-place flags keep the entity's
        ' defaults. If several rows share a DepType, the last one read wins. n_Type is an Object,
        ' so the comparisons are late-bound.
        En.IsHouseEnabled = False
        While dr.Read
            n_Type = dr("DepType")
            If n_Type = 1 Then
                En.HouseID = dr("DepartmentID")
                En.IsHouseEnabled = True
            ElseIf n_Type = 2 Then
                En.CompanyID = dr("DepartmentID")
                En.IsCompanyEnabled = True
            ElseIf n_Type = 3 Then
                En.CarPlaceID = dr("DepartmentID")
                En.IsCarPlaceEnabled = True
            End If
        End While

        dr.Close()
        Dim n_Obj As Object
        ' ExecuteScalar returns Nothing when no department row exists, and a fresh GUID string is
        ' then used as the name. A NULL Department comes back as DBNull, whose ToString gives an
        ' empty name. The company ID is looked up in DepartmentHouse, and the car place in
        ' DepartmentCar.
        If En.IsHouseEnabled Then
            command.CommandText = "SELECT Department FROM DepartmentHouse WHERE ID=" & En.HouseID
            n_Obj = command.ExecuteScalar()
            If Not IsNothing(n_Obj) Then
                En.HouseName = n_Obj.ToString
            Else
                En.HouseName = Guid.NewGuid.ToString
            End If
        End If
        If En.IsCompanyEnabled Then
            command.CommandText = "SELECT Department FROM DepartmentHouse WHERE ID=" & En.CompanyID
            n_Obj = command.ExecuteScalar()
            If Not IsNothing(n_Obj) Then
                En.CompanyName = n_Obj.ToString
            Else
                En.CompanyName = Guid.NewGuid.ToString
            End If
        End If
        If En.IsCarPlaceEnabled Then
            command.CommandText = "SELECT Department FROM DepartmentCar WHERE ID=" & En.CarPlaceID.ToString
            n_Obj = command.ExecuteScalar()
            If Not IsNothing(n_Obj) Then
                En.CarPlaceName = n_Obj.ToString
            Else
                En.CarPlaceName = Guid.NewGuid.ToString
            End If
        End If

        Finally
            ' Closes a reader left open by an exception before closing the connection. On failure
            ' the exception propagates and no entity is returned.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try

        Return En
    End Function

    ''' <summary>
    ''' Called once the logon has set Para.LogonUser: builds that user's terminal scope afresh.
    ''' </summary>
    Public Sub ini() Implements iDBStore.ini
        ' Clearing the cached filter forces ini_Dep_Ter_FindStr to rebuild it for the new user
        ' instead of keeping the previous user's terminal list.
        _Ter_FindStr = String.Empty
        ini_Dep_Ter_FindStr()
    End Sub

    ''' <summary>
    ''' Builds a SQL fragment restricting TerminalID to the logged-on user's terminals and caches it
    ''' in _Ter_FindStr until ini clears it. With scope disabled the filter is left as it is, which
    ''' is empty after ini. For example, {2,5} gives " AND TerminalID IN(2,5)". An enabled but empty
    ''' list gives " AND 1=3", which matches nothing.
    ''' </summary>
    Public Function ini_Dep_Ter_FindStr() As Integer Implements iDBStore.ini_Dep_Ter_FindStr
        If Not Para.LogonUser.IsTerminalEnabled Then Exit Function
        If String.IsNullOrEmpty(_Ter_FindStr) Then
            Dim s As String = String.Empty
            For Each ID As Integer In Para.LogonUser.TerminalList
                If String.IsNullOrEmpty(s) Then
                    s = ID.ToString
                Else
                    s &= "," & ID.ToString
                End If
            Next
            If String.IsNullOrEmpty(s) Then
                _Ter_FindStr = " AND 1=3"
            Else
                _Ter_FindStr = " AND TerminalID IN(" & s & ")"
            End If
        End If
    End Function
#End Region

#Region "用户信息"
    ''' <summary>
    ''' 加载所有用户
    ''' </summary>
    Public Function LoadUsers() As DataTable Implements iDBStore.LoadUsers
        ' The left join keeps users whose RoleID matches no role, such as 0 after DeleteRole, and
        ' their RoleName is NULL. The connection is never opened here, so Fill opens and closes it
        ' itself.
        Dim da As DataAdapter
        Dim SQL As String
        Dim cnt As DbConnection
        Dim ds As New DataSet
        cnt = Pool.DBFactory.CreateConnection
        SQL = "SELECT UserName,NickName,Password,Users.RoleID,Roles.RoleName as RoleName,Users.Note FROM [Users] LEFT JOIN [Roles] ON Roles.RoleID=Users.RoleID "
        da = Pool.DBFactory.CreateDataAdapter(SQL, cnt)
        da.Fill(ds)
        da = Nothing
        SQL = Nothing
        cnt.Dispose()
        cnt = Nothing
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' 指定用户名是否存在
    ''' </summary>
    Public Function IsExistUserName(ByVal UserName As String) As Boolean Implements iDBStore.IsExistUserName
        ' The name is passed as a parameter. The result is true when at least one Users row has
        ' this UserName.
        Dim IsHas As Boolean = False
        Dim cnt As DbConnection
        Dim command As DbCommand
        Dim p As DbParameter
        cnt = Pool.DBFactory.CreateConnection
        command = cnt.CreateCommand
        command.CommandText = "select count(*) from [Users] where UserName=@UserName"
        p = command.CreateParameter
        p.ParameterName = "@UserName"
        p.DbType = DbType.String
        p.Value = UserName
        command.Parameters.Add(p)
        cnt.Open()
        If command.ExecuteScalar > 0 Then
            IsHas = True
        Else
            IsHas = False
        End If
        command = Nothing
        cnt.Close()
        cnt.Dispose()
        cnt = Nothing
        Return IsHas
    End Function

    ''' <summary>
    ''' 添加用户
    ''' </summary>
    ''' <param name="En">用户实体</param>
    Public Function AddUser(ByVal En As DBData.UserEntity) As Integer Implements iDBStore.AddUser
        ' Runs a single INSERT without a transaction and returns its affected-row count. This
        ' method does not check for an existing UserName; IsExistUserName is the separate query
        ' for that.
        Dim Res As Integer
        Dim cnt As DbConnection
        Dim command As DbCommand
        cnt = Pool.DBFactory.CreateConnection
        cnt.Open()
        command = cnt.CreateCommand
        CreateParameterOfUser(En, command)
        Try
            command.CommandText = "INSERT INTO [Users](UserName,NickName,Password,RoleID,Note) VALUES(@UserName,@NickName,@Password,@RoleID,@Note)"
            Res = command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            command.Transaction = Nothing
            command = Nothing
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' 更新用户
    ''' </summary>
    ''' <param name="En">用户实体</param>
    Public Function UpdateUser(ByVal En As DBData.UserEntity) As Integer Implements iDBStore.UpdateUser
        Dim Res As Integer
        Dim cnt As DbConnection
        Dim command As DbCommand
        cnt = Pool.DBFactory.CreateConnection
        cnt.Open()
        command = cnt.CreateCommand
        CreateParameterOfUser(En, command)
        Try
            ' UserName serves both as the value written and as the key, so this cannot rename a
            ' user. It returns 0 when the name is not found.
            command.CommandText = "UPDATE [Users] SET UserName=@UserName,NickName=@NickName,Password=@Password,RoleID=@RoleID,Note=@Note WHERE UserName=@UserName"
            Res = command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            command.Transaction = Nothing
            command = Nothing
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' 根据用户名修改密码
    ''' </summary>
    Public Function UpdateUserPasswordByUserName(ByVal UserName As String, ByVal NewPassword As String) As Integer Implements iDBStore.UpdateUserPasswordByUserName
        ' Stores NewPassword exactly as given and returns the number of rows changed, which is 0
        ' for an unknown user name.
        Dim Res As Integer
        Dim cnt As DbConnection
        Dim command As DbCommand
        cnt = Pool.DBFactory.CreateConnection
        cnt.Open()
        command = cnt.CreateCommand
        Dim p As DbParameter

        p = command.CreateParameter
        p.ParameterName = "@Password"
        p.Value = NewPassword
        p.DbType = DbType.String
        command.Parameters.Add(p)

        p = command.CreateParameter
        p.ParameterName = "@UserName"
        p.Value = UserName
        p.DbType = DbType.String
        command.Parameters.Add(p)

        Try
            command.CommandText = "UPDATE [Users] SET Password=@Password WHERE UserName=@UserName"
            Res = command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            command.Transaction = Nothing
            command = Nothing
            cnt.Close()
            cnt.Dispose()
            cnt = Nothing
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' 建立用户参数
    ''' </summary>
    ''' <param name="En">用户实体</param>
    Private Sub CreateParameterOfUser(ByVal En As DBData.UserEntity, ByRef cmd As DbCommand)
        ' Creates the five named parameters shared by AddUser and UpdateUser. The names must match
        ' the placeholders in both statements, and @UserName doubles as the WHERE key in the
        ' update.
        Dim p As DbParameter
        p = cmd.CreateParameter
        p.ParameterName = "@UserName"
        p.Value = En.UserName
        p.DbType = DbType.String
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@NickName"
        p.Value = En.NickName
        p.DbType = DbType.String
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@Password"
        p.Value = En.Password
        p.DbType = DbType.String
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@RoleID"
        p.Value = En.RoleID
        p.DbType = DbType.Int32
        cmd.Parameters.Add(p)

        p = cmd.CreateParameter
        p.ParameterName = "@Note"
        p.Value = En.Note
        p.DbType = DbType.String
        cmd.Parameters.Add(p)
    End Sub

#End Region

End Class
