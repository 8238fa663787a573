' Declares the storage contract the program calls for persisted data. It groups add, update,
' delete, load and exists operations for fee ratios, departments, owners, houses, car places,
' fees, terminals, doors, lift groups, maps, visitors, logs, roles, users, floor data and system
' parameters. Results come back either as DataTable rows for grids or as DBData entities for
' single records. Every paged load shares one signature: page number, page size, find string, a
' ByRef total filled in by the implementation, and an untyped extra argument. The Imports brings
' in ExecuteArgz for the door log and image saves.
Imports TaldaLia.Service
''' <summary>
''' Interface members are public by language rule, so an implementing class must supply every member
''' below before it compiles.
''' </summary>
Public Interface iDBStore

    ''' <summary>
    ''' Takes no arguments and returns nothing, so any setup it performs can report failure only by
    ''' throwing or through shared state.
    ''' </summary>
    Sub ini()
    '取UserID
    Function GetOneAvailableUserID() As UInt32


#Region "车位收费比例临时车"
    ''' <summary>
    ''' Each fee-ratio set below has the same shape: Add and Update take the entity, IsExist answers
    ''' for an Integer key, Load returns all rows as a DataTable, and Delete removes by Integer FID.
    ''' </summary>
    Sub AddFeeRatioHouse(ByVal En As DBData.FeeRatio)
    Sub UpdateFeeRatioHouse(ByVal En As DBData.FeeRatio)
    Function IsExistFeeRatioHouse(ByVal ID As Integer) As Boolean
    Function LoadFeeRatioHouse() As DataTable
    Sub DeleteFeeRatioHouse(ByVal FID As Integer)
#End Region

#Region "车位收费比例单位车"
    ''' <summary>
    ''' Company ratios reuse DBData.FeeRatio, the same type as the house set, so the entity alone
    ''' does not tell the two sets apart; the member called does.
    ''' </summary>
    Sub AddFeeRatioCompany(ByVal En As DBData.FeeRatio)
    Sub UpdateFeeRatioCompany(ByVal En As DBData.FeeRatio)
    Function IsExistFeeRatioCompany(ByVal ID As Integer) As Boolean
    Function LoadFeeRatioCompany() As DataTable
    Sub DeleteFeeRatioCompany(ByVal FID As Integer)
#End Region

#Region "临时车收费比例"
    ''' <summary>
    ''' Temporary-car ratios use their own FeeRatioTempCar type instead of FeeRatio.
    ''' </summary>
    Sub AddFeeRatioTempCar(ByVal En As DBData.FeeRatioTempCar)
    Sub UpdateFeeRatioTempCar(ByVal En As DBData.FeeRatioTempCar)
    Function IsExistFeeRatioTempCar(ByVal ID As Integer) As Boolean
    Function LoadFeeRatioTempCar() As DataTable
    Sub DeleteFeeRatioTempCar(ByVal FID As Integer)
#End Region


    Sub AddFeeRatioCar(ByVal En As DBData.FeeRatioCar)
    Sub UpdateFeeRatioCar(ByVal En As DBData.FeeRatioCar)
    Function IsExistFeeRatioCar(ByVal ID As Integer) As Boolean
    Function LoadFeeRatioCar() As DataTable
    Sub DeleteFeeRatioCar(ByVal FID As Integer)
    Function GetFeeRatioCarByCarPlaceNo(ByVal PlaceNo As String) As DBData.FeeRatioCar
    ''' <summary>
    ''' Fid arrives as a String here, while IsExistFeeRatioCar and DeleteFeeRatioCar take an
    ''' Integer, so a caller holding one form must convert to the other.
    ''' </summary>
    Function GetFeeRatioCarByCarFid(ByVal Fid As String) As DBData.FeeRatioCar


    ''' <summary>
    ''' Six department families share CommonDepartment. Each Update receives the old department name
    ''' alongside the entity, so a rename can still locate the existing row by its previous name.
    ''' </summary>
    Function AddOwnerDepartment(ByVal En As DBData.CommonDepartment) As String
    Sub UpdateOwnerDepartment(ByVal En As DBData.CommonDepartment, ByVal OldDep As String)
    Function LoadOwnerDepartment() As DataTable
    Sub DeleteOwnerDepartment(ByVal En As DBData.CommonDepartment)

    Function AddDevicesDepartment(ByVal En As DBData.CommonDepartment) As String
    Sub UpdateDevicesDepartment(ByVal En As DBData.CommonDepartment, ByVal OldDep As String)
    Function LoadDevicesDepartment() As DataTable
    Sub DeleteDevicesDepartment(ByVal En As DBData.CommonDepartment)

    Function AddGuanggaoDepartment(ByVal En As DBData.CommonDepartment) As String
    Sub UpdateGuanggaoDepartment(ByVal En As DBData.CommonDepartment, ByVal OldDep As String)
    Function LoadGuanggaoDepartment() As DataTable
    Sub DeleteGuanggaoDepartment(ByVal En As DBData.CommonDepartment)

    Function AddCompanyDepartment(ByVal En As DBData.CommonDepartment) As String
    Sub UpdateCompanyDepartment(ByVal En As DBData.CommonDepartment, ByVal OldDep As String)
    Function LoadCompanyDepartment() As DataTable
    Sub DeleteCompanyDepartment(ByVal En As DBData.CommonDepartment)

    Function AddCarDepartment(ByVal En As DBData.CommonDepartment) As String
    Sub UpdateCarDepartment(ByVal En As DBData.CommonDepartment, ByVal OldDep As String)
    Function LoadCarDepartment() As DataTable
    Sub DeleteCarDepartment(ByVal En As DBData.CommonDepartment)

    Function AddTerminalDepartment(ByVal En As DBData.CommonDepartment) As String
    Sub UpdateTerminalDepartment(ByVal En As DBData.CommonDepartment, ByVal OldDep As String)
    Function LoadTerminalDepartment() As DataTable
    ''' <summary>
    ''' Only the terminal family offers a load filtered by Para.TypeOfDoor.
    ''' </summary>
    Function LoadTerminalDepartmentByDoorType(ByVal DoorT As Para.TypeOfDoor) As DataTable
    Sub DeleteTerminalDepartment(ByVal En As DBData.CommonDepartment)


    Sub AddOwner(ByVal En As DBData.Owner)
    ''' <summary>
    ''' The photo choice travels as a separate flag rather than being inferred from the entity's
    ''' Photo field.
    ''' </summary>
    Sub UpdateOwner(ByVal En As DBData.Owner, ByVal UpdatePhoto As Boolean)

    ''' <summary>
    ''' TotalCount is ByRef so the implementation writes the full match count back into the caller's
    ''' variable. For example, 45 matches with PageSize 20 gives a caller three pages by ceiling
    ''' division. The contract does not fix whether CurrentPage counts from 0 or 1, and Obj is
    ''' untyped, so both conventions belong to each implementation and its callers.
    ''' </summary>
    Function LoadOwnerPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadOwnerCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadCompanyEmployeePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadCompanyCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable

    ''' <summary>
    ''' The LoadAll forms return the whole filtered set in one table, without paging or a total
    ''' count.
    ''' </summary>
    Function LoadAllCar(ByVal FindStr As String) As DataTable
    Function LoadAllOwner(ByVal FindStr As String) As DataTable
    Function LoadAllOwnerPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadAllCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    ''' <summary>
    ''' Deletion is keyed by three separate values instead of an Owner entity, so a caller needs the
    ''' user ID, name and person type at hand.
    ''' </summary>
    Sub DeleteOwner(ByVal UserID As ULong, ByVal UserName As String, ByVal DepType As Para.TypeOfPerson)
    Function IsOwnerCardNoInUsing(ByVal CardNo As String) As Boolean
    Function IsOwnerUserIDInUsing(ByVal UserID As UInt32) As Boolean
    Function IsOwnerCarNoInUsing(ByVal CarNo As String) As Boolean
    Function IsOwnerCarNoInUsingExceptMe(ByVal CarNo As String, ByVal PlaceNo As String) As Boolean
    ''' <summary>
    ''' System.Drawing.Image is IDisposable, so the caller that receives it owns it and should
    ''' dispose it when done; the same holds for the other Image-returning members.
    ''' </summary>
    Function GetOwnerPhotoByUserID(ByVal OwnerID As ULong) As System.Drawing.Image

    Function GetOneOwnerEntityByCardNo(ByVal CardNo As String) As DBData.Owner
    Function GetOneOwnerEntityByCarNo(ByVal CarNo As String) As DBData.Owner
    Sub UpdateOwnerAccession(ByVal en As DBData.Owner)

    ''' <summary>
    ''' DoorID is ULong here but Integer in GetOneDoorByDoorID and in Owner.DoorList. Converting an
    ''' Integer door ID needs CULng, which throws OverflowException for a negative value under
    ''' default overflow checks.
    ''' </summary>
    Function LoadOwnerByDoorID(ByVal DoorID As ULong) As DataTable


    Sub AddHouse(ByVal En As DBData.House)
    Sub UpdateHouse(ByVal En As DBData.House)


    Function LoadHousePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadCompanyPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Sub DeleteHouse(ByVal ID As ULong, ByVal Department As String)
    Sub AddCarPlace(ByVal En As DBData.CarPlace)
    ''' <summary>
    ''' The owner ID is passed beside the CarPlace entity rather than inside it.
    ''' </summary>
    Sub UpdateCarPlace(ByVal En As DBData.CarPlace, OwnerID As ULong)
    Function LoadCarPlacePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function IsExistCarPlaceNo(ByVal PlaceNo As String) As Boolean
    Function GetOneCarPlaceEntityByCarNo(ByVal CarNo As String) As DBData.CarPlace

    Sub AddInputExcel(ByVal En As DBData.InputData)

    ''' <summary>
    ''' Fees are added one at a time, and only the latest entry per house can be fetched or removed
    ''' through these members; no member here addresses an older entry.
    ''' </summary>
    Sub AddOwnerFee(ByVal En As DBData.DetailFeeOwner)
    Sub DeleteOwnerLatestFee(ByVal HouseID As ULong, ByVal HouseName As String)
    Function GetLatestOwnerFeeDetail(ByVal HouseID As ULong) As DBData.DetailFeeOwner
    Function LoadAllOwnerFeePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadAllCarFeePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable

    Function LoadTempCarFeePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    ''' <summary>
    ''' The two dates bound the period the sums cover.
    ''' </summary>
    Function LoadAllFeeSum(ByVal Dt1 As DateTime, ByVal Dt2 As DateTime) As DataTable

    ''' <summary>
    ''' Static-car fees reuse DetailFeeOwner and the same latest-only, HouseID-keyed pattern as
    ''' owner fees.
    ''' </summary>
    Sub AddStaticCarFee(ByVal En As DBData.DetailFeeOwner)
    Sub DeleteStaticCarLatestFee(ByVal HouseID As ULong, ByVal HouseName As String)
    Function GetLatestStaticCarFeeDetail(ByVal HouseID As ULong) As DBData.DetailFeeOwner

    ''' <summary>
    ''' Temporary-car fees are fetched by card number alone, but deletion takes both an ID and the
    ''' card number.
    ''' </summary>
    Sub AddTempCarFee(ByVal En As DBData.DetailFeeTempCar)
    Sub DeleteTempCarLatestFee(ByVal ID As ULong, ByVal CardNo As String)
    Function GetLatestTempCarFeeDetail(ByVal CardNo As String) As DBData.DetailFeeTempCar

    Function LoadTerminal(ByVal FindStr As String) As DataTable
    Function GetOneTerminalByTID(ByVal TerminalID As Integer) As DBData.Terminal
    Sub AddTerminal(ByVal En As DBData.Terminal)
    Sub ModifyTerminal(ByVal En As DBData.Terminal)
    Sub DeleteTerminal(ByVal TerminalID As Integer)
    Function IsExistTerminalID(ByVal TerminalID As Integer) As Boolean

    Function LoadDoor(ByVal FindStr As String) As DataTable
    Function GetOneDoorByDoorID(ByVal DoorID As Integer) As DBData.Door
    ''' <summary>
    ''' Accessible doors come in two forms: a list of Integer IDs, matching Owner.DoorList, or a
    ''' DataTable for display.
    ''' </summary>
    Function GetAccessibleDoorListByUserID(ByVal UserID As ULong) As List(Of Integer)
    Function GetAccessibleDoorTableByUserID(ByVal UserID As ULong) As DataTable
    Sub AddDoor(ByVal En As DBData.Door)
    Sub ModifyDoor(ByVal En As DBData.Door)
    Sub DeleteDoor(ByVal DoorID As Integer)
    Function IsExistDoorID(ByVal DoorID As Integer) As Boolean
    Function IsExistDoorExceptMe(ByVal En As DBData.Door) As Boolean

    Function GetCameraIPByDoorID(ByVal DoorID As ULong, ByVal IsIn As Boolean) As String
    Function GetCameraDefaultIPByDoorID(ByVal DoorID As ULong) As String
    Sub UpdateDoorBindInfo(ByVal DoorIDList As List(Of Integer))

    Function LoadTimeZone() As DataTable

    Function GetOneLiftGroupID(ByVal FloorData() As Byte, ByVal FloorStr As String) As Integer
    Function AddGroup(ByVal En As DBData.GroupEntity) As Integer
    Function UpdateGroup(ByVal En As DBData.GroupEntity) As Integer
    Function DeleteGroup(ByVal IDList As List(Of Integer)) As Integer
    Function IsExistGroupID(ByVal En As DBData.GroupEntity) As Boolean
    Function LoadGroup(ByVal FindStr As String) As DataTable
    ''' <summary>
    ''' IsJoinDoor is Optional, so callers that omit it get False.
    ''' </summary>
    Function LoadGroupAccession(ByVal GroupID As Integer, Optional ByVal IsJoinDoor As Boolean = False) As DataTable
    Function LoadGroupAccessionDetail(ByVal GroupID As Integer) As DataTable
    Function UpdateFloorAccession(ByVal En As DBData.GroupEntity) As Integer
    Function GetFloorAccession(ByVal GroupID As Integer) As Byte()
    Function LoadFloorAccession() As DataTable

    ''' <summary>
    ''' The whole mapping list goes in one call rather than row by row.
    ''' </summary>
    Sub UpdateGroupMapping(ByVal Lst As List(Of DBData.GroupMappingEntity))
    Function LoadGroupMapping(ByVal FindStr As String) As DataTable

    ''' <summary>
    ''' Update takes the same Integer-to-Integer dictionary shape that Load returns, so a caller can
    ''' load the map, change entries and write it back.
    ''' </summary>
    Function UpdateRealtimeImageEventColor(ByVal lst As Dictionary(Of Integer, Integer)) As Integer
    Function LoadRealtimeImageEventColor() As Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' A map and its point list travel in one call, which lets an implementation store them
    ''' together on add and update.
    ''' </summary>
    Function AddMap(ByVal En As DBData.MapEntity, ByVal MapPointList As List(Of DBData.MapPointEntity)) As Integer
    Function UpdateMap(ByVal En As DBData.MapEntity, ByVal MapPointList As List(Of DBData.MapPointEntity)) As Integer
    Function DeleteMap(ByVal MapID As Integer) As Integer

    ''' <summary>
    ''' FindStr is Optional with a default, so callers may omit the filter.
    ''' </summary>
    Function LoadMap(Optional ByVal FindStr As String = "") As DataTable
    Function LoadMapPoint(Optional ByVal FindStr As String = "") As DataTable


    '访客
    Sub AddVisitor(ByVal En As DBData.Visitor)
    Function LoadVisitorInOutLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadVisitorMinorByVisitorID(ByVal VisitorID As ULong) As DataTable
    Function GetVisitorPhoto(ByVal VisitorID As ULong) As System.Drawing.Image
    Function GetVisitorMinorPhoto(ByVal UniqueID As String) As System.Drawing.Image
    Sub MakeVisitorOut(ByVal VisitorID As ULong, ByVal Memo As String, ByVal VisitorCardNoList As List(Of String))
    ''' <summary>
    ''' Unlike GetOneAvailableUserID, the visitor form takes the card number as input.
    ''' </summary>
    Function GetVisitorOneAvailableUserID(ByVal CardNo As String) As UInt32


    Function LoadSystemLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    ''' <summary>
    ''' Deletion is by a list of ULong log IDs, so several entries go in one call.
    ''' </summary>
    Sub DeleteSystemLog(ByVal lst As List(Of ULong))

    ''' <summary>
    ''' ExecuteArgz comes from TaldaLia.Service and carries the event data for all three saves.
    ''' </summary>
    Sub SaveDoorLogRealtimeTransaction(ByVal Ea As ExecuteArgz)
    Sub SaveDoorLog(ByVal Ea As ExecuteArgz)
    Sub SaveRealtimeCapturedImageData(ByVal Ea As ExecuteArgz)
    ''' <summary>
    ''' The date parameter is given beside the user ID, so the caller supplies the date the lookup
    ''' works against.
    ''' </summary>
    Function GetCapturedLatestImageInByUserID(ByVal UserID As ULong, ByVal CurrentDate As DateTime) As Image

    Function LoadDoorLogOfCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Function LoadDoorLogOfPersonsPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable


    Function LoadRoles(Optional ByVal FindStr As String = "") As DataTable
    Function LoadRolesAccessionByRoleID(ByVal RoleID As Integer) As DataTable
    ''' <summary>
    ''' Role deletion takes a list of Integer IDs and returns an Integer, while users below are
    ''' deleted by a list of String keys that matches IsExistUserName.
    ''' </summary>
    Function DeleteRole(ByVal IDList As List(Of Integer)) As Integer
    Function IsExistRoleID(ByVal ID As Integer) As Boolean
    Function AddRole(ByVal En As DBData.RoleEntity) As Integer
    Function UpdateRole(ByVal En As DBData.RoleEntity) As Integer
    Function Get_RoleEntityByID(ByVal RoleID As Integer) As DBData.RoleEntity
    Function ini_Dep_Ter_FindStr() As Integer

    Function LoadUsers() As DataTable
    Function IsExistUserName(ByVal UserName As String) As Boolean
    Function AddUser(ByVal En As DBData.UserEntity) As Integer
    Function UpdateUser(ByVal En As DBData.UserEntity) As Integer
    Function UpdateUserPasswordByUserName(ByVal UserName As String, ByVal NewPassword As String) As Integer
    Function DeleteUser(ByVal IDList As List(Of String)) As Integer
    Function IsUserNamePasswordMatch(ByVal UserName As String, ByVal Password As String) As Boolean
    Function LoadUserByUserName(ByVal UserName As String) As DBData.UserEntity


    Function GetElevatorStartFloor() As Integer
    Function UpdateElevatorStartFloor(ByVal StartNumber As Integer) As Integer
    ''' <summary>
    ''' One FloorData array is applied to every user ID in the list, so users that need different
    ''' floors need separate calls.
    ''' </summary>
    Function UpdatePersonFloorDataBatch(ByVal UserIDList As List(Of ULong), ByVal FloorData() As Byte) As Integer
    Function GetPersonFloorData(ByVal UserID As ULong) As Byte()
    Function DeletePersonFloorData(ByVal UserIDList As List(Of ULong)) As Integer

    Sub WriteSMSLog(ByVal En As DBData.SMSLog)
    Function LoadSMSLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    Sub WriteEmailLog(ByVal En As DBData.SMSLog)
    Function LoadEmailLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable
    ''' <summary>
    ''' SMS and email logs share the SMSLog type; this single delete serves both, with LogType
    ''' selecting which log the IDs belong to.
    ''' </summary>
    Sub DeleteSMSLog(ByVal IDList As List(Of ULong), ByVal LogType As DBData.SMSLog.TypeOfLog)

    Sub AddSysPara(ByVal En As DBData.SysPara)
    Sub AddSysParaCardType(ByVal En As DBData.SysParaCardType)
    Function LoadSysPara() As DataTable
    ''' <summary>
    ''' Parameters are looked up by Para.SysParaType and returned as a SysPara entity.
    ''' </summary>
    Function GetOneSysPara(ByVal P As Para.SysParaType) As DBData.SysPara
    Sub SetSysParaDefault()
    ''' <summary>
    ''' Settings are written and read as String values keyed by Para.SysSettingType, so callers
    ''' convert to and from numbers or flags themselves.
    ''' </summary>
    Sub UpdateSysSetting(ByVal P As Para.SysSettingType, Value As String)
    Function GetSysSettingByPara(ByVal P As Para.SysSettingType) As String

End Interface
