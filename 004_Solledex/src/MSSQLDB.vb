Imports System.Data.Common
Imports Solledex.DBData
Imports Pool
Partial Friend Class MSSQLDB
    Implements iDBStore
    ''' <summary>
    ''' Appended as is after " where 1=1 " in the terminal part of both terminal tree queries when
    ''' the logon user has IsTerminalEnabled, so it must be empty or begin with a clause such as "
    ''' AND ...".
    ''' </summary>
    Private _Ter_FindStr As String

#Region "物业权限相关操作"

    ''' <summary>
    ''' Creates a Flag 1 node through AddHouseDepartment, logs the path only after the insert
    ''' succeeded, and returns the new node's Did (the text of its identity ID).
    ''' </summary>
    Public Function AddCompanyDepartment(ByVal En As CommonDepartment) As String Implements Solledex.iDBStore.AddCompanyDepartment
        Dim cmt As String = AddHouseDepartment(En, 1)
        WriteLog("新增商铺子级", En.Department)
        Return cmt
    End Function
    ''' <summary>
    ''' Removes the node whose path is En.Department together with every descendant path in
    ''' DepartmentHouse (Flag 1), and the Persons and House rows filed under any of them, as one
    ''' transaction.
    ''' </summary>
    Public Sub DeleteCompanyDepartment(ByVal En As CommonDepartment) Implements Solledex.iDBStore.DeleteCompanyDepartment
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction, para As DbParameter
        comm = conn.CreateCommand
        ' All three statements share this command and its single @Dep parameter; only CommandText
        ' changes between them, so each runs inside the same transaction.
        comm.Transaction = tran
        para = comm.CreateParameter
        para.ParameterName = "@Dep"
        para.Value = En.Department
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        Try
            ' Subtree test: with @Dep = "A\B" (LEN 3), a row matches if it equals "A\B" or its
            ' first 4 characters are "A\B\", so "A\B\C" matches while "A\BC" does not.
            comm.CommandText = "delete from Persons where DepType IN(2,3) AND Department IN(select Did from DepartmentHouse where Flag=1 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')) "
            comm.ExecuteNonQuery()
            comm.CommandText = "delete from House where DepType=1 AND Department IN(select Did from DepartmentHouse where Flag=1 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')) "
            comm.ExecuteNonQuery()
            ' The node rows go last because the two earlier deletes find their targets through
            ' "select Did from DepartmentHouse"; deleting the nodes first would leave those
            ' subqueries empty and the child rows behind.
            comm.CommandText = "delete from DepartmentHouse where Flag=1 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')"
            comm.ExecuteNonQuery()
            tran.Commit()
            WriteLog("删除商铺", En.Department)
        Catch ex As Exception
            ' Rolling back undoes whichever of the three deletes already ran, and the exception is
            ' rethrown, so the log entry is written only after a successful commit.
            tran.Rollback()
            Throw
        Finally
            ' Runs on both the success and failure paths, releasing the command, transaction and
            ' connection opened above.
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub
    Public Function LoadCompanyDepartment() As DataTable Implements Solledex.iDBStore.LoadCompanyDepartment
        ' The statement is built as text rather than with parameters; the Flag=1 filter keeps
        ' other trees stored in DepartmentHouse out of the result.
        Dim comm As String = "select * from DepartmentHouse  where Flag=1 "
        If Para.LogonUser.IsCompanyEnabled = True Then
            ' Single quotes in CompanyName are doubled because the name is placed inside an N'...'
            ' literal; the trailing % makes this a prefix match on the path text.
            comm = String.Format("{0} AND Department Like N'{1}%'", comm, Replace(Para.LogonUser.CompanyName, "'", "''"))
        End If
        ' A path always sorts after any prefix of itself, so in descending order every descendant
        ' comes before its ancestor, e.g. "A\B\C" before "A\B" before "A".
        comm = comm & " order by Department DESC"
        Return DBCommon.GetDatatable(comm)
    End Function
    ''' <summary>
    ''' Renames a Flag 1 node and rewrites the path of every descendant in one statement, so the
    ''' subtree keeps pointing at its new parent path.
    ''' </summary>
    Public Sub UpdateCompanyDepartment(ByVal En As CommonDepartment, ByVal OldDep As String) Implements Solledex.iDBStore.UpdateCompanyDepartment
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction, para As DbParameter
        comm = conn.CreateCommand
        comm.Transaction = tran
        para = comm.CreateParameter
        para.ParameterName = "@OldDep"
        para.Value = OldDep
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        para = comm.CreateParameter
        para.ParameterName = "@NewDep"
        para.Value = En.Department
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        Try
            ' Keeps the tail after the old prefix: OldDep "A\B", NewDep "A\X", row "A\B\C" gives
            ' SUBSTRING from position 4, which is "\C", so the row becomes "A\X\C"; the node
            ' itself gets an empty tail and becomes "A\X".
            comm.CommandText = "update DepartmentHouse set Department=@NewDep + SUBSTRING([Department],LEN(@OldDep)+1,LEN([Department]))   where Flag=1 and (Department=@OldDep OR LEFT(Department,LEN(@OldDep)+1)=@OldDep + '\')"
            comm.ExecuteNonQuery()
            tran.Commit()
            WriteLog("修改商铺名称", "原:" & OldDep & ",新:" & En.Department)
        Catch ex As Exception
            tran.Rollback()
            Throw
        Finally
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Inserts into DepartmentCar with the SQL built as text; quotes in the path are doubled and
    ''' DType is concatenated as a number.
    ''' </summary>
    Public Function AddCarDepartment(ByVal En As CommonDepartment) As String Implements Solledex.iDBStore.AddCarDepartment
        Dim cmt As String
        ' Did first gets the path plus the current time as a placeholder, then in the same batch
        ' SCOPE_IDENTITY supplies this insert's ID, which overwrites Did and is selected as the
        ' batch result.
        cmt = "insert into DepartmentCar(Department,DType,Did) values(N'" & Replace(En.Department, "'", "''") & "'," & En.DType & ",N'" & Replace(En.Department, "'", "''") & Now.ToString & "')" & _
            " declare @ID numeric select @ID=SCOPE_IDENTITY()  Update DepartmentCar set Did=@ID where ID=@ID select @ID"
        ' ExecuteScalar's result is stored back into the String variable, so the caller receives
        ' the new ID as text.
        cmt = DBCommon.ExecuteScalar(cmt)
        WriteLog("新增车位子级", En.Department)
        Return cmt
    End Function

    ''' <summary>
    ''' DepartmentCar holds only the car tree, so unlike the DepartmentHouse deletes there is no
    ''' Flag filter; the same path prefix rule selects the subtree.
    ''' </summary>
    Public Sub DeleteCarDepartment(ByVal En As CommonDepartment) Implements Solledex.iDBStore.DeleteCarDepartment
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction, para As DbParameter
        comm = conn.CreateCommand
        comm.Transaction = tran
        para = comm.CreateParameter
        para.ParameterName = "@Dep"
        para.Value = En.Department
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        Try
            ' CarPlace rows are removed first because this subquery reads Did from the
            ' DepartmentCar rows that the next statement deletes.
            comm.CommandText = "delete from CarPlace where Department IN(select Did from DepartmentCar where Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')"
            comm.ExecuteNonQuery()
            comm.CommandText = "delete from DepartmentCar where Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\'"
            comm.ExecuteNonQuery()
            tran.Commit()
            WriteLog("删除车位", En.Department)
        Catch ex As Exception
            tran.Rollback()
            Throw
        Finally
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub
    Public Function LoadCarDepartment() As DataTable Implements Solledex.iDBStore.LoadCarDepartment
        ' "where 1=1" lets the optional scope condition always be appended starting with AND.
        Dim commtext As String = "select * from DepartmentCar where 1=1 "
        If Para.LogonUser.IsCarPlaceEnabled = True Then
            ' Same prefix scoping as the shop tree, using CarPlaceName; quotes are doubled for the
            ' literal.
            commtext = String.Format("{0} AND Department Like N'{1}%'", commtext, Replace(Para.LogonUser.CarPlaceName, "'", "''"))
        End If
        commtext = commtext & " order by Department DESC"
        Return DBCommon.GetDatatable(commtext)
    End Function

    ''' <summary>
    ''' Renames a car node and all descendant paths; the SUBSTRING rewrite works as in
    ''' UpdateCompanyDepartment, without a Flag filter.
    ''' </summary>
    Public Sub UpdateCarDepartment(ByVal En As CommonDepartment, ByVal OldDep As String) Implements Solledex.iDBStore.UpdateCarDepartment
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction, para As DbParameter
        comm = conn.CreateCommand
        comm.Transaction = tran
        para = comm.CreateParameter
        para.ParameterName = "@OldDep"
        para.Value = OldDep
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        para = comm.CreateParameter
        para.ParameterName = "@NewDep"
        para.Value = En.Department
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        Try
            comm.CommandText = "update DepartmentCar set Department=@NewDep + SUBSTRING([Department],LEN(@OldDep)+1,LEN([Department]))   where (Department=@OldDep OR LEFT(Department,LEN(@OldDep)+1)=@OldDep + '\')"
            comm.ExecuteNonQuery()
            tran.Commit()
            WriteLog("修改商铺名称", "原:" & OldDep & ",新:" & En.Department)
        Catch ex As Exception
            tran.Rollback()
            Throw
        Finally
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Creates a Flag 0 node through AddHouseDepartment and returns its Did as text.
    ''' </summary>
    Public Function AddOwnerDepartment(ByVal En As CommonDepartment) As String Implements Solledex.iDBStore.AddOwnerDepartment
        Dim cmt As String = AddHouseDepartment(En, 0)
        WriteLog("新增住宅子级", En.Department)
        Return cmt
    End Function
    Public Sub DeleteOwnerDepartment(ByVal En As CommonDepartment) Implements Solledex.iDBStore.DeleteOwnerDepartment
        ' Three statements in one batch, in dependency order: Persons with DepType 0 or 1 and
        ' House rows with DepType 0 under the subtree, then the Flag 0 nodes whose Did values the
        ' first two subqueries read.
        ExecuteWithParameters("delete from Persons where DepType IN(0,1) AND Department IN(select Did from DepartmentHouse where Flag=0 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')) " & _
            "delete from House where DepType=0 AND Department IN(select Did from DepartmentHouse where Flag=0 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')) " & _
            "delete from DepartmentHouse where Flag=0 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')", False, "@Dep", En.Department)
        WriteLog("删除住宅", En.Department)
    End Sub
    Public Function LoadOwnerDepartment() As DataTable Implements Solledex.iDBStore.LoadOwnerDepartment
        ' Scoped by HouseName only when the logon user has IsHouseEnabled; otherwise every Flag 0
        ' node is returned.
        Return LoadHouseDepartment(0, Para.LogonUser.IsHouseEnabled, Para.LogonUser.HouseName)
    End Function
    Public Sub UpdateOwnerDepartment(ByVal En As CommonDepartment, ByVal OldDep As String) Implements Solledex.iDBStore.UpdateOwnerDepartment
        ' The rename is limited to Flag 0 rows, so an identical path in another tree of
        ' DepartmentHouse is left unchanged.
        UpdateHouseDepartment(En, OldDep, 0)
        WriteLog("修改住宅名称", "原:" & OldDep & ",新:" & En.Department)
    End Sub

    ''' <summary>
    ''' Creates a Flag 2 node through AddHouseDepartment and returns its Did as text.
    ''' </summary>
    Public Function AddDevicesDepartment(ByVal En As CommonDepartment) As String Implements Solledex.iDBStore.AddDevicesDepartment
        Dim cmt As String = AddHouseDepartment(En, 2)
        WriteLog("新增物品设施子级", En.Department)
        Return cmt
    End Function
    Public Sub DeleteDevicesDepartment(ByVal En As CommonDepartment) Implements Solledex.iDBStore.DeleteDevicesDepartment
        ' Deletes from the bottom up: DevicesWB rows of devices in the subtree, then those
        ' Devices, then the Flag 2 nodes, because each step locates its rows through the table
        ' deleted after it.
        ExecuteWithParameters("delete from DevicesWB where DeviceID IN(select ID from Devices where Department IN(select Did from DepartmentHouse where Flag=2 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\'))) " & _
            "delete from Devices where Department IN(select Did from DepartmentHouse where Flag=2 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')) " & _
            "delete from DepartmentHouse where Flag=2 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')", False, "@Dep", En.Department)
        WriteLog("删除物品设施", En.Department)
    End Sub
    Public Function LoadDevicesDepartment() As DataTable Implements Solledex.iDBStore.LoadDevicesDepartment
        ' Passes False with an empty scope, so the device tree is never narrowed by the logon
        ' user.
        Return LoadHouseDepartment(2, False, String.Empty)
    End Function
    Public Sub UpdateDevicesDepartment(ByVal En As CommonDepartment, ByVal OldDep As String) Implements Solledex.iDBStore.UpdateDevicesDepartment
        UpdateHouseDepartment(En, OldDep, 2)
        WriteLog("修改物品设施名称", "原:" & OldDep & ",新:" & En.Department)
    End Sub

    ''' <summary>
    ''' The advertising tree has no table of its own: its nodes are DepartmentHouse rows with Flag 3;
    ''' frm_DevicesWB keeps the slots under them in Guanggao and their placements in GuanggaoWB.
    ''' </summary>
    Public Function AddGuanggaoDepartment(ByVal En As CommonDepartment) As String Implements Solledex.iDBStore.AddGuanggaoDepartment
        ' Creates a Flag 3 node through AddHouseDepartment and returns its Did as text.
        Dim cmt As String = AddHouseDepartment(En, 3)
        WriteLog("新增广告位子级", En.Department)
        Return cmt
    End Function
    Public Sub DeleteGuanggaoDepartment(ByVal En As CommonDepartment) Implements Solledex.iDBStore.DeleteGuanggaoDepartment
        ' Same bottom-up order as the device tree: GuanggaoWB rows of Guanggao items in the
        ' subtree, then those Guanggao rows, then the Flag 3 nodes.
        ExecuteWithParameters("delete from GuanggaoWB where GuanggaoID IN(select ID from Guanggao where Department IN(select Did from DepartmentHouse where Flag=3 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\'))) " & _
            "delete from Guanggao where Department IN(select Did from DepartmentHouse where Flag=3 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')) " & _
            "delete from DepartmentHouse where Flag=3 and (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')", False, "@Dep", En.Department)
        WriteLog("删除广告位", En.Department)
    End Sub
    Public Function LoadGuanggaoDepartment() As DataTable Implements Solledex.iDBStore.LoadGuanggaoDepartment
        ' Unscoped, like the device tree: every Flag 3 node is returned.
        Return LoadHouseDepartment(3, False, String.Empty)
    End Function
    Public Sub UpdateGuanggaoDepartment(ByVal En As CommonDepartment, ByVal OldDep As String) Implements Solledex.iDBStore.UpdateGuanggaoDepartment
        ' Renames the Flag 3 node and its descendant paths through the shared
        ' UpdateHouseDepartment.
        UpdateHouseDepartment(En, OldDep, 3)
        WriteLog("修改广告位名称", "原:" & OldDep & ",新:" & En.Department)
    End Sub

    ''' <summary>
    ''' Adds a node to DepartmentHouse (Flag 0 houses, 1 shops, 2 devices, 3 advertising) and
    ''' returns its Did, the text of its new ID.
    ''' </summary>
    Private Function AddHouseDepartment(ByVal En As CommonDepartment, ByVal Flag As Integer) As String
        ' Fully parameterized version of the insert-then-fix-Did batch: @Did holds the path plus
        ' the current time only until SCOPE_IDENTITY overwrites it in the same batch, and the
        ' selected @ID is turned into the returned string.
        Return ExecuteWithParameters("insert into DepartmentHouse(Department,DType,Did,Flag) values(@Dep,@DType,@Did,@Flag)" & _
            " declare @ID numeric select @ID=SCOPE_IDENTITY()  Update DepartmentHouse set Did=@ID where ID=@ID select @ID", True, _
            "@Dep", En.Department, "@DType", CInt(En.DType), "@Did", En.Department & Now.ToString, "@Flag", Flag).ToString
    End Function
    Private Sub UpdateHouseDepartment(ByVal En As CommonDepartment, ByVal OldDep As String, ByVal Flag As Integer)
        ' Flag is part of the WHERE clause so that a rename touches one tree only; the path
        ' rewrite is the same prefix substitution, e.g. "H\1" to "H\2" turns "H\1\Room" into
        ' "H\2\Room".
        ExecuteWithParameters("update DepartmentHouse set Department=@NewDep + SUBSTRING([Department],LEN(@OldDep)+1,LEN([Department]))   where Flag=@Flag and (Department=@OldDep OR LEFT(Department,LEN(@OldDep)+1)=@OldDep + '\')", False, _
            "@OldDep", OldDep, "@NewDep", En.Department, "@Flag", Flag)
    End Sub
    ''' <summary>
    ''' With IsScoped, only the nodes under ScopeName (the logon user's house scope).
    ''' </summary>
    Private Function LoadHouseDepartment(ByVal Flag As Integer, ByVal IsScoped As Boolean, ByVal ScopeName As String) As DataTable
        ' Flag is passed as a parameter here, unlike the shop and car loaders, which build their
        ' filters into the text.
        Dim comm As String = "select * from DepartmentHouse  where Flag=@Flag "
        ' @Scope is bound in both cases below but only referenced when IsScoped adds this prefix
        ' condition.
        If IsScoped Then comm &= " AND Department Like @Scope + '%'"
        comm = comm & " order by Department DESC"
        Return GetDatatableWithParameters(comm, "@Flag", Flag, "@Scope", ScopeName)
    End Function

#End Region

#Region "终端机权限"

    ''' <summary>
    ''' Same insert-then-fix-Did batch as AddCarDepartment, aimed at DepartmentTerminal; returns the
    ''' new ID as text.
    ''' </summary>
    Public Function AddTerminalDepartment(ByVal En As CommonDepartment) As String Implements Solledex.iDBStore.AddTerminalDepartment
        Dim cmt As String
        cmt = "insert into DepartmentTerminal(Department,DType,Did) values(N'" & Replace(En.Department, "'", "''") & "'," & En.DType & ",N'" & Replace(En.Department, "'", "''") & Now.ToString & "')" & _
            " declare @ID numeric select @ID=SCOPE_IDENTITY()  Update DepartmentTerminal set Did=@ID where ID=@ID select @ID"
        cmt = DBCommon.ExecuteScalar(cmt)
        WriteLog("新增控制器节点", En.Department)
        Return cmt
    End Function
    Public Sub DeleteTerminalDepartment(ByVal En As CommonDepartment) Implements Solledex.iDBStore.DeleteTerminalDepartment
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction, para As DbParameter
        comm = conn.CreateCommand
        comm.Transaction = tran
        para = comm.CreateParameter
        para.ParameterName = "@Dep"
        para.Value = En.Department
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        Try
            Dim commtext As String
            ' Both deletes run as a single batch on one command inside the transaction; Terminal
            ' rows go first because their subquery reads Did from the DepartmentTerminal rows
            ' deleted next.
            commtext = "delete from Terminal where Department In(select Did from DepartmentTerminal where (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')) " & _
                "delete from DepartmentTerminal where  (Department=@Dep OR LEFT(Department,LEN(@Dep)+1)=@Dep + '\')"
            comm.CommandText = commtext
            comm.ExecuteNonQuery()
            tran.Commit()
            WriteLog("删除终端机节点", En.Department)
        Catch ex As Exception
            tran.Rollback()
            Throw
        Finally
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub
    Public Function LoadTerminalDepartment() As DataTable Implements Solledex.iDBStore.LoadTerminalDepartment
        Dim commtext As String
        ' Builds a single tree table from three levels joined by UNION ALL: tree nodes as stored,
        ' terminals with DType 2 and a path of node path plus "\" plus TerminalName, and doors
        ' with DType 3 one level further down.
        commtext = "select ID, Department,DType,Did from DepartmentTerminal  " & _
            "union all select TerminalID AS ID, (DepartmentTerminal.Department + '\' + TerminalName) as Department,2 as DType,TerminalID as Did from Terminal left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department "
        If Para.LogonUser.IsTerminalEnabled = True Then
            ' The WHERE clause attaches only to the terminal SELECT; the node rows before it and
            ' the door rows after it are not filtered.
            commtext = commtext & " where 1=1 " & _Ter_FindStr
        End If
        ' The inner join with Door leaves out terminals that have no doors; the final ORDER BY
        ' sorts the whole union, so doors, terminals and nodes interleave by full path in
        ' descending order, with children before parents.
        commtext = commtext & " union all select DoorID AS ID, (DepartmentTerminal.Department + '\' + TerminalName + '\'  + DoorName) as Department,3 as DType,DoorID as Did from Terminal inner join Door On Terminal.TerminalID=Door.TerminalID   left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department order by Department DESC"
        Return DBCommon.GetDatatable(commtext)

    End Function
    ''' <summary>
    ''' Same three-level tree as LoadTerminalDepartment, except that only the door rows are narrowed
    ''' by door type.
    ''' </summary>
    Public Function LoadTerminalDepartmentByDoorType(ByVal DoorT As Para.TypeOfDoor) As DataTable Implements Solledex.iDBStore.LoadTerminalDepartmentByDoorType
        Dim commtext As String
        commtext = "select ID, Department,DType,Did from DepartmentTerminal  " & _
            "union all select TerminalID AS ID, (DepartmentTerminal.Department + '\' + TerminalName) as Department,2 as DType,TerminalID as Did from Terminal left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department "
        If Para.LogonUser.IsTerminalEnabled = True Then
            commtext = commtext & " where 1=1 " & _Ter_FindStr
        End If
        ' DoorT is concatenated as its numeric enum value into the door SELECT's WHERE clause.
        commtext = commtext & " union all select DoorID AS ID, (DepartmentTerminal.Department + '\' + TerminalName + '\'  + DoorName) as Department,3 as DType,DoorID as Did from Terminal inner join Door On Terminal.TerminalID=Door.TerminalID   left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department where Door.DoorType=" & DoorT & "order by Department DESC"
        Return DBCommon.GetDatatable(commtext)
    End Function
    ''' <summary>
    ''' Renames a terminal tree node and all descendant node paths; terminal and door paths follow
    ''' automatically because LoadTerminalDepartment builds them from the node path at query time.
    ''' </summary>
    Public Sub UpdateTerminalDepartment(ByVal En As CommonDepartment, ByVal OldDep As String) Implements Solledex.iDBStore.UpdateTerminalDepartment
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction, para As DbParameter
        comm = conn.CreateCommand
        comm.Transaction = tran
        para = comm.CreateParameter
        para.ParameterName = "@OldDep"
        para.Value = OldDep
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        para = comm.CreateParameter
        para.ParameterName = "@NewDep"
        para.Value = En.Department
        para.DbType = DbType.String
        comm.Parameters.Add(para)
        Try
            comm.CommandText = "update DepartmentTerminal set Department=@NewDep + SUBSTRING([Department],LEN(@OldDep)+1,LEN([Department]))   where (Department=@OldDep OR LEFT(Department,LEN(@OldDep)+1)=@OldDep + '\')"
            comm.ExecuteNonQuery()
            tran.Commit()
            WriteLog("修改终端机节点名称", "原:" & OldDep & ",新:" & En.Department)
        Catch ex As Exception
            tran.Rollback()
            Throw
        Finally
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub
#End Region

#Region "House相关数据存储实现"
    ''' <summary>
    ''' Inserts one House row with all 21 values bound by CreateHousePara; the connection is closed
    ''' even when the insert fails.
    ''' </summary>
    Public Sub AddHouse(ByVal En As House) Implements Solledex.iDBStore.AddHouse
        Dim commtext As String
        commtext = "insert into House(HNo,Department,DepType,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,Note,FamilyPhone,Email,FullName,ShortName,Products,WorkTimeBegin,WorkTimeEnd,BossName,BossPhone) values (@HNo,@Department,@DepType,@HSize,@OwnerName,@OwnerPhone,@HStyle,@HJFDate,@HLife,@HFeeRatio,@HRentState,@Note,@FamilyPhone,@Email,@FullName,@ShortName,@Products,@WorkTimeBegin,@WorkTimeEnd,@BossName,@BossPhone)"
        Dim conn As DbConnection, comm As DbCommand
        conn = DBFactory.CreateConnection
        conn.Open()
        Try
            comm = conn.CreateCommand
            ' CreateHousePara must add a parameter for every placeholder in commtext, with
            ' matching names.
            CreateHousePara(comm, En)
            comm.CommandText = commtext
            comm.ExecuteNonQuery()
            comm.Dispose()
        Finally
            conn.Close()
        End Try
        conn = Nothing
        ' Reached only if the insert did not throw, so failed inserts are never logged.
        WriteLog("新增住宅", En.Department)
    End Sub
    ''' <summary>
    ''' Deletes a single row by numeric ID; Department is used only for the log entry, which is
    ''' written after the commit.
    ''' </summary>
    Public Sub DeleteHouse(ByVal ID As ULong, ByVal Department As String) Implements Solledex.iDBStore.DeleteHouse
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction
        comm = conn.CreateCommand
        comm.Transaction = tran
        Try
            comm.CommandText = "delete from House where ID=" & ID
            comm.ExecuteNonQuery()
            tran.Commit()
            WriteLog("删除住宅", Department)
        Catch ex As Exception
            tran.Rollback()
            Throw
        Finally
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Shared paging query for houses (DepType 0) and shops (DepType 1): returns one page and sets
    ''' TotalCount to the number of matching rows. FindStr is appended as is, so it must be empty or
    ''' begin with " AND".
    ''' </summary>
    Public Function LoadHousePageExetutor(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal DepType As Integer) As DataTable
        Dim CurCn As DbConnection, sqlStr As String, DA As DataAdapter, ds As New DataSet, CMT As DbCommand
        CurCn = DBFactory.CreateConnection
        ' TOP PageSize limits each result to one page; House.Department is returned as Did
        ' alongside the readable path from DepartmentHouse.
        sqlStr = "SELECT TOP " & PageSize & " House.ID,HNo,DepartmentHouse.Department,House.Department as Did,DepType,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,House.Note,FamilyPhone,Email,FullName,ShortName,Products,WorkTimeBegin,WorkTimeEnd,BossName,BossPhone,Fee.Note as FName,"
        sqlStr = sqlStr & " (case HRentState when 0 then '自住' when 1 then '出租' else '' end) as HRentStateString, "
        ' Fee owed is size times rate times months since the latest paid expiry, or since HJFDate
        ' if none: HSize 80, FValue 1.5 and 3 month boundaries crossed give 80 * 1.5 * 3 = 360.
        sqlStr = sqlStr & " df.endDate,House.HSize *(Fee.FValue)*(DATEDIFF(MONTH,isnull(df.endDate,House.HJFDate),GETDATE())) feeMoney, "
        sqlStr = sqlStr & " DATEDIFF(MONTH,isnull(df.endDate,House.HJFDate),GETDATE()) as feeMoneyCC "
        sqlStr = sqlStr & " FROM [House] left join DepartmentHouse ON DepartmentHouse.Did=House.Department "
        ' The rate table depends on the tree: FeeHouse for DepType 0, FeeCompany for DepType 1,
        ' both aliased Fee so the select list stays the same.
        Select Case DepType
            Case 0
                sqlStr = sqlStr & " left join FeeHouse Fee On House.HFeeRatio=Fee.FID"
            Case 1
                sqlStr = sqlStr & " left join FeeCompany Fee On House.HFeeRatio=Fee.FID"
        End Select
        ' df gives each house its latest ExpireDate from DetailFeeOwner; houses with no fee
        ' records get NULL and fall back to HJFDate.
        sqlStr = sqlStr & " left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeOwner group by HouseID) df on [House].ID=df.HouseID"
        ' Keyset paging on House.ID: with PageSize 20 and CurrentPage 3, the inner query takes the
        ' first 40 matching IDs, and the page is the next 20 rows with an ID above the largest of
        ' them.
        Select Case CurrentPage
            Case 0, 1
                sqlStr = sqlStr & " WHERE DepType=" & DepType & FindStr & " ORDER BY House.ID ASC"
            Case Else
                ' FindStr appears twice: in the inner subquery, whose FROM has House only, and in
                ' the outer query with all the joins, so its conditions must hold in both
                ' contexts.
                sqlStr = sqlStr & " WHERE DepType=" & DepType & " AND House.ID>(SELECT MAX(ID) FROM  (SELECT TOP " & ((CurrentPage - 1) * PageSize) & " ID FROM House WHERE DepType=" & DepType & FindStr & " ORDER BY ID ASC) as T) " & FindStr & " ORDER BY House.ID ASC"
        End Select
        CMT = CurCn.CreateCommand
        ' The count also joins df, so FindStr may refer to House and endDate columns here,
        ' matching the filter used for the page.
        CMT.CommandText = "SELECT COUNT(*) From House left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeOwner group by HouseID) df on House.ID=df.HouseID where DepType=" & DepType & FindStr
        CurCn.Open()
        Try
            ' The count runs first on the connection opened just above; the adapter then fills the
            ' page on the same connection.
            TotalCount = CMT.ExecuteScalar
            DA = DBFactory.CreateDataAdapter(sqlStr, CurCn)
            DA.Fill(ds)
            DA = Nothing : sqlStr = Nothing
        Finally
            ' Closes the connection only if it is still open, then disposes it, whether or not the
            ' count or fill failed.
            If CurCn.State <> ConnectionState.Closed Then CurCn.Close()
            CurCn.Dispose()
        End Try
        CurCn = Nothing
        ' The adapter filled the single SELECT into a new DataSet, so its first table is the page.
        Return ds.Tables(0)
    End Function
    Public Function LoadHousePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements Solledex.iDBStore.LoadHousePage
        ' FindStr is passed through PatchHouseFindstr with the table name "House" before reaching
        ' the shared executor with DepType 0.
        PatchHouseFindstr(FindStr, "House")
        Return LoadHousePageExetutor(CurrentPage, PageSize, FindStr, TotalCount, 0)
    End Function
    Public Function LoadCompanyPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements Solledex.iDBStore.LoadCompanyPage
        ' Same path as LoadHousePage but via PatchCompanyFindstr and DepType 1, which selects the
        ' FeeCompany rate table.
        PatchCompanyFindstr(FindStr, "House")
        'FindStr为过滤条件
        Return LoadHousePageExetutor(CurrentPage, PageSize, FindStr, TotalCount, 1)
    End Function

    ''' <summary>
    ''' Rows are matched by Department, not by ID, so every House row with that Department value
    ''' receives the same values; HNo, DepType and Department are bound by CreateHousePara but not
    ''' changed.
    ''' </summary>
    Public Sub UpdateHouse(ByVal En As House) Implements Solledex.iDBStore.UpdateHouse
        Dim commtext As String
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Try
            comm = conn.CreateCommand
            CreateHousePara(comm, En)
            commtext = "update House set  HSize=@HSize,OwnerName=@OwnerName,OwnerPhone=@OwnerPhone,HStyle=@HStyle,HJFDate=@HJFDate,HLife=@HLife,HFeeRatio=@HFeeRatio,HRentState=@HRentState,Note=@Note,FamilyPhone=@FamilyPhone,Email=@Email, FullName=@FullName,ShortName=@ShortName,Products=@Products,WorkTimeBegin=@WorkTimeBegin,WorkTimeEnd=@WorkTimeEnd,BossName=@BossName,BossPhone=@BossPhone   where Department=@Department"
            comm.CommandText = commtext
            comm.ExecuteNonQuery()
            comm.Dispose()
        Finally
            conn.Close()
        End Try
        conn = Nothing
        WriteLog("修改住宅", En.Department)
    End Sub

    ''' <summary>
    ''' Adds one typed parameter per House field; the names are the placeholders used in the INSERT
    ''' and UPDATE statements, and both statements share this single list.
    ''' </summary>
    Private Sub CreateHousePara(ByRef cmd As DbCommand, ByVal En As House)
        Dim para As DbParameter
        para = cmd.CreateParameter
        para.ParameterName = "@HNo"
        para.Value = En.HouseNo
        para.DbType = DbType.String
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Department"
        para.Value = En.Department
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.Int32
        para.ParameterName = "@DepType"
        para.Value = CInt(En.DepType)
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.Double
        para.ParameterName = "@HSize"
        para.Value = En.HouseSize
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@OwnerName"
        para.Value = En.OwnerName
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@OwnerPhone"
        para.Value = En.OwnerPhone
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@HStyle"
        para.Value = En.HouseStyle
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.Date
        para.ParameterName = "@HJFDate"
        ' In Visual Basic a Date equals Nothing when it holds the default value, so an unset date
        ' is stored as NULL rather than as year 1.
        If En.JFDate = Nothing Then
            para.Value = DBNull.Value
        Else
            para.Value = En.JFDate
        End If
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@HLife"
        para.Value = En.HouseLife
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.Int32
        para.ParameterName = "@HFeeRatio"
        para.Value = En.FeeRatio
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.Int32
        para.ParameterName = "@HRentState"
        para.Value = En.RentState
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Note"
        para.Value = En.Note
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@FamilyPhone"
        para.Value = En.FamilyPhone
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Email"
        para.Value = En.Email
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@FullName"
        para.Value = En.FullName
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@ShortName"
        para.Value = En.ShortName
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Products"
        para.Value = En.Products
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.Date
        para.ParameterName = "@WorkTimeBegin"
        ' Same default-date-to-NULL rule for the working-hours start; the end time below is
        ' handled identically.
        If En.WorkTimeBegin = Nothing Then
            para.Value = DBNull.Value
        Else
            para.Value = En.WorkTimeBegin
        End If
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.Date
        para.ParameterName = "@WorkTimeEnd"
        If En.WorkTimeEnd = Nothing Then
            para.Value = DBNull.Value
        Else
            para.Value = En.WorkTimeEnd
        End If
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@BossName"
        para.Value = En.BossName
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@BossPhone"
        para.Value = En.BossPhone
        cmd.Parameters.Add(para)

    End Sub

#End Region

#Region "停车场相关操作"
    ''' <summary>
    ''' Inserts one CarPlace row with parameters supplied by CreateCarPlacePara; the log is written
    ''' only if the insert did not throw.
    ''' </summary>
    Public Sub AddCarPlace(ByVal En As CarPlace) Implements Solledex.iDBStore.AddCarPlace
        Dim commtext As String
        commtext = "insert into CarPlace(PlaceNo,Department,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,Note,CarNo,CarStyle,CarColor,CarUserName,CarUserPhone,CarUserEmail,CardNo,CardState,CardExpireDate) values (@PlaceNo,@Department,@HSize,@OwnerName,@OwnerPhone,@HStyle,@HJFDate,@HLife,@HFeeRatio,@HRentState,@Note,@CarNo,@CarStyle,@CarColor,@CarUserName,@CarUserPhone,@CarUserEmail,@CardNo,@CardState,@CardExpireDate)"
        Dim conn As DbConnection, comm As DbCommand
        conn = DBFactory.CreateConnection
        conn.Open()
        Try
            comm = conn.CreateCommand
            CreateCarPlacePara(comm, En)
            comm.CommandText = commtext
            comm.ExecuteNonQuery()
            comm.Dispose()
        Finally
            conn.Close()
        End Try
        conn = Nothing
        WriteLog("新增车位", En.Department)
    End Sub
    ''' <summary>
    ''' Pages parking places with the same keyset scheme as LoadHousePageExetutor, pulling car and
    ''' user details from the Persons row whose CarPlaceNo equals PlaceNo. FindStr goes through
    ''' PatchCarPlaceFindstr and is appended as is.
    ''' </summary>
    Public Function LoadCarPlacePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements Solledex.iDBStore.LoadCarPlacePage
        Dim CurCn As DbConnection, sqlStr As String, DA As DataAdapter, ds As New DataSet, CMT As DbCommand
        CurCn = DBFactory.CreateConnection
        PatchCarPlaceFindstr(FindStr, "CarPlace")
        sqlStr = String.Empty
        sqlStr = "SELECT TOP " & PageSize & " CarPlace.ID,PlaceNo,DepartmentCar.Department,CarPlace.Department as Did,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,CarPlace.Note,CarPlace.CarNo,Persons.CarStyle,Persons.CarColor,Persons.UserName as CarUserName,Persons.PersonalPhone as CarUserPhone,Persons.Email as CarUserEmail, FeeCar.Note as FName,  " & _
            " (case HRentState when 0 then '自用' when 1 then '出租' else '' end) as HRentStateString, " & _
            "(case Persons.CarStyle when 0 then '小型车' when 1 then '中型车' when 2 then '大型车' when 3 then '电动车' when 4 then '摩托车' else '' end) as CarStyleString "
        ' Monthly fee is FValue divided by the months in one charging unit (0, 1 or 2 give 1, 3 or
        ' 12) and by FCountNumber: FValue 300, unit 1 and FCountNumber 1 give 100 a month, so 2
        ' months owed make 200.
        sqlStr = sqlStr & ",df.endDate,(FeeCar.FValue/case FeeCar.FCountUnit when 0 then 1 when 1 then 3 when 2 then 12 else 0 end/FeeCar.FCountNumber) * DATEDIFF(MONTH,isnull(df.endDate,CarPlace.HJFDate),GETDATE()) AS feeMoney "
        sqlStr = sqlStr & ",DATEDIFF(MONTH,isnull(df.endDate,CarPlace.HJFDate),GETDATE()) as feeMoneyCC"
        sqlStr = sqlStr & " FROM [CarPlace] LEFT JOIN FeeCar ON CarPlace.HFeeRatio=FeeCar.FID " & _
            " left join DepartmentCar ON DepartmentCar.Did=CarPlace.Department  left join Persons ON Persons.CarPlaceNo=CarPlace.PlaceNo "
        ' Payment history is keyed by the person: df.HouseID is matched against Persons.id, so the
        ' expiry date used belongs to the person holding the place.
        sqlStr = sqlStr & " left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeStaticCar group by HouseID) df on df.HouseID=Persons.id and Persons.CarPlaceNo=CarPlace.PlaceNo"
        ' As in the house pager, page 0 or 1 takes the first PageSize IDs, and later pages start
        ' after the largest ID among the first (CurrentPage - 1) * PageSize matches.
        Select Case CurrentPage
            Case 0, 1
                sqlStr = sqlStr & " WHERE  1=1 " & FindStr & " ORDER BY CarPlace.ID ASC"
            Case Else
                sqlStr = sqlStr & " WHERE 1=1 AND CarPlace.ID>(SELECT MAX(ID) FROM  (SELECT TOP " & ((CurrentPage - 1) * PageSize) & " ID FROM CarPlace WHERE 1=1 " & FindStr & " ORDER BY ID ASC) as T) " & FindStr & " ORDER BY CarPlace.ID ASC"
        End Select
        CMT = CurCn.CreateCommand
        ' The count joins only Persons and df, not FeeCar or DepartmentCar, so FindStr must use
        ' only columns from CarPlace, Persons or df to work in both queries.
        CMT.CommandText = "SELECT COUNT(*) From CarPlace left join Persons ON Persons.CarPlaceNo=CarPlace.PlaceNo " & _
            "left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeStaticCar group by HouseID) df on df.HouseID=Persons.id and Persons.CarPlaceNo=CarPlace.PlaceNo Where 1=1 " & FindStr
        CurCn.Open()
        Try
            TotalCount = CMT.ExecuteScalar
            DA = DBFactory.CreateDataAdapter(sqlStr, CurCn)
            DA.Fill(ds)
            DA = Nothing : sqlStr = Nothing
        Finally
            If CurCn.State <> ConnectionState.Closed Then CurCn.Close()
            CurCn.Dispose()
        End Try
        CurCn = Nothing
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Returns True when at least one CarPlace row already has this PlaceNo; quotes are doubled
    ''' because the number is placed inside an N'...' literal.
    ''' </summary>
    Public Function IsExistCarPlaceNo(ByVal PlaceNo As String) As Boolean Implements Solledex.iDBStore.IsExistCarPlaceNo
        If DBCommon.ExecuteScalar("select count(*) from CarPlace where PlaceNo=N'" & Replace(PlaceNo, "'", "''") & "'") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region


End Class
