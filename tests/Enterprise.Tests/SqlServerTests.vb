Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' The SQL Server stand-in as the program's own SqlClient (Mono's) reaches it.
''' </summary>
<Collection("SqlServer")>
Public Class SqlServerTests
    ''' <summary>
    ''' The fixture that xUnit shares across the "SqlServer" collection. The same running server
    ''' serves every test here, so each test makes its own database under a different name.
    ''' </summary>
    Private ReadOnly Server As SqlServerFixture

    ''' <summary>
    ''' xUnit passes the single collection fixture instance into each test class instance it
    ''' creates. Tests therefore reach one server through its port and connection strings.
    ''' </summary>
    Public Sub New(ByVal Server As SqlServerFixture)
        Me.Server = Server
    End Sub

    ' A new database made as frm_DatabaseConnection makes it (CREATE DATABASE on master), opened, with the tables
    ' named created by T-SQL DDL as SQL Server takes it.
    Private Function Open(ByVal Name As String, ByVal ParamArray Tables() As String) As SqlConnection
        ' CREATE DATABASE runs on a connection to master, which closes before the new catalog is
        ' opened. Because the server outlives each test, a Name already used in this run would
        ' make the CREATE throw, as the DDL test shows.
        Using m As New SqlConnection(Server.ConnectionString())
            m.Open()
            Exec(m, "CREATE DATABASE [" & Name & "]")
        End Using
        ' The caller owns the returned open connection; every test disposes it with Using. Each
        ' table name is looked up in Ddl, so a name that is not a key throws KeyNotFoundException
        ' before any DDL runs.
        Dim c As New SqlConnection(Server.ConnectionString(Name))
        c.Open()
        For Each t In Tables
            Exec(c, Ddl(t))
        Next
        Return c
    End Function

    ''' <summary>
    ''' CREATE TABLE text keyed by table name. It mixes the bracketed [dbo].[...] form with the
    ''' plain form. Several columns carry DEFAULT 0 or DEFAULT getdate(), and the tests rely on
    ''' these defaults when an insert leaves such columns out.
    ''' </summary>
    Private Shared ReadOnly Ddl As New Dictionary(Of String, String) From {
        {"DepartmentHouse", "CREATE TABLE [dbo].[DepartmentHouse]([ID] [int] IDENTITY(1,1) NOT NULL, [Department] [nvarchar](255) NULL, [DType] [int] NULL, " &
            "[Did] [nvarchar](50) NULL, [Flag] [int] NULL, CONSTRAINT [PK_DepartmentHouse] PRIMARY KEY CLUSTERED ([ID] ASC)) ON [PRIMARY]"},
        {"DepartmentCar", "CREATE TABLE DepartmentCar (ID numeric(18,0) IDENTITY(1,1) NOT NULL, Department nvarchar(255), DType int, Did nvarchar(50))"},
        {"DepartmentTerminal", "CREATE TABLE DepartmentTerminal (ID int IDENTITY(1,1) NOT NULL, Department nvarchar(255), DType int, Did nvarchar(50))"},
        {"Terminal", "CREATE TABLE Terminal (TerminalID int NOT NULL, TerminalName nvarchar(50), Department nvarchar(50), Note nvarchar(200))"},
        {"Door", "CREATE TABLE Door (DoorID int NOT NULL, DoorName nvarchar(50), TerminalID int, DoorType int)"},
        {"House", "CREATE TABLE House (ID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, HNo nvarchar(50), Department nvarchar(50), DepType int, HJFDate datetime NULL)"},
        {"DetailFeeOwner", "CREATE TABLE DetailFeeOwner (ID bigint IDENTITY(1,1) NOT NULL, HouseID bigint, FeeStyle int, FeeID int, FeeValue decimal(18,2), " &
            "Amount money, AmountLeft money, RawAmount int, BeginDate datetime, ExpireDate datetime, DiscountType smallint, DiscountAmount money, Memo nvarchar(200), " &
            "Note nvarchar(200), Operator nvarchar(50), Flag int DEFAULT 0, DepType int, FeeState int DEFAULT 0, AddDate datetime DEFAULT (getdate()))"},
        {"DetailFeeStaticCar", "CREATE TABLE DetailFeeStaticCar (ID bigint IDENTITY(1,1) NOT NULL, HouseID bigint, ExpireDate datetime, Flag int DEFAULT 0)"},
        {"SMSLog", "CREATE TABLE SMSLog (ID bigint IDENTITY(1,1) NOT NULL, PersonID bigint, IsSuccess bit, DepType int, LogType int, AddDate datetime DEFAULT getdate())"},
        {"DetailFeeTempCar", "CREATE TABLE DetailFeeTempCar (ID bigint IDENTITY(1,1) NOT NULL, CardNo nvarchar(50), InTime datetime, OutTime datetime, Amount money, " &
            "FeeID int, Memo nvarchar(200), Operator nvarchar(50), Flag int DEFAULT 0, FeeState int DEFAULT 0, AddDate datetime DEFAULT (getdate()))"},
        {"sysPara", "CREATE TABLE sysPara (Flag int, Data image NULL)"},
        {"Users", "CREATE TABLE Users (UserName nvarchar(50), Password nvarchar(100), RoleID int)"},
        {"FeeCar", "CREATE TABLE FeeCar (FID int, FValue decimal(18,2), FCountUnit int, FCountNumber int)"},
        {"Devices", "CREATE TABLE Devices (ID int IDENTITY(1,1) NOT NULL, Department int, DeviceNO nvarchar(50), DeviceName nvarchar(50), DeviceMoney decimal(18,2), " &
            "DeviceStyle nvarchar(50), DevicePos nvarchar(50), DeviceCount int, DeviceFactory nvarchar(50), DeviceFactoryLinker nvarchar(50), DeviceMan nvarchar(50), " &
            "DeviceManTel nvarchar(50), DeviceClean nvarchar(50), DeviceCleanLinker nvarchar(50), DeviceCleanTel nvarchar(50), DeviceCleanDay int, DeviceText nvarchar(200), " &
            "DeviceSms int, adddate datetime, Operator nvarchar(50))"},
        {"DevicesWB", "CREATE TABLE DevicesWB (ID int IDENTITY(1,1) NOT NULL, DeviceID int, DeviceDate datetime, DeviceAddr nvarchar(50), DeviceBaoyang nvarchar(50), " &
            "DeviceResult nvarchar(50), DeviceBug nvarchar(50), DeviceProject nvarchar(50), DeviceFactory nvarchar(50), DeviceText nvarchar(200), adddate datetime, Operator nvarchar(50))"},
        {"DetailFeeOwnerWater", "CREATE TABLE DetailFeeOwnerWater (id int IDENTITY(1,1) NOT NULL, HouseID bigint, scchaobiaoDate datetime NULL, scFeeValue float, " &
            "chaobiaoDate datetime, FeeValue float, FeeWaterValue float, Amount decimal(18,2), AmountTotal decimal(18,2), AddDate datetime, Flag int, Operator nvarchar(50))"}}

    ' A command as the program's code sends it: a batch, or with name/value pairs an sp_executesql call.
    Private Shared Function Command(ByVal c As SqlConnection, ByVal Sql As String, ByVal NameValues() As Object) As SqlCommand
        ' NameValues is read in pairs: a name at each even index and its value at the next odd
        ' one. An odd count would fail at NameValues(i + 1). With no pairs the text goes as a
        ' plain batch; with pairs, AddWithValue infers each type from the .NET value.
        Dim cmd As New SqlCommand(Sql, c)
        For i = 0 To NameValues.Length - 1 Step 2
            cmd.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Returns the rows affected that SqlClient reports for the whole batch. In the IF test this is
    ''' 1, whichever branch runs, because the SELECT COUNT inside the condition adds nothing.
    ''' </summary>
    Private Shared Function Exec(ByVal c As SqlConnection, ByVal Sql As String, ByVal ParamArray NameValues() As Object) As Integer
        Using cmd = Command(c, Sql, NameValues)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row. When the batch produces no result set it returns
    ''' Nothing, which the Top test asserts.
    ''' </summary>
    Private Shared Function Scalar(ByVal c As SqlConnection, ByVal Sql As String, ByVal ParamArray NameValues() As Object) As Object
        Using cmd = Command(c, Sql, NameValues)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Fill runs on the connection the caller has already opened. Column types in the result come
    ''' from the server's metadata, which the type test checks.
    ''' </summary>
    Private Shared Function Table(ByVal c As SqlConnection, ByVal Sql As String, ByVal ParamArray NameValues() As Object) As DataTable
        Dim t As New DataTable
        Using da As New SqlDataAdapter(Command(c, Sql, NameValues))
            da.Fill(t)
        End Using
        Return t
    End Function

    ''' <summary>
    ''' Values come back in row order, and DBNull is kept as is rather than mapped to Nothing.
    ''' </summary>
    Private Shared Function Column(ByVal t As DataTable, ByVal Name As String) As Object()
        Return t.Rows.Cast(Of DataRow).Select(Function(r) r(Name)).ToArray()
    End Function

    <Fact>
    Public Sub TypedParametersInATransaction_ReadBackThroughDataAdapter_RollbackAndErrors()
        Using c = Open("Types")
            Exec(c, "CREATE TABLE Photo (ID bigint IDENTITY(1,1) NOT NULL, Name nvarchar(50), Code varchar(20), Tiny tinyint, Small smallint, " &
                    "Num int, Big bigint, Amount decimal(18,2), Fee money, HSize float, Ratio real, Valid bit, AddDate datetime, Photo image)")
            ' A 20 × 1024 byte image filled from Random seed 1, so the content is the same on
            ' every run.
            Dim Image(20 * 1024 - 1) As Byte
            Call New Random(1).NextBytes(Image)
            ' Values lines up index for index with Types and Names, 13 entries each. 1L << 40 is
            ' 1099511627776, which is beyond Int32, so Big has to travel as a true bigint.
            Dim Values As Object() = {"张三", "ABC", CByte(200), 7S, -5, 1L << 40, 12.345D, -3.5D, 1.25, 2.5F, True, New DateTime(2024, 1, 5, 10, 20, 30), Image}
            Dim Types As DbType() = {DbType.String, DbType.AnsiString, DbType.Byte, DbType.Int16, DbType.Int32, DbType.Int64, DbType.Decimal,
                                     DbType.Currency, DbType.Double, DbType.Single, DbType.Boolean, DbType.DateTime, DbType.Binary}
            Dim Names = "Name,Code,Tiny,Small,Num,Big,Amount,Fee,HSize,Ratio,Valid,AddDate,Photo".Split(","c)
            Dim Tr = c.BeginTransaction()
            ' For the first names the text reads "insert into Photo(Name,Code,...)
            ' values(@Name,@Code,...)". Each parameter gets an explicit DbType instead of
            ' AddWithValue inference.
            Using cmd As New SqlCommand("insert into Photo(" & String.Join(",", Names) & ") values(@" & String.Join(",@", Names) & ")", c, Tr)
                For i = 0 To Names.Length - 1
                    cmd.Parameters.Add(New SqlParameter With {.ParameterName = "@" & Names(i), .DbType = Types(i), .Value = Values(i)})
                Next
                Assert.Equal(1, cmd.ExecuteNonQuery())
                ' The same command runs again with every value set to DBNull and the DbTypes kept.
                ' This gives row ID 2, whose columns other than ID are all null.
                For Each p As SqlParameter In cmd.Parameters
                    p.Value = DBNull.Value
                Next
                Assert.Equal(1, cmd.ExecuteNonQuery())
            End Using
            ' The first transaction commits both rows. The second transaction's insert is rolled
            ' back, so only two rows remain afterwards.
            Tr.Commit()
            Tr = c.BeginTransaction()
            Using cmd As New SqlCommand("insert into Photo(Name) values(N'撤销')", c, Tr)
                cmd.ExecuteNonQuery()
            End Using
            Tr.Rollback()

            ' select * puts the identity column ID first, so the expected type list starts with
            ' Long. money maps to Decimal, float to Double, real to Single and image to Byte().
            Dim t = Table(c, "select * from Photo order by ID")
            Assert.Equal({GetType(Long), GetType(String), GetType(String), GetType(Byte), GetType(Short), GetType(Integer), GetType(Long), GetType(Decimal),
                          GetType(Decimal), GetType(Double), GetType(Single), GetType(Boolean), GetType(DateTime), GetType(Byte())},
                         t.Columns.Cast(Of DataColumn).Select(Function(col) col.DataType))
            ' 12.345 stored into decimal(18,2) comes back as 12.35. The expected value is adjusted
            ' before the row is compared.
            Values(6) = 12.35D                                   ' decimal(18,2) rounds as SQL Server does
            ' The expected first row is ID 1 followed by the 13 values in column order.
            Assert.Equal(New Object() {1L}.Concat(Values), t.Rows(0).ItemArray)
            Assert.Equal(2L, t.Rows(1)("ID"))
            Assert.All(t.Rows(1).ItemArray.Skip(1), Sub(v) Assert.Equal(DBNull.Value, v))
            Assert.Equal(2, t.Rows.Count)

            ' A misspelled column raises SqlException whose message names it. The later count
            ' shows the connection still works and that the failed insert added no row.
            Dim ex = Assert.Throws(Of SqlException)(Sub() Exec(c, "insert into Photo(Nam) values(1)"))
            Assert.Contains("Nam", ex.Message)
            Assert.Equal(2, Scalar(c, "select count(*) from Photo"))
        End Using
    End Sub

    ' MSSQLDB.OwnerAndTerminal.vb AddTerminal; MSSQLDB.vb LoadTerminalDepartmentByDoorType with DoorT 1 ("DoorType=1order by");
    ' MSSQLDB.vb UpdateCompanyDepartment and DeleteCompanyDepartment (Replace, like @OldDep + '%').
    <Fact>
    Public Sub NLiterals_BracketedAndDboNames_PlusConcatenation_GluedTokens()
        ' The same Door table is created plainly and written through [dbo].[Door], which checks
        ' that both name forms resolve to one table.
        Using c = Open("Names", "DepartmentHouse", "DepartmentTerminal", "Terminal", "Door")
            ' Did N'1' is the key that Terminal.Department refers to in the join below.
            Exec(c, "insert into DepartmentTerminal(Department,DType,Did) values(N'总部',0,N'1')")
            ' There are two spaces before values, and O''Neil is the doubled-quote escape that
            ' reads back as O'Neil.
            Exec(c, "insert into Terminal(TerminalID,TerminalName,Department,Note)  values(5,N'大门',N'1',N'O''Neil')")
            Exec(c, "insert into [dbo].[Door](DoorID,DoorName,TerminalID,DoorType) values(7,N'东门',5,1)")
            ' The query is three levels joined by union all, with paths built by '+'
            ' concatenation. It also has "DoorType=1order by" with no space. Since each path
            ' extends the one above it, DESC order puts the three-part path first, then two parts,
            ' then one.
            Dim t = Table(c, "select ID, Department,DType,Did from DepartmentTerminal  union all select TerminalID AS ID, (DepartmentTerminal.Department + '\' + TerminalName) as Department,2 as DType,TerminalID as Did from Terminal left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department  union all select DoorID AS ID, (DepartmentTerminal.Department + '\' + TerminalName + '\'  + DoorName) as Department,3 as DType,DoorID as Did from Terminal inner join Door On Terminal.TerminalID=Door.TerminalID   left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department where Door.DoorType=1order by Department DESC")
            Assert.Equal(New Object() {"总部\大门\东门", "总部\大门", "总部"}, Column(t, "Department"))
            Assert.Equal("O'Neil", Scalar(c, "select Note from [Terminal] where TerminalID=5"))

            Exec(c, "insert into DepartmentHouse(Department,DType,Did,Flag) values(N'商铺\一楼',1,N'8',1)")
            ' The LIKE pattern is a parameter concatenated with '%', and Replace swaps the prefix
            ' inside the stored path. One row matches, so 1 is returned.
            Assert.Equal(1, Exec(c, "update DepartmentHouse set Department=Replace([Department],@OldDep,@NewDep)   where Flag=1 and Department like @OldDep + '%'", "@OldDep", "商铺", "@NewDep", "店铺"))
            Assert.Equal("店铺\一楼", Scalar(c, "select Department from dbo.DepartmentHouse"))
            ' A backslash is not an escape character in T-SQL LIKE, so a pattern ending in "\"
            ' plus '%' still matches the renamed row.
            Assert.Equal(1, Exec(c, "delete from DepartmentHouse where Flag=1 and Department like @Dep + '%'", "@Dep", "店铺\"))
        End Using
    End Sub

    ' MSSQLDB.FloorAccessionAndFees.vb DeleteOwnerLatestFee (DECLARE, SELECT TOP 1 @ID=, INSERT ... SELECT TOP 1, UPDATE in one batch),
    ' DeleteTempCarLatestFee (SET @ID=) and the fee pager's second page (TOP n glued to "Fee.ID", TOP in a derived table).
    <Fact>
    Public Sub Top_AndVariablesInBatchesWithoutSeparators()
        Using c = Open("Top", "DetailFeeOwner", "DetailFeeTempCar")
            ' This makes rows 1 to 3 with Amount 100, 200 and 300 and AddDate Jan 1 to 3. i is
            ' pasted into the date text, which only works while i is one digit.
            For i = 1 To 3
                Exec(c, "insert into DetailFeeOwner(HouseID,FeeStyle,Amount,Memo,DepType,AddDate) values(7,1," & i * 100 & ",N'',0,'2024-01-0" & i & "')")
            Next
            ' One batch with no separators. SELECT TOP 1 @ID= picks the latest AddDate (row 3,
            ' amount 300). The INSERT copies row 3 with -Amount, Flag 2 and FeeState 1, and the
            ' UPDATE sets row 3's Flag to 1. The batch returns no result set, so Scalar gives
            ' Nothing.
            Assert.Null(Scalar(c, "Declare @ID bigint  select top 1 @ID=ID from DetailFeeOwner where HouseID=7 and Flag=0 Order by AddDate DESC  insert into DetailFeeOwner(HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note,Operator,Flag,DepType,FeeState)    select top 1 HouseID,FeeStyle,FeeID,FeeValue,-Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note ,Operator,2,DepType,1 from DetailFeeOwner where ID=@ID  update DetailFeeOwner set Flag=1 where ID=@ID "))
            Dim t = Table(c, "select * from DetailFeeOwner order by ID")
            ' Trace: rows 1 and 2 keep DEFAULT 0 for Flag and FeeState, row 3 is flagged 1, and
            ' the copy (row 4) is -300 with Flag 2 and FeeState 1.
            Assert.Equal(New Object() {100D, 200D, 300D, -300D}, Column(t, "Amount"))
            Assert.Equal(New Object() {0, 0, 1, 2}, Column(t, "Flag"))
            Assert.Equal(New Object() {0, 0, 0, 1}, Column(t, "FeeState"))

            ' This is page two with a page size of two. The derived table takes the top 2 IDs
            ' descending (4 and 3), whose MIN is 3. The outer TOP 2, glued to "Fee.ID", then
            ' returns IDs below 3, which are 2 and 1.
            t = Table(c, "SELECT TOP 2Fee.ID, HouseID,Amount,(case FeeState when 0 then '缴费成功' when 1 then '撤销缴费' else '' end) as FeeStateString FROM [DetailFeeOwner] Fee WHERE 1=1 AND Fee.ID<(SELECT MIN(ID) FROM  (SELECT TOP 2 ID FROM DetailFeeOwner Fee WHERE 1=1  ORDER BY ID DESC) as T)  ORDER BY Fee.ID DESC")
            Assert.Equal(New Object() {2L, 1L}, Column(t, "ID"))

            Exec(c, "insert into DetailFeeTempCar(CardNo,Amount) values(N'0001',5)")
            ' The same copy-then-flag pattern, this time assigning @ID with SET. Row 1 becomes
            ' Flag 1 and its copy, row 2, has Flag 2.
            Exec(c, "Declare @ID bigint  set @ID=1 insert into DetailFeeTempCar(CardNo,InTime,OutTime,Amount,FeeID,Memo,Operator,Flag,FeeState)    select top 1 CardNo,InTime,OutTime,Amount,FeeID,Memo,Operator,2,1 from DetailFeeTempCar where ID=@ID  update DetailFeeTempCar set Flag=1 where ID=@ID ")
            Assert.Equal(New Object() {1, 2}, Column(Table(c, "select Flag from DetailFeeTempCar order by ID"), "Flag"))
        End Using
    End Sub

    ' MSSQLDB.vb AddCarDepartment: the new identity through SCOPE_IDENTITY() into a numeric variable, back by ExecuteScalar.
    <Fact>
    Public Sub ScopeIdentityAndAtAtIdentity()
        Using c = Open("Identity", "DepartmentCar")
            ' This batch inserts a row, puts SCOPE_IDENTITY() into a numeric variable, writes that
            ' number into the nvarchar Did, and selects it. Declared without precision, numeric
            ' has scale 0, so the value comes back as a whole Decimal.
            Dim Sql = "insert into DepartmentCar(Department,DType,Did) values(N'A区',1,N'A区2024/1/5 10:00:00') declare @ID numeric select @ID=SCOPE_IDENTITY()  Update DepartmentCar set Did=@ID where ID=@ID select @ID"
            ' The first run gives identity 1 and the second run, with the text replaced, gives 2.
            Assert.Equal(1D, Scalar(c, Sql))
            Assert.Equal(2D, Scalar(c, Sql.Replace("A区", "B区")))
            ' The numeric 2 stored in the nvarchar column reads back as the text "2".
            Assert.Equal("2", Scalar(c, "select Did from DepartmentCar where Department=N'B区'"))
            ' On the same connection, @@IDENTITY reports the last identity made, which is 2, again
            ' as a Decimal.
            Assert.Equal(2D, Scalar(c, "select @@IDENTITY"))
        End Using
    End Sub

    ' MSSQLDB.vb LoadHousePageExetutor (DATEDIFF(MONTH, ISNULL, GETDATE)) with frmReportBasic_House.vb's CONVERT(..., 121)
    ' filter; MSSQLDB.LogsRolesAndUsers.vb LoadAllFeeSum (CONVERT(..., 112) between two yyyyMMdd strings).
    <Fact>
    Public Sub DateAndStringFunctions()
        Using c = Open("Functions", "House", "DetailFeeOwner")
            ' Both houses start billing on 2024-01-05. Neither has a fee row yet.
            Exec(c, "insert into House(HNo,Department,DepType,HJFDate) values(N'101',N'1',0,'2024-01-05')")
            Exec(c, "insert into House(HNo,Department,DepType,HJFDate) values(N'102',N'1',0,'2024-01-05')")
            ' House 2 gets a fee expiring in 2099, which fails the "before today" filter below.
            ' House 1 has no fee row, so the query falls back to its HJFDate.
            Exec(c, "insert into DetailFeeOwner(HouseID,Amount,ExpireDate,AddDate) values(2,150.5,'2099-03-31','2024-02-10 08:00:00')")
            ' Style 121 gives yyyy-mm-dd text, so comparing the strings orders them as dates.
            Dim t = Table(c, "SELECT TOP 20 House.ID,HNo,df.endDate,DATEDIFF(MONTH,isnull(df.endDate,House.HJFDate),GETDATE()) as feeMoneyCC  FROM [House] left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeOwner group by HouseID) df on [House].ID=df.HouseID WHERE DepType=0 AND convert(varchar(10),isnull(df.endDate,house.HJFDate),121) < convert(varchar(10),GETDATE(),121)  ORDER BY House.ID ASC")
            Assert.Equal(New Object() {1L}, Column(t, "ID"))
            ' DATEDIFF(MONTH) counts month boundaries crossed since January 2024. In March 2025,
            ' for example, that is 12 + 3 - 1 = 14.
            Assert.Equal((Now.Year - 2024) * 12 + Now.Month - 1, t.Rows(0)("feeMoneyCC"))

            ' Style 112 gives yyyymmdd text, so 20240210 falls between the two bounds.
            t = Table(c, "select '物业缴费' as ModuleName, count(*) as Count,Sum(Amount) as Amount,Max(AddDate) as MaxDate,Max(Amount) as MaxOne  from DetailFeeOwner where  convert(varchar(10),AddDate,112) between '20240201' AND '20240229'")
            ' The single fee makes count 1, and the sum and the max both equal its amount, next to
            ' its AddDate.
            Assert.Equal(New Object() {"物业缴费", 1, 150.5, New DateTime(2024, 2, 10, 8, 0, 0), 150.5}, t.Rows(0).ItemArray)
            ' GETDATE is compared with the local clock, with a minute allowed either way.
            Assert.InRange(CDate(Scalar(c, "select GETDATE()")), Now.AddMinutes(-1), Now.AddMinutes(1))
            ' not in the program's own SQL: for the procedures that come with the schema
            Assert.Equal(New Object() {3, 2, "bcd", "ab", "bc"}, Table(c, "select LEN(N'abc  '), CHARINDEX('B', 'abc'), SUBSTRING('abcdef', 2, 3), LEFT('abc', 2), RIGHT('abc', 2)").Rows(0).ItemArray)
        End Using
    End Sub

    ' MSSQLDB.SysParaAndImport.vb AddSysPara: IF (SELECT COUNT(*) ...) > 0 BEGIN UPDATE END ELSE BEGIN INSERT END, as sp_executesql.
    <Fact>
    Public Sub IfBeginEndElse()
        Using c = Open("If", "sysPara")
            ' On the first run the count is 0, so the ELSE branch inserts. On the second run the
            ' count is 1, so Data is updated in place. The expected result is one row with Data
            ' {2, 3}.
            Const Sql = " if (select count(*) from sysPara where Flag=@Flag) > 0 begin update sysPara set Data=@Data where Flag=@Flag end else  begin insert into sysPara(Flag,Data) values(@Flag,@Data) end"
            Assert.Equal(1, Exec(c, Sql, "@Flag", 3, "@Data", New Byte() {1}))
            Assert.Equal(1, Exec(c, Sql, "@Flag", 3, "@Data", New Byte() {2, 3}))
            ' NOT EXISTS inserts Flag 4 with Data left NULL.
            Exec(c, "if not exists (select * from sysPara where Flag=4) begin insert into sysPara(Flag) values(4) end")
            Dim t = Table(c, "select * from sysPara order by Flag ASC")
            Assert.Equal(New Object() {3, 4}, Column(t, "Flag"))
            Assert.Equal(New Byte() {2, 3}, t.Rows(0)("Data"))
        End Using
    End Sub

    ' AutoSMSControl.vb: the temporary tables rebuilt by sysobjects/object_id look-ups, DROP TABLE and SELECT ... INTO
    ' (run twice, so the second run drops what the first made), then read by the "fee soon due" query.
    <Fact>
    Public Sub SysobjectsLookup_DropTable_SelectInto()
        Using c = Open("Sms", "House", "DepartmentHouse", "DetailFeeOwner", "DetailFeeStaticCar", "SMSLog")
            ' Each pass adds a house and attaches a fee to it through max(ID). House 1 expires
            ' 2024-03-12 and house 2 expires 2024-03-20.
            For Each h In {"'2024-03-12'", "'2024-03-20'"}
                Exec(c, "insert into House(HNo,Department,DepType) values(N'101',N'1',0)")
                Exec(c, "insert into DetailFeeOwner(HouseID,ExpireDate) select max(ID), " & h & " from House")
            Next
            ' Each tmp table is dropped only when the sysobjects lookup finds it, then rebuilt by
            ' SELECT INTO. One "if exists" follows a closing parenthesis with no space.
            Dim Batch = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpDetailFeeOwner]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpDetailFeeOwner] select HouseID,MAX(ExpireDate) as ExpireDate  into tmpDetailFeeOwner from DetailFeeOwner where Flag=0 group by HouseID if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpOwnerSMSLog]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpOwnerSMSLog] select * into tmpOwnerSMSLog from SMSLog where ID IN(select MAX(ID) from SMSLog where IsSuccess=1  AND LogType=0 AND SMSLog.DepType IN(0,1) group by PersonID)if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpDetailFeeStaticCar]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpDetailFeeStaticCar] select HouseID,MAX(ExpireDate) as ExpireDate  into tmpDetailFeeStaticCar from DetailFeeStaticCar where Flag=0 group by HouseID if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tmpCarSMSLog]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) drop table [dbo].[tmpCarSMSLog] select * into tmpCarSMSLog from SMSLog where ID IN(select MAX(ID) from SMSLog where IsSuccess=1  AND LogType=0 AND SMSLog.DepType=2 group by PersonID)"
            Exec(c, Batch)
            ' This extra fee for house 1 expires earlier, so MAX(ExpireDate) stays at 03-12 after
            ' the rebuild.
            Exec(c, "insert into DetailFeeOwner(HouseID,ExpireDate) values(1,'2024-03-11')")
            ' The second run has to drop the four tables the first run made before it can recreate
            ' them.
            Exec(c, Batch)
            ' tmpCarSMSLog exists even though SMSLog is empty, because SELECT INTO creates the
            ' table even when no rows are copied.
            Assert.Equal(1, Scalar(c, "select count(*) from dbo.sysobjects where id = object_id(N'[dbo].[tmpCarSMSLog]') and OBJECTPROPERTY(id, N'IsUserTable') = 1"))
            ' Days from 20240310 to the expiry: house 1 is 2, inside 0 to 3, and house 2 is 10,
            ' outside. The SMS log tables are empty, so NOT IN excludes nothing.
            Dim t = Table(c, "select *,DepartmentHouse.Department as DepartmentName from House   left join DepartmentHouse ON DepartmentHouse.Did=House.Department  where House.ID IN(select distinct HouseID from tmpDetailFeeOwner where datediff(day,'20240310',ExpireDate) between 0 and 3) AND House.ID NOT IN(select distinct PersonID from tmpOwnerSMSLog SMSLog inner join tmpDetailFeeOwner DetailFeeOwner ON SMSLog.PersonID=DetailFeeOwner.HouseID where datediff(day,SMSLog.AddDate,ExpireDate) between 0 and 3 AND IsSuccess=1 AND LogType=0 AND SMSLog.DepType IN(0,1))")
            Assert.Equal(New Object() {1L}, Column(t, "ID"))
            Exec(c, "drop table [dbo].[tmpCarSMSLog]")
            ' After the drop, object_id returns NULL, so the count is 0.
            Assert.Equal(0, Scalar(c, "select count(*) from dbo.sysobjects where id = object_id(N'[dbo].[tmpCarSMSLog]')"))
        End Using
    End Sub

    ' frm_DatabaseConnection.vb (master..sysdatabases look-up, CREATE DATABASE); DDL as the schema code sends it: a table with
    ' IDENTITY and DEFAULT (getdate()), ALTER TABLE ADD, the view MSSQLDB.LogsRolesAndUsers.vb reads, the procedure frm_InputExcel.vb runs.
    <Fact>
    Public Sub CreateDatabaseTableViewProcedure_AlterTable_Exec()
        Using m As New SqlConnection(Server.ConnectionString())
            m.Open()
            Const Look = "select 1 as f1 from master..sysdatabases where name=@name"
            ' Before creation the parameterised master lookup finds no row for "Ddl".
            Assert.Equal(0, Table(m, Look, "@name", "Ddl").Rows.Count)
            Exec(m, "CREATE DATABASE [Ddl]")
            ' The lowercase "ddl" still finds the database, so the name comparison is
            ' case-insensitive.
            Assert.Equal(1, Table(m, Look, "@name", "ddl").Rows.Count)
            ' A second CREATE DATABASE with the same name throws.
            Assert.Throws(Of SqlException)(Sub() Exec(m, "CREATE DATABASE [Ddl]"))
        End Using
        Using c As New SqlConnection(Server.ConnectionString("Ddl"))
            c.Open()
            Exec(c, "CREATE TABLE DetaiFeeCommon (id int IDENTITY(1,1) NOT NULL, HouseID bigint, fcFee decimal(18,2), flag int)")
            ' ALTER TABLE adds several columns at once, one with a named DEFAULT (getdate()). The
            ' insert below therefore gets today's date without sending one.
            Exec(c, "ALTER TABLE DetaiFeeCommon ADD adddate datetime CONSTRAINT DF_adddate DEFAULT (getdate()), feeStyle nvarchar(50) NULL, Operator nvarchar(50)")
            Exec(c, "CREATE VIEW VDetaiFeeCommon AS SELECT fcFee, adddate AS AddDate, feeStyle FROM DetaiFeeCommon")
            ' '12.5' is text converted into decimal. feeStyle is stored as the text '0', and the
            ' view filter feeStyle=0 compares it with an integer.
            Exec(c, "insert into DetaiFeeCommon(HouseID,fcFee,flag,Operator,feeStyle) values(1,'12.5',0,'admin','0')")
            Dim Day = Today.ToString("yyyyMMdd")
            ' Today's yyyyMMdd is both bounds, so only rows stamped today count.
            Dim t = Table(c, "select '公摊水费',count(*) as Count,Sum(fcFee) as Amount,Max(AddDate) as MaxDate,Max(fcFee) as MaxOne from VDetaiFeeCommon where feeStyle=0 and  convert(varchar(10),AddDate,112) between '" & Day & "' AND '" & Day & "'")
            Assert.Equal(New Object() {1, 12.5}, {t.Rows(0)("Count"), t.Rows(0)("Amount")})

            Exec(c, Ddl("House"))
            Exec(c, "CREATE TABLE tbInput (A nvarchar(255), B nvarchar(255))")
            ' The procedure copies each tbInput row into House with the DepType it is given.
            Exec(c, "CREATE PROCEDURE calcInputExcel @DepType int AS BEGIN insert into House(HNo,DepType) select A, @DepType from tbInput END")
            Exec(c, "truncate table tbInput")
            Exec(c, "insert into tbInput(A,B) values (@p0,NULL)", "@p0", "101")
            ' The argument is passed positionally, so the row inserted from tbInput gets DepType
            ' 1.
            Exec(c, "exec calcInputExcel 1")
            Assert.Equal(1, Scalar(c, "select DepType from House where HNo='101'"))
        End Using
    End Sub

    ' MSSQLDB.UserMapAndDoorLog.vb IsUserNamePasswordMatch (text compares case-insensitively); frm_Devices.vb AddDevice (numbers sent in
    ' quotes) and its maintenance filter (DATEDIFF against such a number); MSSQLDB.vb's parking fee divisor (no integer division).
    <Fact>
    Public Sub CaseInsensitiveText_NumericText_DecimalArithmetic()
        Using c = Open("Text", "Users", "Devices", "DevicesWB", "DepartmentHouse", "FeeCar")
            Exec(c, "insert into Users(UserName,Password,RoleID) values(N'System',N'AbC',1)")
            ' The stored "System"/"AbC" matches "system"/"abc", so text comparison is
            ' case-insensitive here.
            Assert.Equal(1, Scalar(c, "select count(*) from [Users] where UserName=@UserName AND Password=@Password", "@UserName", "system", "@Password", "abc"))

            Exec(c, "insert into DepartmentHouse(Department,DType,Did,Flag) values(N'设备',0,N'2',2)")
            ' Numeric columns receive quoted text, and there is a tab inside the column list. One
            ' row is inserted.
            Assert.Equal(1, Exec(c, "insert into Devices(Department,DeviceNO,DeviceName,DeviceMoney,DeviceStyle,DevicePos,DeviceCount,DeviceFactory,DeviceFactoryLinker,DeviceMan,DeviceManTel,DeviceClean,DeviceCleanLinker,DeviceCleanTel,DeviceCleanDay,	DeviceText,DeviceSms,adddate,Operator) values (2,'D1','电梯','12.5','','','3','','','','','','','','30','','0',getdate(),'admin')"))
            ' This finds devices whose days since the latest maintenance, or since adddate when
            ' there is none, exceed DeviceCleanDay. Department is matched through DepartmentHouse
            ' rows with Flag 2.
            Const Due = "select Devices.*,(select top 1 Department from Departmenthouse where Flag=2 and Did =Devices.Department) as DepartmentEx from Devices left join (select DeviceID,MAX(DeviceDate) as DeviceDate from DevicesWB group by DeviceID) wb on Devices.ID=wb.DeviceID where Devices.Department IN(select Did from Departmenthouse where Flag=2 and Department like '设备%')  and DATEDIFF(DAY,ISNULL(wb.deviceDate,Devices.adddate),GETDATE())>ISNULL(Devices.DeviceCleanDay,0)"
            ' A device added today gives DATEDIFF 0, which is not above 30.
            Assert.Equal(0, Table(c, Due).Rows.Count)
            ' Moving adddate back 31 days makes 31 > 30, so the device is returned.
            Exec(c, "update Devices set adddate=@d", "@d", Today.AddDays(-31))
            Dim t = Table(c, Due)
            Assert.Equal(New Object() {"设备", 12.5D, 3, 30}, {t.Rows(0)("DepartmentEx"), t.Rows(0)("DeviceMoney"), t.Rows(0)("DeviceCount"), t.Rows(0)("DeviceCleanDay")})

            Exec(c, "insert into FeeCar(FID,FValue,FCountUnit,FCountNumber) values(1,100,1,1)")
            ' 100 / 3 / 1 is computed in decimal as 33.33…, not the integer 33, and is checked to
            ' two places.
            Assert.Equal(33.33, CDbl(Scalar(c, "select (FeeCar.FValue/case FeeCar.FCountUnit when 0 then 1 when 1 then 3 when 2 then 12 else 0 end/FeeCar.FCountNumber) AS feeMoney from FeeCar")), 2)
        End Using
    End Sub

    ' frm_DevicesAdd.vb: a maintenance row inserted with 'yyyy-MM-dd HH:mm:ss' text and found again by equality;
    ' frm_SMSLog.vb: [AddDate] within yyyyMMdd bounds; frm_Fee_Owner.PropertyAndWaterFees.vb AddWater: a reading date in the picker's short-date text.
    <Fact>
    Public Sub DatesSentAsText()
        Using c = Open("Dates", "DevicesWB", "SMSLog", "DetailFeeOwnerWater")
            Const Stamp = "2024-01-05 08:30:15"
            ' DeviceID is sent as the text '1' into an int column, and the date is sent as text.
            Assert.Equal(1, Exec(c, "insert into DevicesWB(DeviceID,DeviceDate,DeviceAddr,DeviceBaoyang,DeviceResult,DeviceBug,DeviceProject,DeviceFactory,DeviceText,adddate,Operator) values ('1','" & Stamp & "','','','','','','','',getdate(),'admin')"))
            ' Equality against the same text finds the row, so the stored datetime kept the
            ' seconds.
            Assert.Equal(1, Table(c, "select top 1 1 from DevicesWB where DeviceID='1' and DeviceDate='" & Stamp & "'").Rows.Count)
            Assert.Equal(New DateTime(2024, 1, 5, 8, 30, 15), Scalar(c, "select DeviceDate from DevicesWB where DeviceID='1'"))

            Exec(c, "insert into SMSLog(PersonID,IsSuccess,DepType,LogType,AddDate) values(1,1,0,0,@d)", "@d", New DateTime(2024, 1, 15, 23, 0, 0))
            ' The 23:00 entry on the 15th lies within [20240115, 20240116), and the next day's
            ' bounds exclude it.
            Assert.Equal(1, Table(c, "select * from SMSLog where 1=1  AND [AddDate] >='20240115' AND [AddDate] <'20240116'").Rows.Count)
            Assert.Equal(0, Table(c, "select * from SMSLog where 1=1  AND [AddDate] >='20240116' AND [AddDate] <'20240117'").Rows.Count)

            ' '2024/3/5' text converts to 2024-03-05, while scchaobiaoDate is NULL and reads back
            ' as DBNull.
            Exec(c, "insert into DetailFeeOwnerWater(HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal,AddDate,Flag,Operator) values (1,NULL,0,'2024/3/5',12,2.5,30,30,getdate(),0,'admin')")
            Dim t = Table(c, "select top 1 * from DetailFeeOwnerWater where HouseID=1 and flag=0 order by AddDate DESC")
            Assert.Equal(New DateTime(2024, 3, 5), t.Rows(0)("chaobiaoDate"))
            Assert.Equal(DBNull.Value, t.Rows(0)("scchaobiaoDate"))
        End Using
    End Sub
End Class
