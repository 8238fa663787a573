Imports System.Data.Common
Imports Pool
Imports Solledex.Para

Partial Class MSSQLDB
    Implements iDBStore

#Region "车位"
    ''' <summary>
    ''' Sets every editable CarPlace column from En on the row whose PlaceNo matches. It then keeps
    ''' Persons.CarPlaceNo in step. When En.CarNo is empty, each person pointing at this place is
    ''' cleared. Otherwise the person whose Persons.ID (not UserID) equals OwnerID gets this place
    ''' number.
    ''' </summary>
    Public Sub UpdateCarPlace(ByVal En As DBData.CarPlace, ByVal OwnerID As ULong) Implements iDBStore.UpdateCarPlace
        Dim Con As DbConnection = DBFactory.CreateConnection()
        Con.Open()
        Dim cmd As DbCommand = Con.CreateCommand()
        Try
        ' All three statements below share this one command, so the @PlaceNo parameter added here
        ' also serves the two Persons updates without being added again.
        CreateCarPlacePara(cmd, En)
        Dim sqlCmd As String = "update CarPlace set  HSize=@HSize,OwnerName=@OwnerName,OwnerPhone=@OwnerPhone,HStyle=@HStyle,HJFDate=@HJFDate,HLife=@HLife,HFeeRatio=@HFeeRatio,HRentState=@HRentState,Note=@Note,CarNo=@CarNo,CarStyle=@CarStyle,CarColor=@CarColor, CarUserName=@CarUserName,CarUserPhone=@CarUserPhone,CarUserEmail=@CarUserEmail,CardNo=@CardNo,CardState=@CardState,CardExpireDate=@CardExpireDate   where PlaceNo=@PlaceNo"

        cmd.CommandText = sqlCmd
        cmd.ExecuteNonQuery()
        '处理人员表里面的车位代码为空的情况
        If String.IsNullOrEmpty(En.CarNo) Then
            cmd.CommandText = "Update Persons set CarPlaceNo='' where CarPlaceNo=@PlaceNo"
            cmd.ExecuteNonQuery()
        Else
            ' OwnerID is matched against the ID key column and is written into the text as a
            ' number. Only @PlaceNo comes from the parameter collection.
            cmd.CommandText = "Update Persons set CarPlaceNo=@PlaceNo where ID=" + OwnerID.ToString
            cmd.ExecuteNonQuery()
        End If

        Finally
        ' The connection is closed even when a statement throws. In that case the exception skips
        ' the log call below, so only completed updates are logged.
        cmd.Dispose()
        Con.Close()
        End Try
        Con = Nothing
        ' The log detail is the department, not the place number.
        WriteLog("修改车位", En.Department)

    End Sub

    ''' <summary>
    ''' Adds one typed parameter per CarPlace field. The names must match the @-placeholders in the
    ''' caller's SQL text, and the DbType of each sets how the provider sends the value (HSize as
    ''' Single, CardState as Boolean, the two dates as Date).
    ''' </summary>
    Private Sub CreateCarPlacePara(ByRef cmd As DbCommand, ByVal En As DBData.CarPlace)
        Dim Para As DbParameter = cmd.CreateParameter()
        Para.ParameterName = "@PlaceNo"
        Para.Value = En.PlaceNo
        Para.DbType = DbType.String

        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@Department"
        Para.Value = En.Department
        cmd.Parameters.Add(Para)


        Para = cmd.CreateParameter()
        Para.DbType = DbType.Single
        Para.ParameterName = "@HSize"
        Para.Value = En.HouseSize
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@OwnerName"
        Para.Value = En.OwnerName
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@OwnerPhone"
        Para.Value = En.OwnerPhone
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@HStyle"
        Para.Value = En.HouseStyle
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.Date
        Para.ParameterName = "@HJFDate"
        ' Comparing with Nothing compares with DateTime's default value (the minimum date). An
        ' unset date is therefore stored as SQL NULL rather than as that minimum date.
        If DateTime.Compare(En.JFDate, Nothing) = 0 Then
            Para.Value = DBNull.Value
        Else
            Para.Value = En.JFDate
        End If

        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@HLife"
        Para.Value = En.HouseLife
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.Int32
        Para.ParameterName = "@HFeeRatio"
        Para.Value = En.FeeRatio
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.Int32
        Para.ParameterName = "@HRentState"
        Para.Value = En.RentState
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@Note"
        Para.Value = En.Note
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@CarNo"
        Para.Value = En.CarNo
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.Int32
        Para.ParameterName = "@CarStyle"
        Para.Value = En.CarStyle
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@CarColor"
        Para.Value = En.CarColor
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@CarUserName"
        Para.Value = En.CarUserName
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@CarUserPhone"
        Para.Value = En.CarUserPhone
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@CarUserEmail"
        Para.Value = En.CarUserEmail
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.String
        Para.ParameterName = "@CardNo"
        Para.Value = En.CardNo
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.Boolean
        Para.ParameterName = "@CardState"
        Para.Value = En.CardState
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter()
        Para.DbType = DbType.Date
        Para.ParameterName = "@CardExpireDate"
        ' Same rule as the handover date: a default CardExpireDate is written as NULL.
        If DateTime.Compare(En.CardExpireDate, Nothing) = 0 Then
            Para.Value = DBNull.Value
        Else
            Para.Value = En.CardExpireDate
        End If

        cmd.Parameters.Add(Para)
    End Sub


    ''' <summary>
    ''' Finds the rate for a plate in two steps. A CarPlace row with this CarNo yields its PlaceNo
    ''' and HFeeRatio. Failing that, a Persons row with this CarNo yields carFeeRatiobz with PlaceNo
    ''' 0. It returns Nothing for an empty plate, for no match in either table, or for a Persons
    ''' match whose rate is NULL or empty.
    ''' </summary>
    Public Function GetOneCarPlaceEntityByCarNo(ByVal CarNo As String) As DBData.CarPlace Implements iDBStore.GetOneCarPlaceEntityByCarNo

        If String.IsNullOrEmpty(CarNo) Then Return Nothing

        Dim re As DBData.CarPlace = Nothing
        ' Single quotes in the plate are doubled so the value stays inside the N'...' literal. The
        ' N prefix keeps non-ASCII characters in the plate intact.
        Dim dt As DataTable = DBCommon.GetDatatable("select top 1 * from CarPlace where CarNo=N'" & Replace(CarNo, "'", "''") & "'")

        If dt.Rows.Count > 0 Then
            Dim dr As DataRow = dt.Rows(0)
            re = New DBData.CarPlace
            re.PlaceNo = dr("PlaceNo")
            re.FeeRatio = dr("HFeeRatio")
            ' Only PlaceNo, FeeRatio and CarNo are filled. Every other property of the returned
            ' object keeps its default, and CarNo is copied from the argument, not read from the
            ' row.
            re.CarNo = CarNo
            dr = Nothing

        Else
            '车里没有，到persons里读
            Dim dtB As DataTable = DBCommon.GetDatatable("select top 1 carFeeRatiobz from persons where CarNo=N'" & Replace(CarNo, "'", "''") & "'")

            If dtB.Rows.Count > 0 Then
                Dim dr As DataRow = dtB.Rows(0)
                ' OrElse checks IsDBNull first, so String.IsNullOrEmpty never receives a DBNull
                ' value.
                If IsDBNull(dr("carFeeRatiobz")) OrElse String.IsNullOrEmpty(dr("carFeeRatiobz")) Then Return Nothing

                re = New DBData.CarPlace
                ' PlaceNo 0 is what callers receive when the rate came from Persons rather than
                ' from a CarPlace row.
                re.PlaceNo = 0
                re.FeeRatio = dr("carFeeRatiobz")
                re.CarNo = CarNo
                dr = Nothing
            Else
                Return Nothing
            End If


        End If

        Return re
    End Function


#End Region

#Region "业主和员工"

    ''' <summary>
    ''' Card numbers unknown to Law.IsCardNoInLaw are rejected before any connection is opened.
    ''' Then, in one transaction, it inserts the Persons row, one row per door in each of the three
    ''' door-access tables, and the photo if there is one. A failure in any insert rolls all of them
    ''' back.
    ''' </summary>
    Public Sub AddOwner(ByVal En As DBData.Owner) Implements iDBStore.AddOwner
        If Not Law.IsCardNoInLaw(En.CardNo) Then
            Throw New Exception("卡号不能识别。请先通过""系统参数-读入卡资料""导入该卡号")
        End If
        Dim Con As DbConnection = DBFactory.CreateConnection()
        Con.Open()

        Dim trans As DbTransaction = Con.BeginTransaction()
        Dim cmd As DbCommand = Con.CreateCommand()
        cmd.Transaction = trans
        ' The Persons parameters are built once. The door inserts below write their values into
        ' the SQL text and leave this collection untouched.
        CreateOwnerPara(cmd, En)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Try
            cmd.CommandText = "insert into Persons(UserID,UserName,CardNo,CardType,CheckExpire,CardExpireFrom,CardExpireDate,CardState,PersonalPassword,LiftGroup,Sex,Department,DepType,Email,CredentialNo,BirthDate,Nation,BirthPlace,PersonalPhone,FamilyPhone,IsOwner,IsRenter,Note,CarNo,CarStyle,CarColor,CarPlaceNo,CarBrand,CarBrandMinor,Operator,carFeeRatiobz)  values(@UserID,@UserName,@CardNo,@CardType,@CheckExpire,@CardExpireFrom,@CardExpireDate,@CardState,@PersonalPassword,@LiftGroup,@Sex,@Department,@DepType,@Email,@CredentialNo,@BirthDate,@Nation,@BirthPlace,@PersonalPhone,@FamilyPhone,@IsOwner,@IsRenter,@Note,@CarNo,@CarStyle,@CarColor,@CarPlaceNo,@CarBrand,@CarBrandMinor,@Operator,@carFeeRatiobz)"
            cmd.ExecuteNonQuery()

            '处理Person,PersonDoorAccessionBlueIn表
            If Not IsNothing(En.DoorList) Then
                ' i is declared Integer, so each DoorList element is converted to Integer and
                ' written unquoted. For example, UserID 1005 with DoorList {2, 7} produces the
                ' rows (1005,2) and (1005,7). A Nothing list inserts no rows.
                For Each i In En.DoorList
                    cmd.CommandText = "insert into PersonDoorAccession(UserID,DoorID) values(" + En.UserID.ToString + "," & i & ")"
                    cmd.ExecuteNonQuery()
                Next
            End If


            If Not IsNothing(En.DoorListBlueIn) Then
                For Each j In En.DoorListBlueIn

                    cmd.CommandText = "insert into PersonDoorAccessionBlueIn(UserID,DoorID) values(" + En.UserID.ToString + "," & j & ")"
                    cmd.ExecuteNonQuery()
                Next
            End If

            If Not IsNothing(En.DoorListBlueOut) Then
                For Each k In En.DoorListBlueOut
                    cmd.CommandText = "insert into PersonDoorAccessionBlueOut(UserID,DoorID) values(" + En.UserID.ToString + "," & k & ")"
                    cmd.ExecuteNonQuery()

                Next
            End If

            '处理Person_Photo表
            If Not IsNothing(En.Photo) Then
                ' The Persons parameters are cleared so that only @Photo travels with the photo
                ' insert. UserID is placed in the text directly.
                cmd.Parameters.Clear()
                Dim para As DbParameter = cmd.CreateParameter()
                para.ParameterName = "@Photo"
                para.Value = En.Photo
                cmd.Parameters.Add(para)
                cmd.CommandText = "INSERT INTO [Person_Photo](UserID,Photo) VALUES(" & En.UserID & ",@Photo)"
                cmd.ExecuteNonQuery()
            End If

            ' Commit happens before the log entry, so the log only records owners whose rows were
            ' saved.
            trans.Commit()

            Dim LogType As String = String.Empty
            ' The log label follows DepType. Any type other than House, HouseCar and Company,
            ' CompanyCar included, falls to Case Else and gets the same label as House.
            Select Case En.DepType
                Case TypeOfPerson.House
                    LogType = "新增业主"
                Case TypeOfPerson.HouseCar
                    LogType = "新增业主的车辆"
                Case TypeOfPerson.Company
                    LogType = "新增公司员工"
                Case Else
                    LogType = "新增业主"
            End Select
            WriteLog(LogType, En.UserName & "," & En.Department)
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            cmd.Dispose()
            trans.Dispose()
            Con.Close()
            Con.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the Persons row matched by UserID, not by ID, inside a transaction. This method
    ''' issues no delete against the door or photo tables. UserName and DepType are used only to
    ''' build the log entry.
    ''' </summary>
    Public Sub DeleteOwner(ByVal ID As ULong, ByVal UserName As String, ByVal DepType As TypeOfPerson) Implements iDBStore.DeleteOwner
        Dim Con As DbConnection = DBFactory.CreateConnection()
        Con.Open()

        Dim trans As DbTransaction = Con.BeginTransaction()
        Dim cmd As DbCommand = Con.CreateCommand()
        cmd.Transaction = trans

        Try
            '删除person表里的记录
            cmd.CommandText = "delete from Persons where UserID=" + ID.ToString

            cmd.ExecuteNonQuery()
            trans.Commit()

            Dim LogType As String = String.Empty
            Select Case DepType
                Case TypeOfPerson.House
                    LogType = "删除业主"
                Case TypeOfPerson.HouseCar
                    LogType = "删除业主的车辆"
                Case TypeOfPerson.Company
                    LogType = "删除公司员工"
                Case Else
                    LogType = "删除业主"
            End Select
            WriteLog(LogType, "姓名:" + UserName)
        Catch ex As Exception
            trans.Rollback()
            Throw
        Finally
            cmd.Dispose()
            trans.Dispose()
            ' Disposing the connection also closes it, which is why no separate Close call is
            ' made.
            Con.Dispose()
            Con = Nothing

        End Try

    End Sub


    '得到业主或者员工一页记录,带模糊查询
    Private Function LoadOwnerPageExetutor(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal DepID As Integer) As DataTable


        ' Returns one page of Persons of DepType DepID, left-joined to DepartmentHouse for the
        ' department name, and sets TotalCount by reference. FindStr is appended as raw SQL right
        ' after the DepType test, so it must be empty or begin with a connective such as " AND ".
        ' FindStr is also appended inside the keyset subquery below, which reads Persons without
        ' the join.
        Dim sda As DataAdapter
        Dim Ds As New DataSet
        Dim cmd As DbCommand
        Dim sql As String


        ' The CASE columns turn Sex, CarStyle and CardState codes into display text. Codes not
        ' listed become ''.
        sql = "SELECT TOP " & PageSize & " Persons.ID,UserID,UserName,CardNo,CardType,CheckExpire,CardExpireFrom,CardExpireDate,CardState,PersonalPassword,LiftGroup,Sex,DepartmentHouse.Did,DepartmentHouse.Department,DepType,Email,CredentialNo,BirthDate,Nation,BirthPlace,PersonalPhone,FamilyPhone,IsOwner,IsRenter,Note,CarNo,CarPlaceNo,CarStyle,CarColor,CarBrand,CarBrandMinor,AddDate,Operator, (case Sex when 1 then '男' when 2 then '女' else '' end) as SexString,(case CarStyle when 0 then '小型车' when 1 then '中型车' when 2 then '大型车' when 3 then '电动车' when 4 then '摩托车' else '' end) as CarStyleString,  (case CardState when 0 then '关闭' when 1 then '正常' when 2 then '挂失'  when 3 then '销户' else '' end) as CardStateString,carFeeRatiobz FROM [Persons] left join DepartmentHouse On DepartmentHouse.Did=Persons.Department "


        Dim Conn As DbConnection = DBFactory.CreateConnection()

        ' Pages 0 and 1 take the first PageSize rows by ID. A later page n takes PageSize rows
        ' with an ID above the largest ID among the first (n-1)*PageSize matches. For example,
        ' with PageSize 20 and page 3, the inner query takes 40 IDs. If their maximum is 57, the
        ' outer query returns the next 20 rows with ID > 57. With no matching rows at all, MAX is
        ' NULL and the page comes back empty.
        Select Case CurrentPage
            Case 0, 1
                sql = sql & " WHERE DepType=" & CType(DepID, Integer) & FindStr & " ORDER BY Persons.ID ASC"

            Case Else
                sql = sql & " WHERE DepType=" & CType(DepID, Integer) & " AND Persons.ID>(SELECT MAX(ID) FROM  (SELECT TOP " & (CurrentPage - 1) * PageSize & " ID FROM Persons WHERE DepType=" & CType(DepID, Integer) & FindStr & " ORDER BY ID ASC) as T) " & FindStr & " ORDER BY Persons.ID ASC"

        End Select

        cmd = Conn.CreateCommand()

        ' The count uses the same join and filter as page 1, so TotalCount covers all rows the
        ' pages walk through.
        cmd.CommandText = "SELECT COUNT(*) From Persons left join DepartmentHouse On DepartmentHouse.Did=Persons.Department where DepType=" & CType(DepID, Integer) & FindStr

        Try
        Conn.Open()
        ' ExecuteScalar returns an Object, which is converted implicitly to Integer for
        ' TotalCount.
        TotalCount = cmd.ExecuteScalar


        ' The adapter reuses the connection that is already open. The Finally block closes it
        ' whether or not Fill succeeds.
        sda = DBFactory.CreateDataAdapter(sql, Conn)

        sda.Fill(Ds)

        sda = Nothing
        sql = Nothing


        Finally
        cmd.Dispose()
        If Not Conn.State = ConnectionState.Closed Then Conn.Close()

        Conn.Dispose()
        End Try
        Conn = Nothing

        ' Fill puts the result into the DataSet's first table, which is returned.
        Return Ds.Tables(0)
    End Function
    '得到所有业主，带模糊查询
    Public Function LoadOwnerPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadOwnerPage
        ' FindStr goes through PatchHouseFindstr first, and the page is restricted to DepType
        ' House.
        PatchHouseFindstr(FindStr, "Persons")
        Return LoadOwnerPageExetutor(CurrentPage, PageSize, FindStr, TotalCount, TypeOfPerson.House)

    End Function

    Public Function LoadOwnerCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadOwnerCarPage
        ' Uses the same house filter patch as LoadOwnerPage, but restricted to DepType HouseCar.
        PatchHouseFindstr(FindStr, "Persons")
        Return LoadOwnerPageExetutor(CurrentPage, PageSize, FindStr, TotalCount, TypeOfPerson.HouseCar)

    End Function
    '得到公司员工，带模糊查询
    Public Function LoadCompanyEmployeePage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadCompanyEmployeePage

        ' Company pages use PatchCompanyFindstr instead of the house patch and are restricted to
        ' DepType Company.
        PatchCompanyFindstr(FindStr, "Persons")
        Return LoadOwnerPageExetutor(CurrentPage, PageSize, FindStr, TotalCount, TypeOfPerson.Company)

    End Function

    Public Function LoadCompanyCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadCompanyCarPage
        ' Uses the company filter patch, restricted to DepType CompanyCar.
        PatchCompanyFindstr(FindStr, "Persons")
        Return LoadOwnerPageExetutor(CurrentPage, PageSize, FindStr, TotalCount, TypeOfPerson.CompanyCar)
    End Function
    '下面两个给出口导出用，不分页，只有查询
    Private Function LoadOwnerAllExecutor(ByVal CarOrUser As TypeOfPerson, ByVal Findstr As String) As DataTable


        ' Builds an unpaged query for export. HouseCar and CompanyCar select DepType IN (1,3), and
        ' every other value selects IN (0,2). Findstr follows as raw SQL, and the column list has
        ' no carFeeRatiobz column, unlike the paged query.
        Dim sql As String


        sql = "select Persons.ID,UserID,UserName,CardNo,CardType,CheckExpire,CardExpireFrom,CardExpireDate,CardState,PersonalPassword,LiftGroup,Sex,DepartmentHouse.Did,DepartmentHouse.Department,DepType,Email,CredentialNo,BirthDate,Nation,BirthPlace,PersonalPhone,FamilyPhone,IsOwner,IsRenter,Note,CarNo,CarStyle,CarColor,CarPlaceNo,CarBrand,CarBrandMinor,AddDate,Operator, (case Sex when 1 then '男' when 2 then '女' else '' end) as SexString,(case CarStyle when 0 then '小型车' when 1 then '中型车' when 2 then '大型车' when 3 then '电动车' when 4 then '摩托车' else '' end) as CarStyleString,  (case CardState when 0 then '关闭' when 1 then '正常' when 2 then '挂失'  when 3 then '销户' else '' end) as CardStateString FROM [Persons] left join DepartmentHouse ON Persons.Department=DepartmentHouse.Did "

        Select Case CarOrUser
            Case TypeOfPerson.HouseCar, TypeOfPerson.CompanyCar
                sql = sql & "  where DepType IN(1,3) " & Findstr
            Case Else
                sql = sql & " where DepType IN(0,2) " & Findstr
        End Select

        sql = sql & " ORDER BY Persons.ID ASC"

        Return DBCommon.GetDatatable(sql)


    End Function

    Public Function LoadAllCar(ByVal FindStr As String) As System.Data.DataTable Implements iDBStore.LoadAllCar
        PatchPersonAndCar(FindStr)
        ' CompanyCar is passed only to reach the car branch, so the result holds DepType 1 and 3
        ' alike.
        Return LoadOwnerAllExecutor(TypeOfPerson.CompanyCar, FindStr)
    End Function

    Public Function LoadAllOwner(ByVal FindStr As String) As System.Data.DataTable Implements iDBStore.LoadAllOwner
        PatchPersonAndCar(FindStr)
        ' Company lands in Case Else, so both DepType 0 and 2 rows are returned, not only company
        ' ones.
        Return LoadOwnerAllExecutor(TypeOfPerson.Company, FindStr)

    End Function

    Public Function LoadAllOwnerPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadAllOwnerPage
        PatchPersonAndCar(FindStr)
        ' The trailing space keeps the IN list apart from FindStr when the two are concatenated.
        Dim InStr As String = "(0,2) "
        Return LoadAllOwnerPageExetutor(CurrentPage, PageSize, FindStr, TotalCount, InStr)
    End Function

    Public Function LoadAllCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadAllCarPage
        PatchPersonAndCar(FindStr)

        Dim InStr As String = "(1,3) "
        Return LoadAllOwnerPageExetutor(CurrentPage, PageSize, FindStr, TotalCount, InStr)
    End Function
    ''' <summary>
    ''' Uses the same keyset paging as LoadOwnerPageExetutor, filtered by "DepType IN " plus InStr,
    ''' and adds fee columns. df is the latest DetailFeeStaticCar ExpireDate per HouseID, matched to
    ''' Persons.id. feeMoneyCC counts months from that date, or from CardExpireFrom when there is
    ''' none, to today. feeMoney divides FValue by the months per unit (0→1, 1→3, 2→12) and by
    ''' FCountNumber, then multiplies by feeMoneyCC. For example, FValue 300, unit 1, FCountNumber 1
    ''' and 4 months gives 300/3/1*4 = 400.
    ''' </summary>
    Private Function LoadAllOwnerPageExetutor(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal InStr As String) As DataTable
        Dim sda As DataAdapter
        Dim Ds As New DataSet
        Dim cmd As DbCommand
        Dim sql As String

        ' DATEDIFF(MONTH, …) counts month boundaries crossed, not whole months. The last day of
        ' one month to the first day of the next therefore counts as 1.
        sql = "SELECT TOP " & PageSize & " Persons.ID,UserID,UserName,CardNo,CardType,CheckExpire,CardExpireFrom,CardExpireDate,CardState,PersonalPassword,LiftGroup,Sex,DepartmentHouse.Did,DepartmentHouse.Department,DepType,Email,CredentialNo,BirthDate,Nation,BirthPlace,PersonalPhone,FamilyPhone,IsOwner,IsRenter,Persons.Note,CarNo,CarStyle,CarColor,CarPlaceNo,CarBrand,CarBrandMinor,AddDate,Operator, (case Sex when 1 then '男' when 2 then '女' else '' end) as SexString,(case CarStyle when 0 then '小型车' when 1 then '中型车' when 2 then '大型车' when 3 then '电动车' when 4 then '摩托车' else '' end) as CarStyleString,  (case CardState when 0 then '关闭' when 1 then '正常' when 2 then '挂失'  when 3 then '销户' else '' end) as CardStateString,df.endDate,FeeCar.FName,FeeCar.FValue,DATEDIFF(MONTH,isnull(df.endDate,persons.CardExpireFrom),GETDATE()) as feeMoneyCC ,(FeeCar.FValue/case FeeCar.FCountUnit when 0 then 1 when 1 then 3 when 2 then 12 else 0 end/FeeCar.FCountNumber) * DATEDIFF(MONTH,isnull(df.endDate,persons.CardExpireFrom),GETDATE()) AS feeMoney  FROM [Persons] left join DepartmentHouse ON Persons.Department=DepartmentHouse.Did LEFT JOIN FeeCar ON Persons.carFeeRatiobz=FeeCar.FID  left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeStaticCar group by HouseID) df on df.HouseID=Persons.id "

        Dim Conn As DbConnection = DBFactory.CreateConnection()

        Select Case CurrentPage
            Case 0, 1
                sql = sql & " WHERE DepType IN " & InStr & FindStr & " ORDER BY Persons.ID ASC"

            Case Else
                sql = sql & " WHERE DepType IN " & InStr & " AND Persons.ID>(SELECT MAX(ID) FROM  (SELECT TOP " & (CurrentPage - 1) * PageSize & " ID FROM Persons WHERE DepType IN " & InStr & FindStr & " ORDER BY ID ASC) as T) " & FindStr & " ORDER BY Persons.ID ASC"

        End Select

        cmd = Conn.CreateCommand()

        ' df has one row per HouseID, so joining it does not add Persons rows. Unlike the page
        ' query, this count has no DepartmentHouse join.
        cmd.CommandText = "SELECT COUNT(*) From Persons LEFT JOIN FeeCar ON Persons.carFeeRatiobz=FeeCar.FID  left join (select HouseID,MAX(ExpireDate) as endDate from DetailFeeStaticCar group by HouseID) df on df.HouseID=Persons.id  where DepType IN " & InStr & FindStr

        Try
        Conn.Open()
        TotalCount = cmd.ExecuteScalar

        sda = DBFactory.CreateDataAdapter(sql, Conn)

        sda.Fill(Ds)

        sda = Nothing
        sql = Nothing


        Finally
        cmd.Dispose()
        If Not Conn.State = ConnectionState.Closed Then Conn.Close()

        Conn.Dispose()
        End Try

        Conn = Nothing

        Return Ds.Tables(0)
    End Function


    Public Function IsOwnerUserIDInUsing(ByVal UserID As UInteger) As Boolean Implements iDBStore.IsOwnerUserIDInUsing

        ' UserID is unsigned and written into the SQL text as a number. Any count above zero means
        ' the ID is taken.
        If DBCommon.ExecuteScalar("select count(*) from Persons where UserID=" & UserID) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function IsOwnerCardNoInUsing(ByVal CardNo As String) As Boolean Implements iDBStore.IsOwnerCardNoInUsing

        ' Quotes in the card number are doubled so it stays one N'...' literal.
        If DBCommon.ExecuteScalar("select count(*) from Persons where CardNo=N'" & Replace(CardNo, "'", "''") & "'") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    '判断一个车号是否显著，排除自身
    Public Function IsOwnerCarNoInUsingExceptMe(ByVal CarNo As String, ByVal PlaceNo As String) As Boolean Implements iDBStore.IsOwnerCarNoInUsingExceptMe
        If String.IsNullOrEmpty(CarNo) Then Return False

        If DBCommon.ExecuteScalar("select count(*) from CarPlace where CarNo=N'" & Replace(CarNo, "'", "''") & "' and PlaceNo<>N'" & Replace(PlaceNo, "'", "''") & "'") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsOwnerCarNoInUsing(ByVal CarNo As String) As Boolean Implements iDBStore.IsOwnerCarNoInUsing
        ' Checks Persons for the plate. An empty plate returns False without a query.
        If String.IsNullOrEmpty(CarNo) Then Return False

        If DBCommon.ExecuteScalar("select count(*) from Persons where CarNo=N'" & Replace(CarNo, "'", "''") & "'") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
