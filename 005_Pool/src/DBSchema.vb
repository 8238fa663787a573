Imports System.Data.SqlClient

''' <summary>
''' The program's database: every table its SQL names, with the columns it reads and writes, the view
''' VDetaiFeeCommon and the Excel import (table tbInput, procedures calcInputExcel and
''' calcInputExcelCar). CreateDatabase and UpdateDatabase share it.
''' </summary>
Partial Public Class DBFactory
    ' Each object once: its name and the batch that creates it. CREATE VIEW and CREATE PROCEDURE must
    ' begin their batch, so every object is a batch of its own. No column beyond those the code uses:
    ' many joins name columns unqualified. Department columns hold the tree node's Did as text.
    ' PersonDoorAccession keeps one row per door of a person: a new person's rights, stored by the door
    ' tree's upload before 确定, come again in AddOwner.
    ' The Excel import: frm_InputExcel fills tbInput A, B, ... from the sheet's columns and runs
    ' calcInputExcel 0 (houses) or 1 (shops), or calcInputExcelCar. A is the house, shop or car place
    ' number, B its department; then the columns of AddHouse (MSSQLDB.vb), resp. AddCarPlace, in their
    ' order: C HSize, D OwnerName, E OwnerPhone, F HStyle, G HJFDate, H HLife, I HFeeRatio, J HRentState,
    ' K Note, and for houses and shops L FamilyPhone, M Email, N FullName, O ShortName, P Products,
    ' Q WorkTimeBegin, R WorkTimeEnd, S BossName, T BossPhone; for car places L CarNo, M CarStyle,
    ' N CarColor, O CarUserName, P CarUserPhone, Q CarUserEmail, R CardNo, S CardState, T CardExpireDate.
    ' An empty cell gives what an entity left unset gives: '' for text, 0 for numbers, NULL for dates.
    Private Shared ReadOnly Schema As String(,) = {
        {"DepartmentHouse", "CREATE TABLE [DepartmentHouse]([ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [Department] nvarchar(255), [DType] int, [Did] nvarchar(300), [Flag] int)"},
        {"DepartmentCar", "CREATE TABLE [DepartmentCar]([ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [Department] nvarchar(255), [DType] int, [Did] nvarchar(300))"},
        {"DepartmentTerminal", "CREATE TABLE [DepartmentTerminal]([ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [Department] nvarchar(255), [DType] int, [Did] nvarchar(300))"},
        {"House", "CREATE TABLE [House]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [HNo] nvarchar(50), [Department] nvarchar(50), [DepType] int, " &
            "[HSize] float, [OwnerName] nvarchar(50), [OwnerPhone] nvarchar(50), [HStyle] nvarchar(50), [HJFDate] datetime, [HLife] nvarchar(50), [HFeeRatio] int, " &
            "[HRentState] int, [Note] nvarchar(255), [FamilyPhone] nvarchar(50), [Email] nvarchar(100), [FullName] nvarchar(100), [ShortName] nvarchar(50), " &
            "[Products] nvarchar(255), [WorkTimeBegin] datetime, [WorkTimeEnd] datetime, [BossName] nvarchar(50), [BossPhone] nvarchar(50))"},
        {"Persons", "CREATE TABLE [Persons]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [UserID] bigint, [UserName] nvarchar(50), [CardNo] nvarchar(50), " &
            "[CardType] int, [CheckExpire] bit, [CardExpireFrom] datetime, [CardExpireDate] datetime, [CardState] int, [PersonalPassword] nvarchar(50), " &
            "[LiftGroup] int, [Sex] int, [Department] nvarchar(50), [DepType] int, [Email] nvarchar(100), [CredentialNo] nvarchar(50), [BirthDate] datetime, " &
            "[Nation] nvarchar(50), [BirthPlace] nvarchar(255), [PersonalPhone] nvarchar(50), [FamilyPhone] nvarchar(50), [IsOwner] bit, [IsRenter] bit, " &
            "[Note] nvarchar(255), [CarNo] nvarchar(50), [CarStyle] int, [CarColor] nvarchar(50), [CarPlaceNo] nvarchar(50), [CarBrand] nvarchar(50), " &
            "[CarBrandMinor] nvarchar(50), [AddDate] datetime DEFAULT (getdate()), [Operator] nvarchar(50), [carFeeRatiobz] int)"},
        {"CarPlace", "CREATE TABLE [CarPlace]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [PlaceNo] nvarchar(50), [Department] nvarchar(50), [HSize] real, " &
            "[OwnerName] nvarchar(50), [OwnerPhone] nvarchar(50), [HStyle] nvarchar(50), [HJFDate] datetime, [HLife] nvarchar(50), [HFeeRatio] int, " &
            "[HRentState] int, [Note] nvarchar(255), [CarNo] nvarchar(50), [CarStyle] int, [CarColor] nvarchar(50), [CarUserName] nvarchar(50), " &
            "[CarUserPhone] nvarchar(50), [CarUserEmail] nvarchar(100), [CardNo] nvarchar(50), [CardState] bit, [CardExpireDate] datetime)"},
        {"Person_Photo", "CREATE TABLE [Person_Photo]([UserID] bigint, [Photo] varbinary(max))"},
        {"PersonDoorAccession", "CREATE TABLE [PersonDoorAccession]([UserID] bigint, [DoorID] int, PRIMARY KEY([UserID], [DoorID]) WITH (IGNORE_DUP_KEY = ON))"},
        {"PersonDoorAccessionBlueIn", "CREATE TABLE [PersonDoorAccessionBlueIn]([UserID] bigint, [DoorID] int)"},
        {"PersonDoorAccessionBlueOut", "CREATE TABLE [PersonDoorAccessionBlueOut]([UserID] bigint, [DoorID] int)"},
        {"PersonFloorAccession", "CREATE TABLE [PersonFloorAccession]([UserID] bigint, [FloorData] varbinary(max))"},
        {"Terminal", "CREATE TABLE [Terminal]([TerminalID] int NOT NULL, [TerminalName] nvarchar(50), [Department] nvarchar(50), [Note] nvarchar(255))"},
        {"Door", "CREATE TABLE [Door]([DoorID] int NOT NULL, [DoorName] nvarchar(50), [TerminalID] int, [DoorIndex] int, [DoorType] int, [CameraIN] nvarchar(50), " &
            "[CameraOut] nvarchar(50), [Note] nvarchar(255), [DefaultCamera] int, [BindInfo] nvarchar(50))"},
        {"Group", "CREATE TABLE [Group]([GroupID] int NOT NULL, [GroupName] nvarchar(50), [Note] nvarchar(255), [IsFixed] int, [IsLift] int)"},
        {"GroupAccession", "CREATE TABLE [GroupAccession]([GroupID] int, [DoorID] int, [Accessible] bit, [TimeZoneID] int)"},
        {"GroupMapping", "CREATE TABLE [GroupMapping]([BigGroupID] int, [GroupID] int, [TerminalID] int, [DoorIndex] int, [TZIndex] int, [Accessible] int, [FloorData] varchar(max))"},
        {"FloorAccession", "CREATE TABLE [FloorAccession]([GroupID] int, [FloorData] varbinary(max), [FloorStr] nvarchar(1000))"},
        {"FloorStartNumber", "CREATE TABLE [FloorStartNumber]([ElevatorID] int, [StartNumber] int)"},
        {"TimeZone", "CREATE TABLE [TimeZone]([TimeZoneID] int NOT NULL, [Name] nvarchar(50))"},
        {"MapPhoto", "CREATE TABLE [MapPhoto]([MapID] int NOT NULL, [Name] nvarchar(50), [Photo] varbinary(max), [Note] nvarchar(255))"},
        {"MapPoint", "CREATE TABLE [MapPoint]([MapID] int, [DoorID] int, [X] int, [Y] int)"},
        {"EventColor", "CREATE TABLE [EventColor]([EventCode] int, [ColorCode] int)"},
        {"DoorLog", "CREATE TABLE [DoorLog]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [DateTime] datetime, [TerminalID] int, [DoorNo] int, [LogIndex] bigint, " &
            "[UserID] bigint, [EmployeeID] nvarchar(50), [CardNo] nvarchar(50), [EventAlarmCode] nvarchar(100), [InOutIndication] nvarchar(100), " &
            "[VerificationSource] nvarchar(100), [EventID] int, [InOutID] int, [VerificationID] int, [LogArrivalDateTime] datetime, [FKeyID] int, [DepType] int, [Note] nvarchar(255))"},
        {"DoorCaptured", "CREATE TABLE [DoorCaptured]([DateTime] datetime, [TerminalID] int, [DoorNo] int, [LogIndex] bigint, [CapturedImage] varbinary(max), [UserID] bigint)"},
        {"SystemLog", "CREATE TABLE [SystemLog]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [UserName] nvarchar(50), [ClientIP] nvarchar(50), " &
            "[LogDate] datetime DEFAULT (getdate()), [Operation] nvarchar(255), [Detail] nvarchar(max))"},
        {"SMSLog", "CREATE TABLE [SMSLog]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [Phone] nvarchar(100), [Memo] nvarchar(255), [IsSuccess] bit, " &
            "[Message] nvarchar(max), [SendReason] nvarchar(255), [PersonID] bigint, [DepType] int, [Note] nvarchar(255), [LogType] int, [AddDate] datetime DEFAULT (getdate()))"},
        {"DetailFeeOwner", "CREATE TABLE [DetailFeeOwner](" & FeeDetailColumns & ")"},
        {"DetailFeeStaticCar", "CREATE TABLE [DetailFeeStaticCar](" & FeeDetailColumns & ")"},
        {"DetailFeeTempCar", "CREATE TABLE [DetailFeeTempCar]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [CardNo] nvarchar(50), [InTime] datetime, [OutTime] datetime, " &
            "[Amount] decimal(18,2), [FeeID] int, [Memo] nvarchar(255), [Operator] nvarchar(50), [Flag] int DEFAULT (0), [FeeState] int DEFAULT (0), " &
            "[AddDate] datetime DEFAULT (getdate()), [Note] nvarchar(255))"},
        {"DetailFeeOwnerWater", "CREATE TABLE [DetailFeeOwnerWater]([id] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [HouseID] bigint, [scchaobiaoDate] datetime, " &
            "[scFeeValue] float, [chaobiaoDate] datetime, [FeeValue] float, [FeeWaterValue] float, [Amount] float, [AmountTotal] decimal(18,2), " &
            "[AddDate] datetime DEFAULT (getdate()), [Flag] int DEFAULT (0), [Operator] nvarchar(50))"},
        {"DetailFeeOwnerPower", "CREATE TABLE [DetailFeeOwnerPower]([id] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [HouseID] bigint, [scchaobiaoDate] datetime, " &
            "[scFeeValue] float, [scFeeValueGu] float, [chaobiaoDate] datetime, [FeeValue] float, [FeeValueGu] float, [FeePowerValue] float, [FeePowerValueGu] float, " &
            "[Amount] float, [AmountGu] float, [AmountTotal] decimal(18,2), [AddDate] datetime DEFAULT (getdate()), [Flag] int DEFAULT (0), [Operator] nvarchar(50))"},
        {"DetaiFeeCommon", "CREATE TABLE [DetaiFeeCommon]([id] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [HouseID] bigint, [fcIndate] datetime, [fcOutdate] datetime, " &
            "[fcFee] decimal(18,2), [adddate] datetime DEFAULT (getdate()), [flag] int DEFAULT (0), [Operator] nvarchar(50), [feeStyle] nvarchar(50))"},
        {"DetaiFeeCommonStaticCar", "CREATE TABLE [DetaiFeeCommonStaticCar]([id] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [HouseID] bigint, [fcIndate] datetime, " &
            "[fcOutdate] datetime, [fcFee] decimal(18,2), [adddate] datetime DEFAULT (getdate()), [flag] int DEFAULT (0), [Operator] nvarchar(50), [feeStyle] int)"},
        {"FeeHouse", "CREATE TABLE [FeeHouse]([FID] int NOT NULL, [FName] nvarchar(50), [FValue] decimal(18,2), [Note] nvarchar(255))"},
        {"FeeCompany", "CREATE TABLE [FeeCompany]([FID] int NOT NULL, [FName] nvarchar(50), [FValue] decimal(18,2), [Note] nvarchar(255))"},
        {"FeeCar", "CREATE TABLE [FeeCar]([FID] int NOT NULL, [FName] nvarchar(50), [FValue] decimal(18,2), [FCarType] int, [FCountNumber] int, [FCountUnit] int, [Note] nvarchar(255))"},
        {"FeeTempCar", "CREATE TABLE [FeeTempCar]([FID] int NOT NULL, [FName] nvarchar(50), [FStartTime] int, [FEndTime] int, [FValue] decimal(18,2))"},
        {"Visitor", "CREATE TABLE [Visitor]([ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [UserName] nvarchar(50), [Sex] nvarchar(10), [Address] nvarchar(255), " &
            "[CardNo] nvarchar(50), [CredentialNo] nvarchar(50), [CredentialType] int, [WorkUnit] nvarchar(255), [Reason] nvarchar(255), [TotalNumber] int, [CarType] int, " &
            "[CarNo] nvarchar(50), [Belonging] nvarchar(255), [Note] nvarchar(255), [OwnerID] bigint, [ReferID] nvarchar(36), [AddDate] datetime DEFAULT (getdate()), [OutDate] datetime)"},
        {"VisitorPhoto", "CREATE TABLE [VisitorPhoto]([ID] bigint, [Photo] varbinary(max))"},
        {"VisitorMinor", "CREATE TABLE [VisitorMinor]([UserName] nvarchar(50), [Sex] nvarchar(10), [Address] nvarchar(255), [CardNo] nvarchar(50), [CredentialNo] nvarchar(50), " &
            "[CredentialType] int, [Belonging] nvarchar(255), [Note] nvarchar(255), [UniqueID] nvarchar(36), [VisitorID] bigint)"},
        {"VisitorMinorPhoto", "CREATE TABLE [VisitorMinorPhoto]([UniqueID] nvarchar(36), [Photo] varbinary(max))"},
        {"VisitorCardNoStatus", "CREATE TABLE [VisitorCardNoStatus]([UserID] int, [CardNo] nvarchar(50))"},
        {"Users", "CREATE TABLE [Users]([UserName] nvarchar(50) NOT NULL, [NickName] nvarchar(50), [Password] nvarchar(100), [RoleID] int, [Note] nvarchar(255))"},
        {"Roles", "CREATE TABLE [Roles]([RoleID] int NOT NULL, [RoleName] nvarchar(50), [Note] nvarchar(255))"},
        {"RoleAccession", "CREATE TABLE [RoleAccession]([RoleID] int, [ModuleID] int, [Accession] int, [Note] nvarchar(255))"},
        {"RoleDepartment", "CREATE TABLE [RoleDepartment]([RoleID] int, [DepartmentID] bigint, [DepType] int)"},
        {"RoleTerminal", "CREATE TABLE [RoleTerminal]([RoleID] int, [TerminalList] nvarchar(max))"},
        {"sysPara", "CREATE TABLE [sysPara]([Flag] int, [Data] varbinary(max), [psnCardType] int, [carCardType] int)"},
        {"sysSetting", "CREATE TABLE [sysSetting]([Para] int, [ParaValue] nvarchar(max))"},
        {"sysblue", "CREATE TABLE [sysblue]([NO] int, [SName] nvarchar(50), [stype] int)"},
        {"Devices", "CREATE TABLE [Devices]([ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [Department] nvarchar(50), [DeviceNO] nvarchar(50), [DeviceName] nvarchar(50), " &
            "[DeviceMoney] decimal(18,2), [DeviceStyle] nvarchar(50), [DevicePos] nvarchar(255), [DeviceCount] int, [DeviceFactory] nvarchar(100), " &
            "[DeviceFactoryLinker] nvarchar(50), [DeviceMan] nvarchar(50), [DeviceManTel] nvarchar(50), [DeviceClean] nvarchar(100), [DeviceCleanLinker] nvarchar(50), " &
            "[DeviceCleanTel] nvarchar(50), [DeviceCleanDay] int, [DeviceText] nvarchar(255), [DeviceSms] int, [adddate] datetime, [Operator] nvarchar(50))"},
        {"DevicesWB", "CREATE TABLE [DevicesWB]([ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [DeviceID] int, [DeviceDate] datetime, [DeviceAddr] nvarchar(255), " &
            "[DeviceBaoyang] nvarchar(255), [DeviceResult] nvarchar(255), [DeviceBug] nvarchar(255), [DeviceProject] nvarchar(255), [DeviceFactory] nvarchar(100), " &
            "[DeviceText] nvarchar(255), [adddate] datetime, [Operator] nvarchar(50))"},
        {"Guanggao", "CREATE TABLE [Guanggao]([ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [Department] nvarchar(50), [GuanggaoNO] nvarchar(50), [GuanggaoName] nvarchar(50), " &
            "[GuanggaoPos] nvarchar(255), [GuanggaoSize] nvarchar(50), [GuanggaoMoney] decimal(18,2), [GuanggaoText] nvarchar(255), [adddate] datetime, [Operator] nvarchar(50))"},
        {"GuanggaoWB", "CREATE TABLE [GuanggaoWB]([ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [GuanggaoID] int, [GuanggaoClient] nvarchar(100), [GuanggaoTel] nvarchar(50), " &
            "[GuanggaoContent] nvarchar(255), [GuanggaoBegin] datetime, [GuanggaoEnd] datetime, [GuanggaoMoney] decimal(18,2), [GuanggaoText] nvarchar(255), [adddate] datetime, [Operator] nvarchar(50))"},
        {"tbInput", "CREATE TABLE [tbInput](" & String.Join(", ", Enumerable.Range(0, 26).Select(Function(i) "[" & ChrW(65 + i) & "] nvarchar(255)")) & ")"},
        {"VDetaiFeeCommon", "CREATE VIEW [VDetaiFeeCommon] AS " &
            "SELECT fcFee, adddate AS AddDate, CASE feeStyle WHEN '0' THEN 0 WHEN '1' THEN 1 END AS feeStyle FROM DetaiFeeCommon WHERE feeStyle IN ('0','1') " &
            "UNION ALL SELECT fcFee, adddate, feeStyle FROM DetaiFeeCommonStaticCar"},
        {"calcInputExcel", "CREATE PROCEDURE [calcInputExcel] @Kind int AS " &
            ImportNodes("DepartmentHouse", "Flag=@Kind", ",Flag", ",@Kind", "") &
            "INSERT INTO House(HNo,Department,DepType,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,Note,FamilyPhone,Email,FullName," &
            "ShortName,Products,WorkTimeBegin,WorkTimeEnd,BossName,BossPhone) " &
            "SELECT A,Dep.ID,@Kind,ISNULL(NULLIF(C,''),0),ISNULL(D,''),ISNULL(E,''),ISNULL(F,''),NULLIF(G,''),ISNULL(H,''),ISNULL(NULLIF(I,''),0)," &
            "ISNULL(NULLIF(J,''),0),ISNULL(K,''),ISNULL(L,''),ISNULL(M,''),ISNULL(N,''),ISNULL(O,''),ISNULL(P,''),NULLIF(Q,''),NULLIF(R,''),ISNULL(S,''),ISNULL(T,'') " &
            "FROM tbInput JOIN DepartmentHouse Dep ON Dep.Flag=@Kind AND Dep.DType=1 AND Dep.Did IS NULL AND Dep.Department=tbInput.B+'\'+tbInput.A " &
            "UPDATE DepartmentHouse SET Did=ID WHERE Did IS NULL"},
        {"calcInputExcelCar", "CREATE PROCEDURE [calcInputExcelCar] AS " &
            ImportNodes("DepartmentCar", "1=1", "", "", " AND NOT EXISTS(SELECT * FROM CarPlace WHERE PlaceNo=tbInput.A)") &
            "INSERT INTO CarPlace(PlaceNo,Department,HSize,OwnerName,OwnerPhone,HStyle,HJFDate,HLife,HFeeRatio,HRentState,Note,CarNo,CarStyle,CarColor," &
            "CarUserName,CarUserPhone,CarUserEmail,CardNo,CardState,CardExpireDate) " &
            "SELECT A,Dep.ID,ISNULL(NULLIF(C,''),0),ISNULL(D,''),ISNULL(E,''),ISNULL(F,''),NULLIF(G,''),ISNULL(H,''),ISNULL(NULLIF(I,''),0),ISNULL(NULLIF(J,''),0)," &
            "ISNULL(K,''),ISNULL(L,''),ISNULL(NULLIF(M,''),0),ISNULL(N,''),ISNULL(O,''),ISNULL(P,''),ISNULL(Q,''),ISNULL(R,''),ISNULL(NULLIF(S,''),0),NULLIF(T,'') " &
            "FROM tbInput JOIN DepartmentCar Dep ON Dep.DType=1 AND Dep.Did IS NULL AND Dep.Department=tbInput.B+'\'+tbInput.A " &
            "UPDATE DepartmentCar SET Did=ID WHERE Did IS NULL"}}

    Private Const FeeDetailColumns As String = "[ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [HouseID] bigint, [FeeStyle] int, [FeeID] int, [FeeValue] decimal(18,2), " &
        "[Amount] decimal(18,2), [AmountLeft] decimal(18,2), [RawAmount] int, [BeginDate] datetime, [ExpireDate] datetime, [DiscountType] smallint, " &
        "[DiscountAmount] decimal(18,2), [Memo] nvarchar(255), [Note] nvarchar(255), [Operator] nvarchar(50), [Flag] int DEFAULT (0), [DepType] int, " &
        "[FeeState] int DEFAULT (0), [AddDate] datetime DEFAULT (getdate())"

    ' The time zones a new database lists (TimeZoneID = position): 0 never, 1 all day, the zone
    ' Terminal.vb gives each door of a new group.
    Private Shared ReadOnly TimeZones As String() = {"无", "全天"}

    ' The Bluetooth entrances (sysblue stype 0: 入口1, 入口2, ...) and exits (stype 1: 出口1, ...) a
    ' database gets when it has none: four of each, NO 1 to 4. frm_OwnerCarBlue only renames them and
    ' frm_OwnerCarAdd only lists them, so these rows are all a database has.
    Private Const BlueDoorCount As Integer = 4

    ''' <summary>
    ''' The tree nodes an import adds, as the program's tree adds them: the department B (DType 0) and
    ''' under it one node A (DType 1) for each new row, both with Did NULL until the import gives each
    ''' its ID as Did, the way AddCarDepartment does. Rows without A or B, and rows whose node exists,
    ''' are left out.
    ''' </summary>
    Private Shared Function ImportNodes(ByVal Table As String, ByVal Tree As String, ByVal FlagColumn As String, ByVal FlagValue As String, ByVal Skip As String) As String
        Dim Rows As String = " FROM tbInput WHERE ISNULL(A,'')<>'' AND ISNULL(B,'')<>'' AND NOT EXISTS(SELECT * FROM " & Table & " WHERE " & Tree & " AND Department="
        Return "INSERT INTO " & Table & "(Department,DType" & FlagColumn & ") SELECT DISTINCT B,0" & FlagValue & Rows & "tbInput.B) " &
            "INSERT INTO " & Table & "(Department,DType" & FlagColumn & ") SELECT DISTINCT B+'\'+A,1" & FlagValue & Rows & "tbInput.B+'\'+tbInput.A)" & Skip & " "
    End Function

    ''' <summary>
    ''' Run by frm_DatabaseConnection right after CREATE DATABASE, on its command whose connection is
    ''' still open on master: moves that connection to the new database and creates the schema there.
    ''' </summary>
    Public Shared Sub CreateDatabase(ByVal DBName As String, ByVal Cmd As SqlCommand)
        Cmd.Connection.ChangeDatabase(DBName)
        UpdateDatabase(Cmd)
    End Sub

    ''' <summary>
    ''' Run by DBHelp.ini at every start, on a command open on the program's database: creates every
    ''' table, view and procedure that is missing and leaves the others as they are. A new TimeZone
    ''' table gets its rows, an empty sysblue its entrances and exits; sysPara stays empty (Law.ini
    ''' starts the trial only on an empty sysPara and ends the program on rows without a trial record).
    ''' </summary>
    Public Shared Sub UpdateDatabase(ByVal Cmd As SqlCommand)
        For i As Integer = 0 To Schema.GetLength(0) - 1
            Cmd.Parameters.Clear()
            Cmd.CommandText = "select count(*) from sysobjects where name=@Name"
            Cmd.Parameters.AddWithValue("@Name", Schema(i, 0))
            If CInt(Cmd.ExecuteScalar) > 0 Then Continue For
            Cmd.Parameters.Clear()
            Cmd.CommandText = Schema(i, 1)
            Cmd.ExecuteNonQuery()
            If Schema(i, 0) = "TimeZone" Then
                Cmd.CommandText = "insert into [TimeZone](TimeZoneID,Name) values(@TimeZoneID,@Name)"
                For ID As Integer = 0 To TimeZones.Length - 1
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@TimeZoneID", ID)
                    Cmd.Parameters.AddWithValue("@Name", TimeZones(ID))
                    Cmd.ExecuteNonQuery()
                Next
            End If
        Next
        Cmd.Parameters.Clear()
        Cmd.CommandText = "select count(*) from sysblue"
        If CInt(Cmd.ExecuteScalar) = 0 Then
            Cmd.CommandText = "insert into sysblue([NO],SName,stype) values(@NO,@SName,@stype)"
            For SType As Integer = 0 To 1
                For No As Integer = 1 To BlueDoorCount
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NO", No)
                    Cmd.Parameters.AddWithValue("@SName", If(SType = 0, "入口", "出口") & No)
                    Cmd.Parameters.AddWithValue("@stype", SType)
                    Cmd.ExecuteNonQuery()
                Next
            Next
            Cmd.Parameters.Clear()
        End If
    End Sub
End Class
