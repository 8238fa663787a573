Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Pool

''' <summary>
''' The program's database as Pool.DBFactory makes it, on the SQL Server stand-in: jobs 2, 3 and 59
''' (specs/solledex.md §1) through Pool's members the way MainForm, DBHelp.ini and
''' frm_DatabaseConnection call them, then the tables, defaults and import procedures the code relies on.
''' </summary>
<Collection("SqlServer")>
Public Class SchemaTests
    ''' <summary>
    ''' xUnit injects this fixture through the "SqlServer" collection. It supplies the server's port
    ''' and connection strings, and every test in the collection shares it.
    ''' </summary>
    Private ReadOnly Server As SqlServerFixture

    Public Sub New(ByVal Server As SqlServerFixture)
        Me.Server = Server
    End Sub

    ' Job 2: MainForm.vb:17-37 opens and closes a connection; when that fails it shows frm_DatabaseConnection.
    <Fact>
    Public Sub DatabaseCheck_OpensTheConfiguredDatabase_FailsWhenTheServerIsDown()
        Using Conn As DbConnection = DBFactory.CreateConnection
            Conn.Open()
            ' The connection comes from the program's own configuration, so matching the fixture's
            ' database name shows the configuration points where the other tests expect.
            Assert.Equal(SqlServerFixture.Database, Conn.Database)
        End Using
        ' A free port has nothing listening on it. Opening must therefore fail, and ThrowsAny
        ' accepts SqlException as a DbException subtype.
        SqlServerFixture.PointProgramAt("127.0.0.1," & StandIn.FreePort)
        Try
            Using Conn As DbConnection = DBFactory.CreateConnection
                Assert.ThrowsAny(Of DbException)(Sub() Conn.Open())
            End Using
        Finally
            ' The restore sits in Finally because the program's configuration is shared. If it
            ' stayed pointed at the dead port, every later test in the collection would fail to
            ' connect.
            SqlServerFixture.PointProgramAt("127.0.0.1," & Server.Port)
        End Try
    End Sub

    ' Job 59 (frm_DatabaseConnection.vb:281-302: create a database) and job 3 (DBHelp.ini at every start):
    ' UpdateDatabase on the new database and on the program's own brings back what is missing, twice alike.
    <Fact>
    Public Sub CreateDatabase_GivesTheWholeSchema_UpdateDatabaseRestoresWhatIsMissing()
        Using Conn As New SqlConnection(Server.ConnectionString()), Cmd As SqlCommand = Conn.CreateCommand
            Conn.Open()
            Cmd.CommandText = "select 1 as f1 from master..sysdatabases where name=@name"
            Cmd.Parameters.AddWithValue("@name", "SchemaNew")
            ' ExecuteScalar returns Nothing when the query yields no row. This is a precondition
            ' that SchemaNew does not exist yet, since CREATE DATABASE below would fail on a
            ' second database of that name.
            Assert.Null(Cmd.ExecuteScalar)
            ' The same command object is reused, so the leftover @name parameter is removed before
            ' it goes to the next statements and on to DBFactory.CreateDatabase.
            Cmd.Parameters.Clear()
            Cmd.CommandText = "CREATE DATABASE [SchemaNew]"
            Cmd.ExecuteNonQuery()
            ' CreateDatabase receives the open command on the server-level connection together
            ' with the new database's name. The result is then inspected through a second
            ' connection opened on SchemaNew itself.
            DBFactory.CreateDatabase("SchemaNew", Cmd)
        End Using
        Using Conn As New SqlConnection(Server.ConnectionString("SchemaNew")), Cmd As SqlCommand = Conn.CreateCommand
            Conn.Open()
            Cmd.CommandText = "select count(*) from sysobjects"
            ' This object count becomes the baseline. After parts are dropped and UpdateDatabase
            ' has run, the count must come back to exactly this number.
            Dim Objects As Integer = CInt(Cmd.ExecuteScalar)
            Assert.Equal(58, Objects) ' 55 tables, the view, the two procedures
            ' One table, the view and one import procedure are dropped, and the sysblue seed rows
            ' are deleted. UpdateDatabase then runs twice: the first run must restore them, and
            ' the second must neither fail on objects that already exist nor add seed rows again.
            Cmd.CommandText = "drop table tbInput drop view VDetaiFeeCommon drop procedure calcInputExcelCar delete from sysblue"
            Cmd.ExecuteNonQuery()
            DBFactory.UpdateDatabase(Cmd)
            DBFactory.UpdateDatabase(Cmd)
            Cmd.CommandText = "select (select count(*) from sysobjects), (select count(*) from TimeZone), (select count(*) from sysPara), (select count(*) from sysblue)"
            Using Reader As SqlDataReader = Cmd.ExecuteReader
                Reader.Read()
                ' Expected after both updates: the object count equals the baseline, TimeZone
                ' holds 2 rows and sysPara none, and sysblue is refilled to 8 rows. If the second
                ' update seeded again, these counts would double.
                Assert.Equal({Objects, 2, 0, 8}, {Reader.GetInt32(0), Reader.GetInt32(1), Reader.GetInt32(2), Reader.GetInt32(3)})
            End Using
        End Using
        Using Conn As DbConnection = DBFactory.CreateConnection
            Conn.Open()
            Using Comm As DbCommand = Conn.CreateCommand
                ' UpdateDatabase takes a SqlCommand, so the provider-neutral command is cast. This
                ' holds only while DBFactory hands out SqlClient connections; otherwise the cast
                ' throws InvalidCastException.
                DBFactory.UpdateDatabase(CType(Comm, SqlCommand))
                DBFactory.UpdateDatabase(CType(Comm, SqlCommand))
            End Using
        End Using
    End Sub

    ' One SELECT per table, each as the program sends it (values put in), so a missing table or column fails here.
    Private Shared ReadOnly Selects As String() = {
        "SELECT TOP 50 House.ID,HNo,DepartmentHouse.Department,House.Department as Did,DepType,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,House.Note,FamilyPhone,Email,FullName,ShortName,Products,WorkTimeBegin,WorkTimeEnd,BossName,BossPhone,Fee.Note as FName, (case HRentState when 0 then '自住' when 1 then '出租' else '' end) as HRentStateString, df.endDate,House.HSize *(Fee.FValue)*(DATEDIFF(MONTH,isnull(df.endDate,House.HJFDate),GETDATE())) feeMoney FROM [House] left join DepartmentHouse ON DepartmentHouse.Did=House.Department left join FeeCompany Fee On House.HFeeRatio=Fee.FID left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeOwner group by HouseID) df on [House].ID=df.HouseID WHERE DepType=1 ORDER BY House.ID ASC", ' MSSQLDB.vb:292-305
        "SELECT TOP 50 CarPlace.ID,PlaceNo,DepartmentCar.Department,CarPlace.Department as Did,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,CarPlace.Note,CarPlace.CarNo,Persons.CarStyle,Persons.CarColor,Persons.UserName as CarUserName,Persons.PersonalPhone as CarUserPhone,Persons.Email as CarUserEmail, FeeCar.Note as FName,df.endDate,(FeeCar.FValue/case FeeCar.FCountUnit when 0 then 1 when 1 then 3 when 2 then 12 else 0 end/FeeCar.FCountNumber) * DATEDIFF(MONTH,isnull(df.endDate,CarPlace.HJFDate),GETDATE()) AS feeMoney FROM [CarPlace] LEFT JOIN FeeCar ON CarPlace.HFeeRatio=FeeCar.FID left join DepartmentCar ON DepartmentCar.Did=CarPlace.Department left join Persons ON Persons.CarPlaceNo=CarPlace.PlaceNo left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeStaticCar group by HouseID) df on df.HouseID=Persons.id and Persons.CarPlaceNo=CarPlace.PlaceNo WHERE 1=1 ORDER BY CarPlace.ID ASC", ' MSSQLDB.vb:492-502
        "SELECT PlaceNo,Department,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,Note,CarNo,CarStyle,CarColor,CarUserName,CarUserPhone,CarUserEmail,CardNo,CardState,CardExpireDate FROM CarPlace", ' MSSQLDB.vb:474
        "SELECT TOP 50 Persons.ID,UserID,UserName,CardNo,CardType,CheckExpire,CardExpireFrom,CardExpireDate,CardState,PersonalPassword,LiftGroup,Sex,DepartmentHouse.Did,DepartmentHouse.Department,DepType,Email,CredentialNo,BirthDate,Nation,BirthPlace,PersonalPhone,FamilyPhone,IsOwner,IsRenter,Note,CarNo,CarPlaceNo,CarStyle,CarColor,CarBrand,CarBrandMinor,AddDate,Operator,carFeeRatiobz FROM [Persons] left join DepartmentHouse On DepartmentHouse.Did=Persons.Department", ' MSSQLDB.CarPlaceAndOwner.vb:344
        "SELECT TOP 50Fee.ID, HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Fee.Note,Fee.Operator,Fee.Flag,Fee.DepType,Fee.AddDate,FeeCar.Note as FName,Persons.UserID,DepartmentHouse.Department,(case FeeState when 0 then '缴费成功' when 1 then '撤销缴费' else '' end) as FeeStateString FROM [DetailFeeStaticCar] Fee left join FeeCar ON FeeCar.FID=Fee.FeeID  left join Persons ON Persons.ID=Fee.HouseID  left join DepartmentHouse ON DepartmentHouse.Did=Persons.Department", ' MSSQLDB.FloorAccessionAndFees.vb:543-544
        "SELECT TOP 50 Fee.ID, HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Fee.Note,Operator,Fee.Flag,Fee.DepType,Fee.AddDate,FeeHouse.Note as FName,House.HNo,DepartmentHouse.Department FROM [DetailFeeOwner] Fee left join FeeHouse ON FeeHouse.FID=Fee.FeeID  left join House ON House.ID=Fee.HouseID  left join DepartmentHouse ON DepartmentHouse.Did=House.Department", ' MSSQLDB.FloorAccessionAndFees.vb:598-599
        "SELECT CardNo,InTime,OutTime,Amount,FeeID,Memo,Operator,Flag,FeeState,AddDate,Note FROM DetailFeeTempCar ORDER BY DetailFeeTempCar.ID DESC", ' MSSQLDB.FloorAccessionAndFees.vb:437, frm_Fee_TempCar.vb:85-98
        "select top 10 scchaobiaoDate 上次抄表日期,scFeeValue 上次抄表度数,chaobiaoDate 本次抄表日期,FeeValue 本次抄表度数,FeeWaterValue 本次用水量,Amount 单价,AmountTotal 缴费总额,AddDate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员 from DetailFeeOwnerWater where HouseID=1 order by AddDate DESC", ' frm_Fee_Owner.PropertyAndWaterFees.vb:61
        "select top 10 scchaobiaoDate 上次抄表日期,scFeeValue 上次抄表度数_峰,scFeeValuegu 上次抄表度数_谷,chaobiaoDate 本次抄表日期,FeeValue 本次抄表度数_峰,FeeValuegu 本次抄表度数_谷,FeePowerValue 本次用电量_峰,FeePowerValuegu 本次用电量_谷,Amount 单价_峰,Amountgu 单价_谷,AmountTotal 缴费总额,AddDate 缴费日期,Operator 操作员 from DetailFeeOwnerPower where HouseID=1 order by AddDate DESC", ' frm_Fee_Owner.PropertyAndWaterFees.vb:65
        "select top 10 fcIndate 起缴日期,fcOutdate 截至日期,fcFee 缴费总额,adddate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员,case feeStyle when '0' then '水费' when '1' then '电费' else feeStyle end as 类型 from DetaiFeeCommon where HouseID=1 order by AddDate DESC", ' frm_Fee_Owner.PropertyAndWaterFees.vb:69
        "select top 10 fcIndate 起缴日期,fcOutdate 截至日期,fcFee 缴费总额,adddate 缴费日期,Operator 操作员,case feeStyle when 0 then '水费' else '电费' end as 类型 from DetaiFeeCommonStaticCar where HouseID=1 order by AddDate DESC", ' frm_Fee_CarStatic.vb:142
        "select '公摊水费',count(*) as Count,Sum(fcFee) as Amount,Max(AddDate) as MaxDate,Max(fcFee) as MaxOne from VDetaiFeeCommon where feeStyle=0 and  convert(varchar(10),AddDate,112) between '20240101' AND '20241231' union select '电费',count(*) as Count,Sum(Amounttotal) as Amount,Max(AddDate) as MaxDate,Max(Amounttotal) as MaxOne from DetailFeeOwnerpower where  convert(varchar(10),AddDate,112) between '20240101' AND '20241231'", ' MSSQLDB.LogsRolesAndUsers.vb:13-20
        "SELECT FID,FName,FValue,Note FROM FeeHouse", ' frm_Ratio.Designer.vb:225-240, MSSQLDB.FloorAccessionAndFees.vb:598
        "SELECT FID,FName,FValue,FCarType,FCountNumber,FCountUnit FROM FeeCar", ' frm_Ratio.Designer.vb:700-757
        "SELECT FID,FName,FStartTime,FEndTime,FValue FROM FeeTempCar", ' frm_Ratio.Designer.vb:465-498, frm_Fee_TempCar.vb:177-178
        "select ID, Department,DType,Did from DepartmentTerminal union all select TerminalID AS ID, (DepartmentTerminal.Department + '\' + TerminalName) as Department,2 as DType,TerminalID as Did from Terminal left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department union all select DoorID AS ID, (DepartmentTerminal.Department + '\' + TerminalName + '\'  + DoorName) as Department,3 as DType,DoorID as Did from Terminal inner join Door On Terminal.TerminalID=Door.TerminalID   left join DepartmentTerminal ON DepartmentTerminal.Did=Terminal.Department where Door.DoorType=1order by Department DESC", ' MSSQLDB.vb:211-216
        "select TerminalID,TerminalName,Department,Note from Terminal", ' MSSQLDB.OwnerAndTerminal.vb:456
        "select DoorID,DoorName,TerminalID,DoorIndex,DoorType,CameraIN,CameraOut,Note,DefaultCamera,BindInfo from Door", ' MSSQLDB.Door.vb:51, 282
        "SELECT TOP 50 Terminal.TerminalName,Doorlog.ID,Doorlog.VerificationID,Door.DoorID as DoorID,Door.DoorName, Doorlog.DateTime,Doorlog.TerminalID,Doorlog.DoorNo,Doorlog.LogIndex,DoorLog.UserID,DoorLog.CardNo,DoorLog.Note,Persons.UserName,DepartmentHouse.Department,EventAlarmCode,EventID,InOutIndication,VerificationSource,LogArrivalDateTime ,DoorCaptured.CapturedImage FROM [DoorLog]  LEFT JOIN DoorCaptured ON DoorCaptured.TerminalID=DoorLog.TerminalID AND DoorCaptured.DoorNo=DoorLog.DoorNo AND DoorCaptured.LogIndex=DoorLog.LogIndex AND DoorCaptured.DateTime=DoorLog.DateTime LEFT JOIN [Persons] ON DoorLog.UserID=Persons.UserID LEFT JOIN [Door] ON Door.TerminalID=Doorlog.TerminalID AND Door.DoorIndex=Doorlog.DoorNo  left join DepartmentHouse ON DepartmentHouse.Did=Persons.Department  LEFT JOIN [Terminal] ON Terminal.TerminalID=DoorLog.TerminalID  WHERE Doorlog.DepType IN(0,2) ORDER BY Doorlog.ID DESC", ' MSSQLDB.FloorVisitorAndMessageLog.vb:18-25
        "SELECT [DateTime],TerminalID,DoorNo,LogIndex,UserID,EmployeeID,CardNo,EventAlarmCode,InOutIndication,VerificationSource,EventID,InOutID,VerificationID,LogArrivalDateTime,FKeyID,DepType FROM [DoorLog]", ' MSSQLDB.UserMapAndDoorLog.vb:398
        "SELECT [DateTime],TerminalID,DoorNo,LogIndex,CapturedImage,UserID FROM [DoorCaptured]", ' MSSQLDB.UserMapAndDoorLog.vb:547
        "select Photo from Person_Photo where UserID=1", ' MSSQLDB.OwnerAndTerminal.vb:437
        "select UserID,UserName,DepartmentHouse.Department,CardNo From Persons left join DepartmentHouse ON Persons.Department=DepartmentHouse.Did where UserID IN(select UserID from PersonDoorAccession where DoorID=1)", ' MSSQLDB.OwnerAndTerminal.vb:448-450
        "select UserID,DoorID from PersonDoorAccessionBlueIn union all select UserID,DoorID from PersonDoorAccessionBlueOut", ' MSSQLDB.CarPlaceAndOwner.vb:242,249
        "SELECT TOP 1 FloorData FROM PersonFloorAccession WHERE userid=1", ' MSSQLDB.FloorVisitorAndMessageLog.vb:80
        "SELECT GroupID,GroupName,Note,IsFixed,IsLift FROM [Group]", ' MSSQLDB.Door.vb:420
        "SELECT Door.DoorName,Door.DoorID,Accessible,TimeZoneID,'' as TimeZoneIDName FROM GroupAccession inner Join Door ON Door.DoorID=GroupAccession.DoorID", ' MSSQLDB.Door.vb:566
        "SELECT BigGroupID,GroupID,TerminalID,DoorIndex,TZIndex,Accessible FROM GroupMapping WHERE TerminalID=1 AND DoorIndex=1 AND TZIndex=1 AND FloorData=''", ' MSSQLDB.Door.vb:603,651
        "select top 1 GroupID,FloorData from FloorAccession where FloorStr=N'1,2'", ' MSSQLDB.Door.vb:347, MSSQLDB.FloorAccessionAndFees.vb:93
        "SELECT TOP 1 ElevatorID,StartNumber FROM FloorStartNumber", ' MSSQLDB.FloorVisitorAndMessageLog.vb:74,88
        "select TimeZoneID,Name from TimeZone", ' frm_TerminalAndDoor.vb:81-83
        "SELECT MapID,Name,Photo,Note FROM [MapPhoto]", ' MSSQLDB.UserMapAndDoorLog.vb:202
        "SELECT MapID,DoorID,X,Y FROM [MapPoint]", ' MSSQLDB.UserMapAndDoorLog.vb:209
        "SELECT EventCode,ColorCode FROM [EventColor]", ' MSSQLDB.LogsRolesAndUsers.vb:58
        "SELECT TOP 50 ID,UserName,ClientIP,LogDate,Operation,Detail FROM [SystemLog] WHERE 1=1  AND [LogDate] >='20240101' ORDER BY SystemLog.ID DESC", ' MSSQLDB.LogsRolesAndUsers.vb:154, frm_SystemLog.vb:36,163
        "SELECT TOP 50 ID,Phone,Memo,IsSuccess,SendReason,Message,PersonID,DepType,AddDate,Note FROM [SMSLog] WHERE LogType=0 AND [AddDate] >='20240101' ORDER BY SMSLog.ID DESC", ' MSSQLDB.SysParaAndImport.vb:18, frm_SMSLog.vb:55-57,197
        "SELECT TOP 50 Visitor.ID,Visitor.UserName,Visitor.Sex,Visitor.CredentialNo,Visitor.CredentialType,Visitor.CardNo,Visitor.Address,Visitor.WorkUnit,Visitor.Reason,Visitor.TotalNumber,Visitor.CarType,Visitor.Carno,Visitor.Belonging,Visitor.Note,Visitor.OwnerID,Visitor.AddDate,Visitor.OutDate, Persons.UserName as OwnerName,Persons.PersonalPhone as OwnerPersonalPhone,DepartmentHouse.Department as OwnerDepartment FROM [Visitor] left join persons on Visitor.OwnerID=Persons.ID left Join DepartmentHouse on DepartmentHouse.Did=Persons.Department  WHERE 1=1 AND Visitor.ReferID=N'x' ORDER BY Visitor.ID DESC", ' MSSQLDB.FloorVisitorAndMessageLog.vb:142,230-235
        "select Photo from VisitorPhoto where ID=1", ' MSSQLDB.FloorVisitorAndMessageLog.vb:216
        "select UserName,Sex,Address,CardNo,CredentialNo,CredentialType,Belonging,Note,UniqueID,VisitorID from VisitorMinor", ' MSSQLDB.FloorVisitorAndMessageLog.vb:168
        "select Photo from VisitorMinorPhoto where UniqueID=N'x'", ' MSSQLDB.FloorVisitorAndMessageLog.vb:206
        "select UserID from VisitorCardNoStatus where CardNo=N'1'", ' MSSQLDB.FloorVisitorAndMessageLog.vb:379
        "SELECT UserName,NickName,Password,Users.RoleID,Roles.RoleName as RoleName,Users.Note FROM [Users] LEFT JOIN [Roles] ON Roles.RoleID=Users.RoleID", ' MSSQLDB.LogsRolesAndUsers.vb:551
        "SELECT RoleID,ModuleID,Accession,Note FROM [RoleAccession] WHERE RoleID=1", ' MSSQLDB.LogsRolesAndUsers.vb:343
        "select RoleID,DepartmentID,DepType from RoleDepartment where RoleID=1", ' MSSQLDB.LogsRolesAndUsers.vb:353
        "Select RoleID,TerminalList from RoleTerminal where RoleID=1", ' MSSQLDB.LogsRolesAndUsers.vb:379
        "select Flag,Data,psnCardType,carCardType from sysPara order by Flag ASC", ' MSSQLDB.SysParaAndImport.vb:250-299
        "select top 1 ParaValue from sysSetting where Para=1", ' MSSQLDB.SysParaAndImport.vb:319
        "select NO,SName from sysblue where stype=1 order by [NO]", ' frm_OwnerCarBlue.vb:11
        "select A,B,C,D,E,F,G,H,I,J,K,L,M,N,O,P,Q,R,S,T,U,V,W,X,Y,Z from tbInput", ' MSSQLDB.SysParaAndImport.vb:475
        "select Devices.*,(select top 1 Department from Departmenthouse where Flag=2 and Did =Devices.Department) as DepartmentEx from Devices left join (select DeviceID,MAX(DeviceDate) as DeviceDate from DevicesWB group by DeviceID) wb on Devices.ID=wb.DeviceID where Devices.Department IN(select Did from Departmenthouse where Flag=2 and Department like 'x%')  and DATEDIFF(DAY,ISNULL(wb.deviceDate,Devices.adddate),GETDATE())>ISNULL(Devices.DeviceCleanDay,0)", ' frm_Devices.vb:71
        "select Department,DeviceNO,DeviceName,DeviceMoney,DeviceStyle,DevicePos,DeviceCount,DeviceFactory,DeviceFactoryLinker,DeviceMan,DeviceManTel,DeviceClean,DeviceCleanLinker,DeviceCleanTel,DeviceCleanDay,DeviceText,DeviceSms,adddate,Operator from Devices", ' frm_Devices.vb:110
        "select ID,DeviceDate,DeviceAddr,DeviceBaoyang,DeviceResult,DeviceBug,DeviceProject,DeviceFactory,DeviceText,adddate,Operator from DevicesWB where DeviceID='1'"} ' frm_Devices.vb:167

    <Fact>
    Public Sub EveryTable_HasTheColumnsTheCodeReads()
        For Each Sql As String In Selects
            ' Record.Exception catches the failure so the assertion message can show the failing
            ' SQL with the server's error. The table is disposed at once because only the query's
            ' success matters. The loop stops at the first query that fails.
            Dim Ex As Exception = Record.Exception(Sub() DBCommon.GetDatatable(Sql).Dispose())
            Assert.True(Ex Is Nothing, Sql & vbCrLf & If(Ex Is Nothing, "", Ex.Message))
        Next
    End Sub

    ' Inserts as the code sends them, leaving out ID, AddDate, Flag and FeeState, which fill themselves.
    <Fact>
    Public Sub IdentityAndDefaultColumns_FillThemselves()
        ' Each pair is an insert as the program writes it, followed by a select whose first column
        ' is the identity and whose other columns must have been filled by defaults.
        Dim Inserts As String()() = {
            New String() {"insert into DetailFeeOwner(HouseID,FeeStyle,FeeID,FeeValue,Amount,AmountLeft,RawAmount,BeginDate,ExpireDate,DiscountType,DiscountAmount,Memo,Note,Operator,Flag,DepType) values(9001,1,1,2,2,0,1,'20240101','20240201',0,0,'','','',0,0)", ' MSSQLDB.FloorAccessionAndFees.vb:125
                "select ID,FeeState,AddDate from DetailFeeOwner where HouseID=9001"},
            New String() {"insert into DetailFeeTempCar(CardNo,InTime,OutTime,Amount,FeeID,Memo,Operator) values(N'9001','20240101','20240101',5,1,'','')", ' MSSQLDB.FloorAccessionAndFees.vb:408
                "select ID,Flag,FeeState,AddDate from DetailFeeTempCar where CardNo=N'9001'"},
            New String() {"insert into Persons(UserID,UserName,Department,DepType) values(9001,N'默认',N'1',0)", ' MSSQLDB.CarPlaceAndOwner.vb:227
                "select ID,AddDate from Persons where UserID=9001"},
            New String() {"insert into SMSLog(Phone,Memo,IsSuccess,Message,SendReason,PersonID,DepType,Note,LogType) values(N'9001','',1,'','',1,0,'',0)", ' MSSQLDB.SysParaAndImport.vb:42
                "select ID,AddDate from SMSLog where Phone=N'9001'"},
            New String() {"insert into Visitor(UserName,ReferID) values(N'访客',N'9001')", ' MSSQLDB.FloorVisitorAndMessageLog.vb:138
                "select ID,AddDate from Visitor where ReferID=N'9001'"},
            New String() {"insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,feeStyle,Operator) values(9001,'2024/1/5','2024/2/5','12.5','0','')", ' frm_Fee_Owner.PowerAndCommonFees.vb:100
                "select id,flag,adddate from DetaiFeeCommon where HouseID=9001"}}
        For Each Pair As String() In Inserts
            ' Inserting the same row twice must give exactly two rows with different identities. A
            ' missing identity would leave both IDs equal or make the insert fail.
            For i As Integer = 1 To 2
                Assert.Equal(1, DBCommon.ExecuteNonQuery(Pair(0)))
            Next
            Using Tbl As DataTable = DBCommon.GetDatatable(Pair(1))
                Assert.Equal(2, Tbl.Rows.Count)
                Assert.NotEqual(Tbl.Rows(0)(0), Tbl.Rows(1)(0))
                For Each Row As DataRow In Tbl.Rows
                    ' CLng accepts int as well as numeric identity columns, so the check works
                    ' whichever type a table uses.
                    Assert.True(CLng(Row(0)) > 0, Pair(1))
                    For c As Integer = 1 To Tbl.Columns.Count - 1
                        ' Date defaults must lie within a minute of now, which fits a
                        ' GETDATE-style default. Every other column must read 0. A column with no
                        ' default comes back as DBNull, which makes CInt throw and fails the test.
                        If TypeOf Row(c) Is Date Then
                            Assert.InRange(CDate(Row(c)), Now.AddMinutes(-1), Now.AddMinutes(1))
                        Else
                            Assert.Equal(0, CInt(Row(c)))
                        End If
                    Next
                Next
            End Using
        Next
        ' AddCarDepartment (MSSQLDB.vb:81-82): the new node's identity comes back and becomes its Did.
        Dim ID As Object = DBCommon.ExecuteScalar("insert into DepartmentCar(Department,DType,Did) values(N'A区',0,N'A区" & Now.ToString & "') declare @ID numeric select @ID=SCOPE_IDENTITY()  Update DepartmentCar set Did=@ID where ID=@ID select @ID")
        ' The insert first gives Did a value made unique with the current time, then sets it to
        ' the row's SCOPE_IDENTITY. If the identity came back as 12, for example, ID.ToString is
        ' "12", and looking up Did N'12' must find the node named "A区".
        Assert.Equal("A区", DBCommon.ExecuteScalar("select Department from DepartmentCar where Did=N'" & ID.ToString & "'"))
    End Sub

    ' frm_InputExcel.vb:139-195: tbInput filled row by row from the sheet (@p0..), then the procedure of the
    ' kind: houses (0) and shops (1) as House rows, car places as CarPlace rows, each under a tree node of its
    ' own (DType 1, Did = its ID) below the department of column B (DType 0). A second import adds nothing.
    <Fact>
    Public Sub ImportProcedures_TurnSheetRowsIntoHousesShopsAndCarPlaces()
        ' In each array, element 0 is the procedure call and elements 1 to 20 are the sheet's
        ' cells for columns A to T. The cells are passed in as strings, as frm_InputExcel reads
        ' them.
        Dim Sheets As String()() = {
            New String() {"exec calcInputExcel 0", "101", "1栋", "88", "张三", "13800000001", "三房", "2020-05-01", "70", "1", "0", "", "", "", "", "", "", "", "", "", ""},
            New String() {"exec calcInputExcel 1", "S1", "商业街", "40", "李四", "", "", "", "", "2", "1", "", "", "", "李记", "李", "餐饮", "", "", "李老板", "13900000002"},
            New String() {"exec calcInputExcelCar ", "P1", "地下车库", "12", "王五", "", "", "", "", "3", "0", "", "粤A12345", "1", "", "", "", "", "87654321", "1", "2025-01-01"}}
        ' The same three sheets are imported twice. The single-row and joined results checked
        ' below would show duplicates if the second round added any rows.
        For Round As Integer = 1 To 2
            For Each Sheet As String() In Sheets
                Using Conn As DbConnection = DBFactory.CreateConnection
                    Conn.Open()
                    Using Comm As DbCommand = Conn.CreateCommand
                        ' Truncating first leaves tbInput holding only this sheet's row, so each
                        ' procedure reads just the row meant for it.
                        Comm.CommandText = "truncate table tbInput"
                        Comm.ExecuteNonQuery()
                        Dim Names As New List(Of String), Values As New List(Of String)
                        For j As Integer = 1 To Sheet.Length - 1
                            ' Column letters come from the cell position: j = 1 gives ChrW(65) =
                            ' "A", and j = 20 gives "T".
                            Names.Add(ChrW(64 + j))
                            ' An empty cell becomes the literal NULL instead of a parameter. In
                            ' the first sheet, for example, j = 11 is empty, so column K gets NULL
                            ' and no @p10 is created. Parameter names follow j, so these gaps need
                            ' no renumbering.
                            If Sheet(j) = "" Then Values.Add("NULL") : Continue For
                            Dim Param As DbParameter = Comm.CreateParameter()
                            Param.ParameterName = "@p" & (j - 1)
                            ' Values go in as strings, so SQL Server converts them to each tbInput
                            ' column's type when the row is inserted.
                            Param.Value = Sheet(j)
                            Comm.Parameters.Add(Param)
                            Values.Add(Param.ParameterName)
                        Next
                        Comm.CommandText = "insert into tbInput(" & String.Join(",", Names) & ") values (" & String.Join(",", Values) & ")"
                        Comm.ExecuteNonQuery()
                        ' The parameters are cleared so the procedure call, run on the same
                        ' command, sends no leftover values from the insert.
                        Comm.Parameters.Clear()
                        ' calcInputExcel takes the kind as its argument, 0 for houses and 1 for
                        ' shops. calcInputExcelCar takes no argument.
                        Comm.CommandText = Sheet(0)
                        Comm.ExecuteNonQuery()
                    End Using
                End Using
            Next
        Next
        ' LoadHousePageExetutor (MSSQLDB.vb:292-293) and LoadCarPlacePage (MSSQLDB.vb:492-498) join on these nodes.
        Dim Rows = Function(Sql As String) String.Join("|", DBCommon.GetDatatable(Sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
        Assert.Equal("1栋\101,1,0,0,88,张三,1,|商业街\S1,1,1,1,40,李四,2,13900000002",
                     Rows("select DepartmentHouse.Department,DType,Flag,DepType,HSize,OwnerName,HFeeRatio,BossPhone from House left join DepartmentHouse ON DepartmentHouse.Did=House.Department where HNo IN(N'101',N'S1') order by HNo"))
        ' CarNo, CarStyle, CardNo and CardState come from columns L, M, R and S. CardState reads
        ' as True, so the "1" in column S was stored as a bit value.
        Assert.Equal("地下车库\P1,1,粤A12345,1,87654321,True", Rows("select DepartmentCar.Department,DType,CarNo,CarStyle,CardNo,CardState from CarPlace left join DepartmentCar ON DepartmentCar.Did=CarPlace.Department where PlaceNo=N'P1'"))
        ' Each column-B department exists exactly once with DType 0, even after two imports. A
        ' duplicated parent node would add a third entry here.
        Assert.Equal("0|0", Rows("select DType from DepartmentHouse where Department=N'1栋' union all select DType from DepartmentCar where Department=N'地下车库'"))
        ' The column G text "2020-05-01" must arrive in HJFDate as a date.
        Assert.Equal(#5/1/2020#, DBCommon.ExecuteScalar("select HJFDate from House where HNo=N'101'"))
        ' No tree node may be left with a NULL Did, since the house and car-place pages join on
        ' Did to find each row's department.
        Assert.Equal(0, DBCommon.ExecuteScalar("select count(*) from DepartmentHouse where Did IS NULL"))
    End Sub
End Class
