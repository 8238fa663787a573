Imports Solledex.DBData
Imports Pool
Imports Solledex.Para
Imports System.IO


Partial Class MSSQLDB
    Implements iDBStore


    ''' <summary>
    ''' Replaces one person's stored record in a single transaction: the Persons row, the three
    ''' door-permission lists, and optionally the photo. Nothing is written unless the card number
    ''' passes Law.IsCardNoInLaw first, and that check runs before any connection is opened.
    ''' UpdatePhoto set to False leaves Person_Photo untouched whatever En.Photo holds.
    ''' </summary>
    Public Sub UpdateOwner(ByVal En As Owner, ByVal UpdatePhoto As Boolean) Implements iDBStore.UpdateOwner
        If Not Law.IsCardNoInLaw(En.CardNo) Then Throw New Exception("卡号不能识别。请先通过""系统参数-读入卡资料""导入该卡号")

        Dim cn As Common.DbConnection, cmd As Common.DbCommand, tn As Common.DbTransaction
        cn = DBFactory.CreateConnection
        cn.Open()
        tn = cn.BeginTransaction()
        cmd = cn.CreateCommand()
        cmd.Transaction = tn
        ' Binds every owner field as a named parameter before the first statement. The parameters
        ' stay on cmd for the later delete and insert statements, which build their values into
        ' the SQL text instead.
        CreateOwnerPara(cmd, En)

        Try
            'Persons
            cmd.CommandText = "update Persons set UserID=@UserID,UserName=@UserName,CardNo=@CardNo,CardType=@CardType,CheckExpire=@CheckExpire,CardExpireFrom=@CardExpireFrom,CardExpireDate=@CardExpireDate,CardState=@CardState,PersonalPassword=@PersonalPassword,LiftGroup=@LiftGroup,Sex=@Sex,Department=@Department,DepType=@DepType,Email=@Email,CredentialNo=@CredentialNo,BirthDate=@BirthDate,Nation=@Nation,BirthPlace=@BirthPlace,PersonalPhone=@PersonalPhone,FamilyPhone=@FamilyPhone,IsOwner=@IsOwner,IsRenter=@IsRenter,Note=@Note,CarNo=@CarNo,CarStyle=@CarStyle,CarColor=@CarColor,CarBrand=@CarBrand,CarBrandMinor=@CarBrandMinor,carFeeRatiobz=@carFeeRatiobz  where UserID=@UserID"
            ' Updates the row matched by UserID. If no row has that UserID, nothing is changed and
            ' no error is raised, but the door lists below are still rewritten for that UserID.
            cmd.ExecuteNonQuery()

            'PersonDoorAccession
            cmd.CommandText = "delete from PersonDoorAccession where UserID=" & En.UserID
            cmd.ExecuteNonQuery()
            ' The same delete-then-insert pattern is repeated for the normal, BlueIn and BlueOut
            ' door tables. Each list is handled on its own, so one list being Nothing does not
            ' affect the others.
            If Not IsNothing(En.DoorList) Then
                For Each DoorID As Integer In En.DoorList
                    cmd.CommandText = "insert into PersonDoorAccession(UserID,DoorID) values(" & En.UserID & "," & DoorID & ")"
                    cmd.ExecuteNonQuery()
                Next
            End If
            'PersonDoorAccessionBlueIn
            cmd.CommandText = "delete from PersonDoorAccessionBlueIn where UserID=" & En.UserID
            cmd.ExecuteNonQuery()
            If Not IsNothing(En.DoorListBlueIn) Then
                For Each DoorID As Integer In En.DoorListBlueIn
                    cmd.CommandText = "insert into PersonDoorAccessionBlueIn(UserID,DoorID) values(" & En.UserID & "," & DoorID & ")"
                    cmd.ExecuteNonQuery()
                Next
            End If

            'PersonDoorAccessionBlueOut
            cmd.CommandText = "delete from PersonDoorAccessionBlueOut where UserID=" & En.UserID
            cmd.ExecuteNonQuery()
            If Not IsNothing(En.DoorListBlueOut) Then
                For Each DoorID As Integer In En.DoorListBlueOut
                    cmd.CommandText = "insert into PersonDoorAccessionBlueOut(UserID,DoorID) values(" & En.UserID & "," & DoorID & ")"
                    cmd.ExecuteNonQuery()
                Next
            End If

            'Person_Photo
            If UpdatePhoto Then
                cmd.CommandText = "delete from Person_Photo where UserID=" & En.UserID
                cmd.ExecuteNonQuery()

                If Not IsNothing(En.Photo) Then
                    ' Clears the owner parameters so that only @Photo is bound for the photo
                    ' insert.
                    cmd.Parameters.Clear()
                    Dim newp As Common.DbParameter = cmd.CreateParameter()
                    newp.ParameterName = "@Photo"
                    newp.Value = En.Photo
                    cmd.Parameters.Add(newp)

                    cmd.CommandText = "INSERT INTO [Person_Photo](UserID,Photo) VALUES(" & En.UserID & ",@Photo)"
                    cmd.ExecuteNonQuery()
                End If
            End If

            ' All deletes and inserts become visible together at this point. An exception in any
            ' earlier statement goes to the Catch, which rolls everything back and rethrows.
            tn.Commit()
            Dim LogFunName As String = String.Empty
            ' Chooses the log action name from DepType. House, and any value other than HouseCar
            ' or Company, gets the same name. For example, a CompanyCar person is logged under the
            ' House text.
            Select Case En.DepType
                Case Para.TypeOfPerson.House
                    LogFunName = "修改业主"
                Case Para.TypeOfPerson.HouseCar
                    LogFunName = "修改业主的车辆"
                Case Para.TypeOfPerson.Company
                    LogFunName = "修改公司员工"
                Case Else
                    LogFunName = "修改业主"
            End Select
            Func.WriteLog(LogFunName, En.UserName & "," & En.Department)
        Catch ex As Exception
            tn.Rollback()
            Throw ex
        Finally
            cmd.Dispose()
            tn.Dispose()
            cn.Close()
            cn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the first Persons row whose CardNo equals the argument. Returns Nothing when no row
    ''' matches. Car, note and card-type columns are not copied into the result.
    ''' </summary>
    Public Function GetOneOwnerEntityByCardNo(ByVal CardNo As String) As Owner Implements iDBStore.GetOneOwnerEntityByCardNo
        Dim ownerEn As Owner = Nothing
        ' Single quotes are doubled, so a card number such as A'1 becomes N'A''1' in the SQL. With
        ' "top 1" and no ordering, duplicate card numbers give whichever row the server returns
        ' first.
        Dim dt As DataTable = DBCommon.GetDatatable("select top 1 * from Persons where CardNo=N'" & Replace(CardNo, "'", "''") & "'")
        Dim dr As DataRow

        Try
            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                ownerEn = New Owner()
                ownerEn.ID = CULng(dr("ID"))
                ownerEn.UserID = CUInt(dr("UserID"))
                ' CardNo is taken from the argument, not from the row.
                ownerEn.CardNo = CardNo

                ' Only BirthDate is checked for DBNull. A NULL in any other column read here makes
                ' its CStr, CDate, CInt or CBool conversion throw, and the Finally still disposes
                ' dt.
                ownerEn.UserName = CStr(dr("UserName"))
                ownerEn.PersonalPassword = CStr(dr("PersonalPassword"))
                ownerEn.CheckExpire = CBool(dr("CheckExpire"))
                ownerEn.CardExpireDate = CDate(dr("CardExpireDate"))
                ownerEn.CardExpireFrom = CDate(dr("CardExpireFrom"))
                ownerEn.CardState = CInt(dr("CardState"))

                ownerEn.Department = CStr(dr("Department"))
                ' The stored integer is cast straight to the enum, so a number with no matching
                ' member is kept as that number.
                ownerEn.DepType = CType(dr("DepType"), Para.TypeOfPerson)
                ownerEn.Sex = CInt(dr("Sex"))
                ownerEn.LiftGroup = CInt(dr("LiftGroup"))
                If Not dr("BirthDate") Is DBNull.Value Then
                    ownerEn.BirthDate = CDate(dr("BirthDate"))
                End If
                ownerEn.Nation = CStr(dr("Nation"))
                ownerEn.BirthPlace = CStr(dr("BirthPlace"))
                ownerEn.PersonalPhone = CStr(dr("PersonalPhone"))
                ownerEn.FamilyPhone = CStr(dr("FamilyPhone"))
                ownerEn.IsOwner = CBool(dr("IsOwner"))
                ownerEn.IsRenter = CBool(dr("IsRenter"))
                ownerEn.Email = CStr(dr("Email"))
                ownerEn.CredentialNo = CStr(dr("CredentialNo"))

                dr = Nothing

            Else
                ' The Finally block still runs on this early return, so dt is disposed in both
                ' branches.
                Return Nothing
            End If
        Finally
            If Not dt Is Nothing Then dt.Dispose()
        End Try

        Return ownerEn
    End Function

    ''' <summary>
    ''' Works like the card-number lookup but matches on CarNo and also fills CarStyle and CarColor.
    ''' A Nothing or empty CarNo returns Nothing without querying the database.
    ''' </summary>
    Public Function GetOneOwnerEntityByCarNo(ByVal CarNo As String) As Owner Implements iDBStore.GetOneOwnerEntityByCarNo
        If String.IsNullOrEmpty(CarNo) Then Return Nothing

        Dim ownerEn As Owner = Nothing
        Dim dt As DataTable = DBCommon.GetDatatable("select top 1 * from Persons where CarNo=N'" & Replace(CarNo, "'", "''") & "'")
        Dim dr As DataRow

        Try
            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                ownerEn = New Owner()
                ownerEn.ID = CULng(dr("ID"))
                ownerEn.UserID = CUInt(dr("UserID"))
                ' Here CardNo comes from the row, while CarNo at the end is taken from the
                ' argument.
                ownerEn.CardNo = CStr(dr("CardNo"))

                ownerEn.UserName = CStr(dr("UserName"))
                ownerEn.PersonalPassword = CStr(dr("PersonalPassword"))
                ownerEn.CheckExpire = CBool(dr("CheckExpire"))
                ownerEn.CardExpireDate = CDate(dr("CardExpireDate"))
                ownerEn.CardExpireFrom = CDate(dr("CardExpireFrom"))
                ownerEn.CardState = CInt(dr("CardState"))

                ownerEn.Department = CStr(dr("Department"))
                ownerEn.DepType = CType(dr("DepType"), Para.TypeOfPerson)
                ownerEn.Sex = CInt(dr("Sex"))
                ownerEn.LiftGroup = CInt(dr("LiftGroup"))
                If Not dr("BirthDate") Is DBNull.Value Then
                    ownerEn.BirthDate = CDate(dr("BirthDate"))
                End If
                ownerEn.Nation = CStr(dr("Nation"))
                ownerEn.BirthPlace = CStr(dr("BirthPlace"))
                ownerEn.PersonalPhone = CStr(dr("PersonalPhone"))
                ownerEn.FamilyPhone = CStr(dr("FamilyPhone"))
                ownerEn.IsOwner = CBool(dr("IsOwner"))
                ownerEn.IsRenter = CBool(dr("IsRenter"))
                ownerEn.Email = CStr(dr("Email"))
                ownerEn.CredentialNo = CStr(dr("CredentialNo"))

                ownerEn.CarNo = CarNo
                ownerEn.CarStyle = CInt(dr("CarStyle"))
                ownerEn.CarColor = CStr(dr("CarColor"))

                dr = Nothing

            Else
                Return Nothing
            End If
        Finally
            If Not dt Is Nothing Then dt.Dispose()
        End Try

        Return ownerEn
    End Function

    ''' <summary>
    ''' Rewrites only the normal door-permission list, in its own transaction, and leaves the
    ''' Persons row and the BlueIn and BlueOut lists as they are.
    ''' </summary>
    Public Sub UpdateOwnerAccession(ByVal En As Owner) Implements iDBStore.UpdateOwnerAccession
        Dim cn As Common.DbConnection, cmd As Common.DbCommand, tn As Common.DbTransaction
        cn = DBFactory.CreateConnection
        cn.Open()
        tn = cn.BeginTransaction()
        cmd = cn.CreateCommand()
        cmd.Transaction = tn
        ' The owner parameters are bound even though the statements below use only literal UserID
        ' and DoorID values.
        CreateOwnerPara(cmd, En)

        Try
            'PersonDoorAccession
            cmd.CommandText = "delete from PersonDoorAccession where UserID=" & En.UserID
            cmd.ExecuteNonQuery()
            ' A Nothing DoorList, like an empty one, leaves the user with no rows in
            ' PersonDoorAccession after commit.
            If Not IsNothing(En.DoorList) Then
                For Each DoorID As Integer In En.DoorList
                    cmd.CommandText = "insert into PersonDoorAccession(UserID,DoorID) values(" & En.UserID & "," & DoorID & ")"
                    cmd.ExecuteNonQuery()
                Next
            End If

            tn.Commit()
            Dim LogFunName As String = String.Empty
            ' House and Company share one log name, HouseCar and CompanyCar share another, and any
            ' other DepType gets a general one. The log entry records the card number and
            ' department rather than the user name.
            Select Case En.DepType
                Case Para.TypeOfPerson.House, Para.TypeOfPerson.Company
                    LogFunName = "修改人行通道权限"
                Case Para.TypeOfPerson.HouseCar, Para.TypeOfPerson.CompanyCar
                    LogFunName = "修改车行通道权限"
                Case Else
                    LogFunName = "修改通行权限"
            End Select
            Func.WriteLog(LogFunName, "卡号：" & En.CardNo & "," & En.Department)
        Catch ex As Exception
            tn.Rollback()
            Throw ex
        Finally
            cmd.Dispose()
            tn.Dispose()
            cn.Close()
            cn.Dispose()
        End Try
    End Sub

    Private Sub CreateOwnerPara(ByRef cmd As Common.DbCommand, ByVal En As Owner)
        Dim newp As Common.DbParameter = cmd.CreateParameter()
        newp.ParameterName = "@UserID"
        newp.Value = En.UserID.ToString()
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.ParameterName = "@UserName"
        newp.Value = En.UserName
        newp.DbType = DbType.String
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@CardNo"
        newp.Value = En.CardNo
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Int32
        newp.ParameterName = "@CardType"
        newp.Value = En.CardType
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Boolean
        newp.ParameterName = "@CheckExpire"
        newp.Value = En.CheckExpire
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Date
        newp.ParameterName = "@CardExpireFrom"
        newp.Value = En.CardExpireFrom
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Date
        newp.ParameterName = "@CardExpireDate"
        newp.Value = En.CardExpireDate
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Int32
        newp.ParameterName = "@CardState"
        newp.Value = En.CardState
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@PersonalPassword"
        newp.Value = En.PersonalPassword
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Int32
        newp.ParameterName = "@LiftGroup"
        newp.Value = En.LiftGroup
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Int32
        newp.ParameterName = "@Sex"
        newp.Value = En.Sex
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@Department"
        newp.Value = En.Department
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Int32
        newp.ParameterName = "@DepType"
        ' The enum value is sent with DbType Int32, matching the integer that the read methods
        ' cast back with CType.
        newp.Value = En.DepType
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@Email"
        newp.Value = En.Email
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@CredentialNo"
        newp.Value = En.CredentialNo
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Date
        newp.ParameterName = "@BirthDate"
        ' A BirthDate equal to Nothing, meaning Date's default value (midnight on 1 January of
        ' year 1), is sent as DBNull. A read that finds NULL leaves BirthDate at that same
        ' default, so the value round-trips.
        If En.BirthDate = Nothing Then
            newp.Value = DBNull.Value
        Else
            newp.Value = En.BirthDate
        End If
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@Nation"
        newp.Value = En.Nation
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@BirthPlace"
        newp.Value = En.BirthPlace
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@PersonalPhone"
        newp.Value = En.PersonalPhone
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@FamilyPhone"
        newp.Value = En.FamilyPhone
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Boolean
        newp.ParameterName = "@IsOwner"
        newp.Value = En.IsOwner
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Boolean
        newp.ParameterName = "@IsRenter"
        newp.Value = En.IsRenter
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@Note"
        newp.Value = En.Note
        cmd.Parameters.Add(newp)


        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@CarNo"
        newp.Value = En.CarNo
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Int32
        newp.ParameterName = "@CarStyle"
        newp.Value = En.CarStyle
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@CarColor"
        newp.Value = En.CarColor
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@CarPlaceNo"
        newp.Value = En.CarPlaceNo
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@CarBrand"
        newp.Value = En.CarBrand
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@CarBrandMinor"
        newp.Value = En.CarBrandMinor
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.String
        newp.ParameterName = "@Operator"
        ' @Operator is filled from Func.UserName rather than from the owner.
        newp.Value = Func.UserName
        cmd.Parameters.Add(newp)

        newp = cmd.CreateParameter()
        newp.DbType = DbType.Int32
        newp.ParameterName = "@carFeeRatiobz"
        newp.Value = En.CarFeeRatiobz

        cmd.Parameters.Add(newp)
    End Sub


    ''' <summary>
    ''' Returns the stored photo as an Image, or Nothing when there is no row or the Photo column is
    ''' NULL.
    ''' </summary>
    Public Function GetOwnerPhotoByUserID(ByVal UserID As ULong) As System.Drawing.Image Implements iDBStore.GetOwnerPhotoByUserID
        Dim objImg As Object, img As Drawing.Image = Nothing
        objImg = DBCommon.ExecuteScalar("select Photo from Person_Photo where UserID=" & UserID)
        ' ExecuteScalar gives Nothing when no row matches and DBNull when the column is NULL. Both
        ' cases are excluded before the value is cast to a byte array, which fails for any
        ' non-binary value.
        If objImg IsNot DBNull.Value AndAlso Not IsNothing(objImg) Then
            ' The stream wraps the byte array as read-only and is not disposed. An Image created
            ' by FromStream needs its source stream to stay open for as long as the image is used.
            Dim mems As New IO.MemoryStream(CType(objImg, Byte()), False)
            img = Drawing.Image.FromStream(mems, False)
            mems = Nothing
        End If
        Return img
    End Function


    ''' <summary>
    ''' Lists the people who have a PersonDoorAccession row for the given door. The left join
    ''' replaces the stored department id with DepartmentHouse.Department. A person whose department
    ''' id has no match is still listed, with a NULL department.
    ''' </summary>
    Public Function LoadOwnerByDoorID(ByVal DoorID As ULong) As System.Data.DataTable Implements iDBStore.LoadOwnerByDoorID
        Dim s As String = "select UserID,UserName,DepartmentHouse.Department,CardNo " & _
              "From Persons left join DepartmentHouse ON Persons.Department=DepartmentHouse.Did " & _
              "where UserID IN(select UserID from PersonDoorAccession where DoorID=" & DoorID.ToString() & ")"
        Return DBCommon.GetDatatable(s)
    End Function

    ''' <summary>
    ''' Inserts a terminal row from En. The three text values have their single quotes doubled and
    ''' use the N prefix so they are stored as Unicode. TerminalID is written as given.
    ''' </summary>
    Public Sub AddTerminal(ByVal En As DBData.Terminal) Implements iDBStore.AddTerminal
        Dim sql As String
        sql = "insert into Terminal(TerminalID,TerminalName,Department,Note) " & _
              " values(" & En.TerminalID & ",N'" & Replace(En.TerminalName, "'", "''") & _
              "',N'" & Replace(En.Department, "'", "''") & "',N'" & Replace(En.Note, "'", "''") & "')"

        DBCommon.ExecuteNonQuery(sql)
        Func.WriteLog("新增终端机", "编号:" & En.TerminalID)
    End Sub

    ''' <summary>
    ''' Removes a terminal and the rows that belong to it, all in one transaction.
    ''' </summary>
    Public Sub DeleteTerminal(ByVal TerminalID As Integer) Implements iDBStore.DeleteTerminal
        Dim cn As Common.DbConnection, cmd As Common.DbCommand, tn As Common.DbTransaction
        cn = DBFactory.CreateConnection
        cn.Open()
        tn = cn.BeginTransaction()
        cmd = cn.CreateCommand()
        cmd.Transaction = tn

        Try
            cmd.CommandText = "delete from Terminal where TerminalID=" & TerminalID
            cmd.ExecuteNonQuery()
            'GroupMapping
            cmd.CommandText = "DELETE FROM  GroupMapping WHERE TerminalID=" & TerminalID
            cmd.ExecuteNonQuery()
            'MapPoint
            cmd.CommandText = "delete from MapPoint where DoorID IN(select DoorID from Door where TerminalID=" & TerminalID & ")"
            cmd.ExecuteNonQuery()
            'PersonDoorAccession
            cmd.CommandText = "delete from PersonDoorAccession where DoorID IN(select DoorID from Door where TerminalID=" & TerminalID & ")"
            cmd.ExecuteNonQuery()
            'Door
            cmd.CommandText = "delete from Door where TerminalID=" & TerminalID
            cmd.ExecuteNonQuery()

            tn.Commit()
            Func.WriteLog("删除终端机", "编号:" & TerminalID)
        Catch ex As Exception
            tn.Rollback()
            ' Throw without an argument rethrows the original exception, after the rollback has
            ' undone every delete.
            Throw
        Finally
            cmd.Dispose()
            tn.Dispose()
            ' Disposing the connection also closes it, so no separate Close call is needed here.
            cn.Dispose()
            cn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the Terminal rows that match the caller's filter. The constant "1=1" lets any number
    ''' of clauses be appended.
    ''' </summary>
    Public Function LoadTerminal(ByVal FindStr As String) As System.Data.DataTable Implements iDBStore.LoadTerminal
        Dim s As String
        ' FindStr is appended as raw SQL, so it must be empty or begin with a connector. For
        ' example, " and TerminalName like N'%A%'" gives "select * from Terminal where 1=1  and
        ' TerminalName like N'%A%'".
        s = "select * from Terminal where 1=1 " & FindStr
        ' When LogonUser.IsTerminalEnabled is set, the class's _Ter_FindStr text is appended after
        ' FindStr in the same way, further narrowing the rows.
        If LogonUser.IsTerminalEnabled Then s &= _Ter_FindStr

        Return DBCommon.GetDatatable(s)
    End Function

    ''' <summary>
    ''' Builds a Terminal from the row with the given id, or returns Nothing when there is none.
    ''' </summary>
    Public Function GetOneTerminalByTID(ByVal TerminalID As Integer) As DBData.Terminal Implements iDBStore.GetOneTerminalByTID
        Dim t As DBData.Terminal
        Dim dt As DataTable = DBCommon.GetDatatable("select * from Terminal where TerminalID=" & TerminalID)
        Dim dr As DataRow
        Try
            If dt.Rows.Count > 0 Then
                t = New DBData.Terminal
                dr = dt.Rows(0)
                t.TerminalID = CInt(dr("TerminalID"))
                t.TerminalName = CStr(dr("TerminalName"))
                t.Department = CStr(dr("Department"))
                ' Note is read with ToString, so a NULL becomes an empty string. TerminalName and
                ' Department use CStr and throw on NULL.
                t.Note = dr("Note").ToString
                dr = Nothing
                ' Returning from inside Try still runs the Finally, so the table is disposed on
                ' both return paths.
                Return t
            End If
            Return Nothing
        Finally
            If Not dt Is Nothing Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Updates only the name and the note. The terminal's Department is left as it was when
    ''' AddTerminal inserted it.
    ''' </summary>
    Public Sub ModifyTerminal(ByVal En As DBData.Terminal) Implements iDBStore.ModifyTerminal
        Dim sql As String
        sql = "update Terminal set TerminalName=N'" & Replace(En.TerminalName, "'", "''") & _
                    "',Note=N'" & Replace(En.Note, "'", "''") & "' " & _
                   "where TerminalID=" & En.TerminalID

        DBCommon.ExecuteNonQuery(sql)
        Func.WriteLog("修改终端机", "编号:" & En.TerminalID)
    End Sub

    Public Function IsExistTerminalID(ByVal TerminalID As Integer) As Boolean Implements iDBStore.IsExistTerminalID
        ' Returns True when one or more Terminal rows have this id, and False when the count is
        ' zero.
        If DBCommon.ExecuteScalar("select count(*) from Terminal where TerminalID=" & TerminalID) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
