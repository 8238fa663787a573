Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Pool

Partial Class MSSQLDB
    Implements iDBStore

#Region " 小区楼宇权限管理 "

    Private Sub CreateParameterOfGroupAccession(ByVal En As DBData.GroupEntity.GroupAccession, ByRef cmd As Common.DbCommand)
        Dim Param As Common.DbParameter

        Param = cmd.CreateParameter()
        Param.ParameterName = "@GroupID"
        Param.Value = En.GroupID
        Param.DbType = DbType.Int32
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.ParameterName = "@DoorID"
        Param.Value = En.DoorID
        Param.DbType = DbType.Int32
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.ParameterName = "@Accessible"
        Param.Value = En.Accessible
        Param.DbType = DbType.Boolean
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.ParameterName = "@TimeZoneID"
        Param.Value = En.TimeZoneID
        Param.DbType = DbType.Int32
        cmd.Parameters.Add(Param)

    End Sub

    ''' <summary>
    ''' Replaces a group's stored floor data inside one transaction. It deletes every FloorAccession
    ''' row for GroupID, then inserts one row holding En.FloorData, so a failed insert leaves the
    ''' old row in place. It returns 1 after commit. Any failure rolls back and rethrows, so a
    ''' caller never receives 0.
    ''' </summary>
    Public Function UpdateFloorAccession(ByVal En As DBData.GroupEntity) As Integer Implements Solledex.iDBStore.UpdateFloorAccession
        Dim x As Integer = 0

        Dim cmd As Common.DbCommand
        Dim DBC As Common.DbConnection = DBFactory.CreateConnection()
        DBC.Open()
        Dim trans As Common.DbTransaction = DBC.BeginTransaction
        Dim Param As Common.DbParameter

        cmd = DBC.CreateCommand()
        cmd.Transaction = trans

        ' Both parameters are attached once and shared by the DELETE and the INSERT below; the
        ' DELETE ignores @FloorData.
        Param = cmd.CreateParameter()
        Param.ParameterName = "@GroupID"
        Param.DbType = DbType.Int32
        Param.Value = En.GroupID
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.ParameterName = "@FloorData"
        Param.DbType = DbType.Binary
        Param.Value = En.FloorData
        cmd.Parameters.Add(Param)


        Try
            ' Deleting first keeps the group at a single row after the insert. Without it each
            ' call would add another row, and the ExecuteScalar in GetFloorAccession would read
            ' whichever one came first.
            cmd.CommandText = "DELETE  FROM [FloorAccession] WHERE GroupID=@GroupID"
            cmd.ExecuteNonQuery()

            cmd.CommandText = "INSERT INTO FloorAccession(GroupID,FloorData) VALUES(@GroupID,@FloorData)"
            cmd.ExecuteNonQuery()

            ' Incremented only after both statements have succeeded.
            x = x + 1

            trans.Commit()
            WriteLog("Update FloorAccession", "Success.GroupID:" & En.GroupID.ToString)
            Exit Try
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            ' Finally runs on the success path and after the rollback, so the transaction and
            ' connection are released before the result is returned or the exception propagates.
            cmd.Transaction = Nothing

            cmd = Nothing
            trans.Dispose()
            DBC.Close()
            DBC.Dispose()
            DBC = Nothing
        End Try

        Return x
    End Function

    ''' <summary>
    ''' Reads the floor data for one group. When the scalar comes back as Nothing, for example
    ''' because the group has no row, a zero-filled 128-byte array is returned so the caller gets a
    ''' buffer rather than Nothing. A stored array is returned at its stored length, without
    ''' padding.
    ''' </summary>
    Public Function GetFloorAccession(ByVal GroupID As Integer) As Byte() Implements Solledex.iDBStore.GetFloorAccession
        Dim x As Object = DBCommon.ExecuteScalar("SELECT FloorData FROM [FloorAccession] WHERE GroupID=" & GroupID)
        Dim y() As Byte = Nothing

        If Not IsNothing(x) Then
            y = CType(x, Byte())
        End If
        If IsNothing(y) Then
            ' ReDim with upper bound 127 creates indices 0 through 127, so a group that was never
            ' saved yields 128 zero bytes.
            ReDim y(128 - 1)
        End If

        Return y
    End Function

    ''' <summary>
    ''' Returns every FloorAccession row, all columns, unfiltered.
    ''' </summary>
    Public Function LoadFloorAccession() As DataTable Implements Solledex.iDBStore.LoadFloorAccession
        Return DBCommon.GetDatatable("select * from FloorAccession")
    End Function
#End Region


#Region " 物业缴费 "

    ''' <summary>
    ''' Records one property fee payment in DetailFeeOwner inside a transaction. HouseID is written
    ''' into the SQL text directly, while the other fifteen columns are bound by
    ''' CreateOwnerFeeDetailPara, whose parameter names must match this INSERT. A failure rolls back
    ''' and rethrows.
    ''' </summary>
    Public Sub AddOwnerFee(ByVal En As DBData.DetailFeeOwner) Implements iDBStore.AddOwnerFee
        Dim DBC As Common.DbConnection = DBFactory.CreateConnection()
        DBC.Open()
        Dim trans As Common.DbTransaction = DBC.BeginTransaction
        Dim cmd As Common.DbCommand

        cmd = DBC.CreateCommand
        cmd.Transaction = trans

        Try
            CreateOwnerFeeDetailPara(cmd, En)
            cmd.CommandText = "insert into DetailFeeOwner(HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note,Operator,Flag,DepType)  values(" & En.HouseID & ",@FeeStyle,@FeeID,@FeeValue,@Amount,@AmountLeft,@RawAmount,@BeginDate,@ExpireDate,@DiscountType,@DiscountAmount,@Memo,@Note,@Operator,@Flag,@DepType) "
            cmd.ExecuteNonQuery()

            ' The commit comes before cleanup and logging, so a log entry is written only for a
            ' stored payment.
            trans.Commit()

            cmd.Dispose()
            trans.Dispose()
            DBC.Close()
            DBC = Nothing

            ' Only the Owner and Company department types produce a log entry, each under its own
            ' category. Any other DepType is stored but not logged.
            Select Case En.DepType
                Case Para.TypeOfDepartment.Owner
                    WriteLog("新增住宅物业缴费", En.UserName & "," & En.OwnerDep & "," & En.Amount)

                Case Para.TypeOfDepartment.Company
                    WriteLog("新增商铺物业缴费", En.UserName & "," & En.OwnerDep & "," & En.Amount)
            End Select

        Catch ex As Exception
            trans.Rollback()
            Throw ex
        End Try
    End Sub

    Public Sub DeleteOwnerLatestFee(ByVal HouseID As ULong, ByVal Memo As String) Implements Solledex.iDBStore.DeleteOwnerLatestFee

        Dim Sql As String = "Declare @ID bigint " _
                            & " select top 1 @ID=ID from DetailFeeOwner where HouseID=" & HouseID.ToString & " and Flag=0 Order by AddDate DESC " _
                            & " insert into DetailFeeOwner(HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note,Operator,Flag,DepType,FeeState)   " _
                            & " select top 1 HouseID,FeeStyle,FeeID,FeeValue,-Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note ,Operator,2,DepType,1 from DetailFeeOwner where ID=@ID " _
                            & " update DetailFeeOwner set Flag=1 where ID=@ID "
        ' The whole multi-statement batch is sent in one call, and no explicit transaction wraps
        ' it here.
        DBCommon.ExecuteScalar(Sql)

        WriteLog("撤销物业缴费", Memo)
    End Sub
    ''' <summary>
    ''' Returns the row that DeleteOwnerLatestFee would reverse: the newest Flag=0 fee for the house
    ''' by AddDate, or Nothing when the house has none. Only the listed columns are copied, so
    ''' Operator, DepType, UserName and OwnerDep are not filled from the row.
    ''' </summary>
    Public Function GetLatestOwnerFeeDetail(ByVal HouseID As ULong) As DBData.DetailFeeOwner Implements iDBStore.GetLatestOwnerFeeDetail

        Dim Dt As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeOwner where HouseID=" & HouseID & " and Flag=0 order by AddDate DESC")


        If Dt.Rows.Count > 0 Then

            Dim DR As DataRow = Dt.Rows(0)
            Dim x As New DBData.DetailFeeOwner

            With x
                .ID = DR.Item("ID")
                .HouseID = DR.Item("HouseID")
                .FeeStyle = DR.Item("FeeStyle")
                .FeeID = DR.Item("FeeID")
                .FeeValue = DR.Item("FeeValue")
                .Amount = DR.Item("Amount")
                .AmountLeft = DR.Item("AmountLeft")
                .RawAmount = DR.Item("RawAmount")
                .BeginDate = DR.Item("BeginDate")
                .ExpireDate = DR.Item("ExpireDate")
                .Memo = DR.Item("Memo")
                .DiscountType = DR.Item("DiscountType")
                .DiscountAmount = DR.Item("DiscountAmount")
                .Note = DR.Item("Note")
                .AddDate = DR.Item("AddDate")
                .Flag = DR.Item("Flag")
            End With
            Return x

        Else
            Return Nothing
        End If
    End Function

#End Region

#Region " 车辆缴费 "


    ''' <summary>
    ''' 新增车辆缴费
    ''' </summary>
    ''' <param name="En"></param>
    ''' <remarks></remarks>
    Public Sub AddStaticCarFee(ByVal En As DBData.DetailFeeOwner) Implements iDBStore.AddStaticCarFee
        ' Follows the same flow as AddOwnerFee, but the row goes to DetailFeeStaticCar. It is
        ' still built from a DetailFeeOwner entity through the shared CreateOwnerFeeDetailPara,
        ' with HouseID again placed in the SQL text. Unlike the owner version, it logs every
        ' successful insert regardless of DepType.
        Dim DBC As Common.DbConnection = DBFactory.CreateConnection()
        DBC.Open()
        Dim trans As Common.DbTransaction = DBC.BeginTransaction
        Dim cmd As Common.DbCommand

        cmd = DBC.CreateCommand
        cmd.Transaction = trans
        Try
            CreateOwnerFeeDetailPara(cmd, En)
            cmd.CommandText = "insert into DetailFeeStaticCar(HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note,Operator,Flag,DepType)  values(" & En.HouseID & ",@FeeStyle,@FeeID,@FeeValue,@Amount,@AmountLeft,@RawAmount,@BeginDate,@ExpireDate,@DiscountType,@DiscountAmount,@Memo,@Note,@Operator,@Flag,@DepType) "
            cmd.ExecuteNonQuery()

            trans.Commit()

            cmd.Dispose()
            trans.Dispose()
            DBC.Close()
            DBC = Nothing

            WriteLog("新增车辆缴费", En.UserName & "," & En.OwnerDep & "," & En.Amount)

        Catch ex As Exception
            trans.Rollback()
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' 删除车辆缴费
    ''' </summary>
    ''' <param name="HouseID"></param>
    ''' <param name="Memo"></param>
    ''' <remarks></remarks>
    Public Sub DeleteStaticCarLatestFee(ByVal HouseID As ULong, ByVal Memo As String) Implements Solledex.iDBStore.DeleteStaticCarLatestFee

        ' Applies the same reversal rules as DeleteOwnerLatestFee, on DetailFeeStaticCar. The
        ' newest Flag=0 row for the house is copied with Amount negated, Flag=2 and FeeState=1,
        ' and the original becomes Flag=1. With no active row nothing changes.
        Dim Sql As String = "Declare @ID bigint " _
                             & " select top 1 @ID=ID from DetailFeeStaticCar where HouseID=" & HouseID.ToString & " and Flag=0 Order by AddDate DESC " _
                             & " insert into DetailFeeStaticCar(HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note,Operator,Flag,DepType,FeeState)   " _
                             & " select top 1 HouseID,FeeStyle,FeeID,FeeValue,-Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note ,Operator,2,DepType,1 from DetailFeeStaticCar where ID=@ID " _
                             & " update DetailFeeStaticCar set Flag=1 where ID=@ID "
        DBCommon.ExecuteScalar(Sql)

        WriteLog("撤销车辆缴费", Memo)
    End Sub


    ''' <summary>
    ''' 获取最新的车辆缴费记录
    ''' </summary>
    ''' <param name="HouseID"></param>
    ''' <remarks></remarks>
    Public Function GetLatestStaticCarFeeDetail(ByVal HouseID As ULong) As DBData.DetailFeeOwner Implements iDBStore.GetLatestStaticCarFeeDetail

        ' Mirrors GetLatestOwnerFeeDetail on DetailFeeStaticCar, returning the row
        ' DeleteStaticCarLatestFee would reverse, or Nothing.
        Dim Dt As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeStaticCar where HouseID=" & HouseID & " and Flag=0 order by AddDate DESC")

        If Dt.Rows.Count > 0 Then

            Dim DR As DataRow = Dt.Rows(0)
            Dim x As New DBData.DetailFeeOwner

            With x
                .ID = DR.Item("ID")
                .HouseID = DR.Item("HouseID")
                .FeeStyle = DR.Item("FeeStyle")
                .FeeID = DR.Item("FeeID")
                .FeeValue = DR.Item("FeeValue")
                .Amount = DR.Item("Amount")
                .AmountLeft = DR.Item("AmountLeft")
                .RawAmount = DR.Item("RawAmount")
                .BeginDate = DR.Item("BeginDate")
                .ExpireDate = DR.Item("ExpireDate")
                .Memo = DR.Item("Memo")
                .DiscountType = DR.Item("DiscountType")
                .DiscountAmount = DR.Item("DiscountAmount")
                .Note = DR.Item("Note")
                .AddDate = DR.Item("AddDate")
                .Flag = DR.Item("Flag")
            End With
            Return x

        Else
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Adds the fifteen parameters shared by the owner and static car fee inserts. HouseID is not
    ''' among them because callers put it in the SQL text. Parameters are appended without clearing,
    ''' so the helper belongs on a fresh command, and every name must match a placeholder in the
    ''' caller's INSERT.
    ''' </summary>
    Private Sub CreateOwnerFeeDetailPara(ByRef cmd As Common.DbCommand, ByVal En As DBData.DetailFeeOwner)
        Dim Param As Common.DbParameter

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Int32
        Param.ParameterName = "@FeeStyle"
        ' FeeStyle is converted with CInt and sent as Int32; the paging queries label the values 1
        ' and 2.
        Param.Value = CInt(En.FeeStyle)
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Int32
        Param.ParameterName = "@FeeID"
        Param.Value = En.FeeID
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Decimal
        Param.ParameterName = "@FeeValue"
        Param.Value = En.FeeValue
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Decimal
        Param.ParameterName = "@Amount"
        Param.Value = En.Amount
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Decimal
        Param.ParameterName = "@AmountLeft"
        Param.Value = En.AmountLeft
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Int32
        Param.ParameterName = "@RawAmount"
        ' RawAmount is sent as Int32, while the money columns around it are sent as Decimal.
        Param.Value = En.RawAmount
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.DateTime
        Param.ParameterName = "@BeginDate"
        Param.Value = En.BeginDate
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.DateTime
        Param.ParameterName = "@ExpireDate"
        Param.Value = En.ExpireDate
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        ' DiscountType is converted with CInt but sent as Int16, so its value must fit in
        ' -32768..32767. The paging queries label the values 0, 1 and 2.
        Param.DbType = DbType.Int16
        Param.ParameterName = "@DiscountType"
        Param.Value = CInt(En.DiscountType)
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Decimal
        Param.ParameterName = "@DiscountAmount"
        Param.Value = En.DiscountAmount
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.String
        Param.ParameterName = "@Memo"
        Param.Value = En.Memo
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.String
        Param.ParameterName = "@Note"
        Param.Value = En.Note
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.String
        Param.ParameterName = "@Operator"
        ' Operator records the class's current UserName, not a field of En.
        Param.Value = UserName
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Int32
        Param.ParameterName = "@Flag"
        Param.Value = En.Flag
        cmd.Parameters.Add(Param)
        Param = cmd.CreateParameter()
        Param.DbType = DbType.Int32
        Param.ParameterName = "@DepType"
        Param.Value = En.DepType
        cmd.Parameters.Add(Param)

    End Sub


#End Region


#Region "临时车辆缴费"


    ''' <summary>
    ''' 新增临时车辆缴费
    ''' </summary>
    ''' <param name="En"></param>
    ''' <remarks></remarks>
    Public Sub AddTempCarFee(ByVal En As DBData.DetailFeeTempCar) Implements iDBStore.AddTempCarFee
        ' Stores one temporary car payment in DetailFeeTempCar inside a transaction, with seven
        ' values bound by CreateTempCarFeeDetailPara. Flag and FeeState are not written by this
        ' INSERT. A failure rolls back and rethrows.
        Dim DBC As Common.DbConnection = DBFactory.CreateConnection()
        DBC.Open()
        Dim trans As Common.DbTransaction = DBC.BeginTransaction
        Dim cmd As Common.DbCommand

        cmd = DBC.CreateCommand
        cmd.Transaction = trans
        Try
            CreateTempCarFeeDetailPara(cmd, En)
            cmd.CommandText = "insert into DetailFeeTempCar(CardNo,InTime,OutTime,Amount,FeeID,Memo,Operator)  values(@CardNo,@InTime,@OutTime,@Amount,@FeeID,@Memo,@Operator) "
            cmd.ExecuteNonQuery()

            trans.Commit()

            cmd.Dispose()
            trans.Dispose()
            DBC.Close()
            DBC = Nothing

            WriteLog("新增临时车辆缴费", "卡号:" & En.CardNo & ",金额:" & En.Amount)

        Catch ex As Exception
            trans.Rollback()
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' 删除临时车辆缴费
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="CardNo"></param>
    ''' <remarks></remarks>
    Public Sub DeleteTempCarLatestFee(ByVal ID As ULong, ByVal CardNo As String) Implements Solledex.iDBStore.DeleteTempCarLatestFee

        ' Reverses the payment with the given ID rather than searching for the newest one. It
        ' copies that row with Flag=2 and FeeState=1, then sets the original's Flag to 1. Unlike
        ' the owner and static car reversals, the copied Amount keeps its sign. An unknown ID
        ' matches no row, so nothing is inserted or updated. CardNo appears only in the log text.
        Dim Sql As String = "Declare @ID bigint " _
                             & " set @ID=" & ID.ToString _
                             & " insert into DetailFeeTempCar(CardNo,InTime,OutTime,Amount,FeeID,Memo,Operator,Flag,FeeState)   " _
                             & " select top 1 CardNo,InTime,OutTime,Amount,FeeID,Memo,Operator,2,1 from DetailFeeTempCar where ID=@ID " _
                             & " update DetailFeeTempCar set Flag=1 where ID=@ID "
        DBCommon.ExecuteScalar(Sql)

        WriteLog("撤销临时车辆缴费", "卡号:" & CardNo)
    End Sub


    ''' <summary>
    ''' 获取最新的临时车辆缴费记录
    ''' </summary>
    ''' <param name="CardNo"></param>
    ''' <remarks></remarks>
    Public Function GetLatestTempCarFeeDetail(ByVal CardNo As String) As DBData.DetailFeeTempCar Implements iDBStore.GetLatestTempCarFeeDetail

        ' Finds the newest Flag=0 payment for a card by AddDate, or returns Nothing when there is
        ' none. Single quotes in CardNo are doubled, and the literal carries the N prefix so
        ' Unicode card numbers compare as Unicode.
        Dim Dt As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeTempCar where CardNo=N'" & Replace(CardNo, "'", "''") & "' and Flag=0 order by AddDate DESC")

        If Dt.Rows.Count > 0 Then

            Dim DR As DataRow = Dt.Rows(0)
            Dim x As New DBData.DetailFeeTempCar

            With x
                .ID = DR.Item("ID")
                .CardNo = DR.Item("CardNo")
                .FeeID = DR.Item("FeeID")
                .Amount = DR.Item("Amount")
                .InTime = DR.Item("InTime")
                ' DataRow lookup by name falls back to a case-insensitive match, so 'outtime'
                ' finds the OutTime column.
                .OutTime = DR.Item("outtime")
                .Amount = DR.Item("Amount")
                .Memo = DR.Item("Memo")
                .AddDate = DR.Item("AddDate")
            End With
            Return x

        Else
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Adds the seven parameters the temporary car INSERT refers to. As in the owner helper,
    ''' Operator comes from the class's UserName rather than from En.
    ''' </summary>
    Private Sub CreateTempCarFeeDetailPara(ByRef cmd As Common.DbCommand, ByVal En As DBData.DetailFeeTempCar)
        Dim Param As Common.DbParameter

        Param = cmd.CreateParameter()
        Param = cmd.CreateParameter()
        Param.DbType = DbType.String
        Param.ParameterName = "@CardNo"
        Param.Value = En.CardNo
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.DateTime
        Param.ParameterName = "@InTime"
        Param.Value = En.InTime
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.DateTime
        Param.ParameterName = "@OutTime"
        Param.Value = En.OutTime
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Decimal
        Param.ParameterName = "@Amount"
        Param.Value = En.Amount
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.Int32
        Param.ParameterName = "@FeeID"
        Param.Value = En.FeeID
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.String
        Param.ParameterName = "@Memo"
        Param.Value = En.Memo
        cmd.Parameters.Add(Param)

        Param = cmd.CreateParameter()
        Param.DbType = DbType.String
        Param.ParameterName = "@Operator"
        Param.Value = UserName
        cmd.Parameters.Add(Param)

    End Sub


#End Region


#Region " 缴费统计 "

    ''' <summary>
    ''' Returns one page of static car fee rows, newest ID first, and sets TotalCount to the number
    ''' of matching rows. Each row is joined to fee item, person and department names. FindStr is
    ''' raw SQL appended after WHERE 1=1, so it must be empty or start with AND. The count and the
    ''' page-skipping subquery read DetailFeeStaticCar alone, so FindStr may refer only to that
    ''' table's columns (alias Fee).
    ''' </summary>
    Public Function LoadAllCarFeePage(ByVal CurrentPage As Integer, _
                                     ByVal PageSize As Integer, _
                                     ByVal FindStr As String, _
                                     ByRef TotalCount As Integer, _
                                     ByVal Obj As Object) As DataTable Implements iDBStore.LoadAllCarFeePage

        Dim DBC As Common.DbConnection = DBFactory.CreateConnection
        Dim Sql As String = String.Empty

        ' The CASE expressions map FeeStyle 1 and 2, DiscountType 0 to 2, and FeeState 0 and 1 to
        ' display labels; any other code becomes an empty string.
        Sql = "SELECT TOP " & PageSize & "Fee.ID, HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Fee.Note,Fee.Operator,Fee.Flag,Fee.DepType,Fee.AddDate,FeeCar.Note as FName,Persons.UserID,DepartmentHouse.Department, (case FeeStyle when 1 then '固定规则' when 2 then '自由缴费' else '' end) as FeeStyleString,(case DiscountType when 0 then '无'  when 1 then '按月' when 2 then '按金额' else '' end) as DiscountTypeString,   (case FeeState when 0 then '缴费成功' when 1 then '撤销缴费' else '' end) as FeeStateString"
        Sql += " FROM [DetailFeeStaticCar] Fee left join FeeCar ON FeeCar.FID=Fee.FeeID  left join Persons ON Persons.ID=Fee.HouseID  left join DepartmentHouse ON DepartmentHouse.Did=Persons.Department "

        ' Uses keyset paging. Pages 0 and 1 take the newest PageSize rows; page n keeps only IDs
        ' below the smallest of the first (n-1)*PageSize matching IDs. For example, with PageSize
        ' 20, page 3 makes the inner TOP 40, whose MIN is the 40th newest ID, and the outer TOP 20
        ' returns rows 41 to 60. FindStr filters both inside and outside so both sides see the
        ' same set.
        Select Case CurrentPage
            Case 0, 1
                Sql = Sql & " WHERE  1=1 " & FindStr & " ORDER BY Fee.ID DESC"
            Case Else
                Sql = Sql & " WHERE 1=1 AND Fee.ID<(SELECT MIN(ID) FROM  " & _
                    "(SELECT TOP " & (CurrentPage - 1) * PageSize & " ID FROM DetailFeeStaticCar Fee WHERE 1=1 " & FindStr & " ORDER BY ID DESC) as T) " & FindStr & " ORDER BY Fee.ID DESC"
        End Select

        Dim cmd As Common.DbCommand
        cmd = DBC.CreateCommand
        cmd.CommandText = "SELECT COUNT(*) From DetailFeeStaticCar Fee"



        If Not String.IsNullOrEmpty(FindStr) Then
            cmd.CommandText &= " Where 1=1 " & FindStr
        End If

        DBC.Open()

        ' The count runs first on the opened connection. Fill then uses that same open connection
        ' and leaves it open, which is why it is closed explicitly below.
        TotalCount = cmd.ExecuteScalar

        Dim Ds As New DataSet
        Dim Adp As Common.DataAdapter

        Adp = DBFactory.CreateDataAdapter(Sql, DBC)
        Adp.Fill(Ds)
        Adp = Nothing
        Sql = Nothing

        If Not DBC.State = ConnectionState.Closed Then DBC.Close()
        DBC.Dispose()

        DBC = Nothing

        Return Ds.Tables(0)

    End Function

    ''' <summary>
    ''' Uses the same paging and counting scheme as LoadAllCarFeePage, applied to DetailFeeOwner
    ''' joined to FeeHouse, House and the house's department. FindStr must again be empty or begin
    ''' with AND, and refer only to DetailFeeOwner columns.
    ''' </summary>
    Public Function LoadAllOwnerFeePage(ByVal CurrentPage As Integer, _
                                           ByVal PageSize As Integer, _
                                           ByVal FindStr As String, _
                                           ByRef TotalCount As Integer, _
                                           ByVal Obj As Object) As DataTable Implements iDBStore.LoadAllOwnerFeePage

        Dim Ds As New DataSet
        Dim Adp As Common.DataAdapter
        Dim Sql As String = String.Empty
        Dim DBC As Common.DbConnection = DBFactory.CreateConnection


        Sql = "SELECT TOP " & PageSize _
                & " Fee.ID, HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Fee.Note,Operator,Fee.Flag,Fee.DepType,Fee.AddDate,FeeHouse.Note as FName,House.HNo,DepartmentHouse.Department, (case FeeStyle when 1 then '固定规则' when 2 then '自由缴费' else '' end) as FeeStyleString,(case DiscountType when 0 then '无'  when 1 then '按月' when 2 then '按金额' else '' end) as DiscountTypeString,   (case FeeState when 0 then '缴费成功' when 1 then '撤销缴费' else '' end) as FeeStateString"
        Sql &= " FROM [DetailFeeOwner] Fee left join FeeHouse ON FeeHouse.FID=Fee.FeeID  left join House ON House.ID=Fee.HouseID  left join DepartmentHouse ON DepartmentHouse.Did=House.Department "

        ' For example, page 2 with a page size of 50 returns rows whose IDs are below the 50th
        ' newest matching ID.
        Select Case CurrentPage
            Case 0, 1
                Sql &= " WHERE  1=1 " & FindStr & " ORDER BY Fee.ID DESC"
            Case Else
                Sql &= " WHERE 1=1 AND Fee.ID<(SELECT MIN(ID) FROM  " & _
                    "(SELECT TOP " & (CurrentPage - 1) * PageSize & " ID FROM DetailFeeOwner Fee WHERE 1=1 " & FindStr & " ORDER BY ID DESC) as T) " & FindStr & " ORDER BY Fee.ID DESC"

        End Select

        Dim cmd As Common.DbCommand
        cmd = DBC.CreateCommand
        cmd.CommandText = "SELECT COUNT(*) From DetailFeeOwner Fee"

        If Not String.IsNullOrEmpty(FindStr) Then
            cmd.CommandText &= " Where 1=1 " & FindStr
        End If

        DBC.Open()

        TotalCount = cmd.ExecuteScalar

        Adp = DBFactory.CreateDataAdapter(Sql, DBC)
        Adp.Fill(Ds)
        Adp = Nothing
        Sql = Nothing

        If Not DBC.State = ConnectionState.Closed Then DBC.Close()
        DBC.Dispose()
        DBC = Nothing

        Return Ds.Tables(0)

    End Function

    ''' <summary>
    ''' Uses the same paging as the other fee lists, on DetailFeeTempCar alone. With no joins,
    ''' FindStr may use any column of that table on every page, and each row gains only the FeeState
    ''' label.
    ''' </summary>
    Public Function LoadTempCarFeePage(ByVal CurrentPage As Integer, _
                                       ByVal PageSize As Integer, _
                                       ByVal FindStr As String, _
                                       ByRef TotalCount As Integer, _
                                       ByVal Obj As Object) As DataTable Implements iDBStore.LoadTempCarFeePage

        Dim Ds As New DataSet
        Dim Adp As Common.DataAdapter
        Dim Sql As String = String.Empty
        Dim DBC As Common.DbConnection = DBFactory.CreateConnection


        Sql = "SELECT TOP " & PageSize _
                & " *,   (case FeeState when 0 then '缴费成功' when 1 then '撤销缴费' else '' end) as FeeStateString"
        Sql &= " FROM [DetailFeeTempCar] "

        Select Case CurrentPage
            Case 0, 1
                Sql &= " WHERE  1=1 " & FindStr & " ORDER BY DetailFeeTempCar.ID DESC"
            Case Else
                Sql &= " WHERE 1=1 AND DetailFeeTempCar.ID<(SELECT MIN(ID) FROM  " & _
                    "(SELECT TOP " & (CurrentPage - 1) * PageSize & " ID FROM DetailFeeTempCar WHERE 1=1 " & FindStr & " ORDER BY ID DESC) as T) " & FindStr & " ORDER BY DetailFeeTempCar.ID DESC"

        End Select

        Dim cmd As Common.DbCommand
        cmd = DBC.CreateCommand
        cmd.CommandText = "SELECT COUNT(*) From DetailFeeTempCar"

        If Not String.IsNullOrEmpty(FindStr) Then
            cmd.CommandText &= " Where 1=1 " & FindStr
        End If

        DBC.Open()

        TotalCount = cmd.ExecuteScalar

        Adp = DBFactory.CreateDataAdapter(Sql, DBC)
        Adp.Fill(Ds)
        Adp = Nothing
        Sql = Nothing

        If Not DBC.State = ConnectionState.Closed Then DBC.Close()
        DBC.Dispose()
        DBC = Nothing

        Return Ds.Tables(0)
    End Function
#End Region


End Class
