Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Data.Common
Imports Pool

Partial Friend Class MSSQLDB
    Implements iDBStore

    ''' <summary>
    ''' These two values bound the user IDs that GetVisitorOneAvailableUserID hands out to visitor
    ''' cards, and they are fixed at construction.
    ''' </summary>
    Private ReadOnly MinVisitorUserID As Int32
    Private ReadOnly MaxVisitorUserID As Int32

    ''' <summary>
    ''' Owners take the user IDs 1 to Para.MaxUserID; visitor cards take the IDs above it, up to 99999.
    ''' </summary>
    Public Sub New()
        ' Para.MaxUserID is read once here, so a later change does not move the range for this
        ' instance. For example, MaxUserID 3000 gives visitor IDs 3001 to 99999.
        MinVisitorUserID = Para.MaxUserID + 1
        MaxVisitorUserID = 99999
    End Sub

    ''' <summary>
    ''' Shared query behind the door log pages. DepStr completes the condition "Doorlog.DepType"
    ''' (callers pass an IN list) and FindStr follows it, so FindStr must be empty or start with
    ''' AND. When Note is not Nothing, the captured image column is added through a join on
    ''' terminal, door number, log index and time. The count and page-skipping subquery read Doorlog
    ''' without joins, so FindStr may refer only to Doorlog columns.
    ''' </summary>
    Public Function LoadDoorlogPageExecutor(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As Object, ByVal DepStr As String) As System.Data.DataTable
        Dim ds As New DataSet, SelectStr As String
        Dim cmd As DbCommand, adp As DataAdapter
        Dim conn As DbConnection = DBFactory.CreateConnection
        SelectStr = "SELECT TOP " & PageSize & " Terminal.TerminalName,Doorlog.ID,Doorlog.VerificationID,Door.DoorID as DoorID,Door.DoorName, Doorlog.DateTime,Doorlog.TerminalID,Doorlog.DoorNo,Doorlog.LogIndex,DoorLog.UserID,DoorLog.CardNo,DoorLog.Note,Persons.UserName,DepartmentHouse.Department,EventAlarmCode,EventID,InOutIndication,VerificationSource,LogArrivalDateTime "
        If Not IsNothing(Note) Then SelectStr &= ",DoorCaptured.CapturedImage FROM [DoorLog]  LEFT JOIN DoorCaptured ON DoorCaptured.TerminalID=DoorLog.TerminalID AND DoorCaptured.DoorNo=DoorLog.DoorNo AND DoorCaptured.LogIndex=DoorLog.LogIndex AND DoorCaptured.DateTime=DoorLog.DateTime " Else SelectStr &= " FROM [Doorlog] "
        SelectStr &= "LEFT JOIN [Persons] ON DoorLog.UserID=Persons.UserID LEFT JOIN [Door] ON Door.TerminalID=Doorlog.TerminalID AND Door.DoorIndex=Doorlog.DoorNo  left join DepartmentHouse ON DepartmentHouse.Did=Persons.Department "
        SelectStr &= " LEFT JOIN [Terminal] ON Terminal.TerminalID=DoorLog.TerminalID "

        ' Only page 1 takes the direct branch; every other value uses the keyset form. For
        ' example, page 3 with a page size of 50 keeps IDs below the smallest of the newest 100
        ' matching IDs.
        Select Case CurrentPage
            Case 1
                SelectStr &= " WHERE Doorlog.DepType " & DepStr & FindStr & " ORDER BY Doorlog.ID DESC"

            Case Else
                SelectStr &= " WHERE Doorlog.DepType " & DepStr & " AND Doorlog.ID<(SELECT MIN(ID) FROM  (SELECT TOP " & ((CurrentPage - 1) * PageSize) & " ID FROM Doorlog WHERE Doorlog.DepType " & DepStr & FindStr & " ORDER BY ID DESC) as T) " & FindStr & " ORDER BY Doorlog.ID DESC"
        End Select

        cmd = conn.CreateCommand
        cmd.CommandText = "SELECT COUNT(*) From Doorlog  WHERE Doorlog.DepType " & DepStr & FindStr
        ' The Finally closes and disposes the connection whether the count or the fill fails.
        Try
        conn.Open()
        TotalCount = cmd.ExecuteScalar
        adp = DBFactory.CreateDataAdapter(SelectStr, conn)
        adp.Fill(ds)
        adp = Nothing : SelectStr = Nothing
        Finally
        If Not conn.State = ConnectionState.Closed Then conn.Close()
        conn.Dispose() : conn = Nothing
        End Try
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' The car log pages restrict DepType to 1 or 3, and the person pages below use 0 or 2;
    ''' otherwise both share the same executor.
    ''' </summary>
    Public Function LoadDoorLogOfCarPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As Object) As System.Data.DataTable Implements iDBStore.LoadDoorLogOfCarPage
        PatchPersonAndCar(FindStr)
        Return LoadDoorlogPageExecutor(CurrentPage, PageSize, FindStr, TotalCount, Note, " IN(1,3) ")
    End Function

    Public Function LoadDoorLogOfPersonsPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As Object) As System.Data.DataTable Implements iDBStore.LoadDoorLogOfPersonsPage
        PatchPersonAndCar(FindStr)
        Return LoadDoorlogPageExecutor(CurrentPage, PageSize, FindStr, TotalCount, Note, " IN(0,2) ")
    End Function

    ''' <summary>
    ''' Removes floor permissions for each listed user in one transaction, so either all deletes
    ''' apply or none do. The return value is the list length, not the number of rows deleted; an
    ''' empty list commits nothing and returns 0. The log line comes after the Try, so a failed
    ''' call, which rolls back and rethrows, writes no log.
    ''' </summary>
    Public Function DeletePersonFloorData(ByVal EmpList As Generic.List(Of ULong)) As Integer Implements iDBStore.DeletePersonFloorData
        Dim conn As DbConnection = DBFactory.CreateConnection
        Dim cmd As DbCommand = conn.CreateCommand
        conn.Open()
        Dim dbt As DbTransaction = conn.BeginTransaction
        cmd.Transaction = dbt

        Dim SuccessStr As String = String.Empty
        Try
        ' The loop variable is a String, so each ULong is converted before it goes into the SQL
        ' text and the log list.
        For Each uid As String In EmpList
            cmd.CommandText = "DELETE FROM PersonFloorAccession WHERE UserID =" & uid.ToString()
            cmd.ExecuteNonQuery()
            ' Builds a comma-separated list for the log; for example, users 5 and 9 give "5,9".
            If String.IsNullOrEmpty(SuccessStr) Then
                SuccessStr &= uid
            Else : SuccessStr &= "," & uid
            End If
        Next
        dbt.Commit()
        Catch ex As Exception
            dbt.Rollback() : Throw ex
        Finally
            dbt.Dispose()
            conn.Close() : conn = Nothing
        End Try

        Func.WriteLog("删除人员楼层权限", "Success.UserID List:" & SuccessStr)
        Return EmpList.Count
    End Function

    ''' <summary>
    ''' Returns the stored first-floor number, or 1 when the query yields Nothing.
    ''' </summary>
    Public Function GetElevatorStartFloor() As Integer Implements iDBStore.GetElevatorStartFloor
        Dim SqlStr As String = "SELECT TOP 1 StartNumber FROM FloorStartNumber"
        Dim o As Object = DBCommon.ExecuteScalar(SqlStr)
        If IsNothing(o) Then Return 1 Else Return CInt(o)
    End Function

    ''' <summary>
    ''' Returns the user's FloorData as stored. Unlike GetFloorAccession, no default buffer is
    ''' substituted when the user has no row.
    ''' </summary>
    Public Function GetPersonFloorData(ByVal UserID As ULong) As Byte() Implements iDBStore.GetPersonFloorData
        Dim fl() As Byte = DBCommon.ExecuteScalar("SELECT TOP 1 FloorData FROM PersonFloorAccession WHERE userid=" & UserID.ToString())
        Return fl
    End Function

    ''' <summary>
    ''' Works as an upsert. The UPDATE changes every row in FloorStartNumber, and only when it
    ''' affects none is a row with ElevatorID 1 inserted. The return value is the affected row count
    ''' of the last statement run.
    ''' </summary>
    Public Function UpdateElevatorStartFloor(ByVal StartNumber As Integer) As Integer Implements iDBStore.UpdateElevatorStartFloor
        Dim SqlStr As String = "UPDATE FloorStartNumber SET StartNumber=" & StartNumber
        Dim RetInt As Integer = DBCommon.ExecuteNonQuery(SqlStr)
        If RetInt = 0 Then
            SqlStr = "INSERT INTO FloorStartNumber(ElevatorID,StartNumber) VALUES(1," & StartNumber & ")"
            RetInt = DBCommon.ExecuteNonQuery(SqlStr)
        End If
        Func.WriteLog("修改电梯首层", "Success")
        Return RetInt
    End Function

    Public Function UpdatePersonFloorDataBatch(ByVal EmpList As Generic.List(Of ULong), ByVal FloorData() As Byte) As Integer Implements iDBStore.UpdatePersonFloorDataBatch
        Dim conn As DbConnection = DBFactory.CreateConnection
        Dim cmd As DbCommand = conn.CreateCommand
        conn.Open()
        Dim dbt As DbTransaction = conn.BeginTransaction
        cmd.Transaction = dbt
        Try
            Dim param As DbParameter = cmd.CreateParameter
            param.ParameterName = "@FloorData"
            param.DbType = DbType.Binary : param.Value = FloorData
            cmd.Parameters.Add(param)
            Dim SuccessStr As String = String.Empty
            For Each uid As ULong In EmpList
                cmd.CommandText = "DELETE FROM PersonFloorAccession WHERE UserID=" & uid.ToString()
                cmd.ExecuteNonQuery()

                cmd.CommandText = "INSERT INTO PersonFloorAccession(UserID,FloorData) VALUES(" & uid.ToString() & ",@FloorData)"
                cmd.ExecuteNonQuery()

                If String.IsNullOrEmpty(SuccessStr) Then
                    SuccessStr &= uid
                Else : SuccessStr &= "," & uid
                End If
            Next
            dbt.Commit()
            Func.WriteLog("修改人员楼层权限", "Success.UserID List:" & SuccessStr)
        Catch ex As Exception
            dbt.Rollback() : dbt = Nothing : conn.Close() : conn = Nothing
            Throw ex
        End Try
        dbt.Dispose() : dbt = Nothing
        conn.Close() : conn = Nothing
        Return EmpList.Count
    End Function

    Public Sub AddVisitor(ByVal En As DBData.Visitor) Implements iDBStore.AddVisitor
        Dim conn As DbConnection = DBFactory.CreateConnection
        conn.Open()
        Dim dbt As DbTransaction = conn.BeginTransaction
        Dim cmd As DbCommand = conn.CreateCommand
        cmd.Transaction = dbt
        Try
            Me.CreateVisitorPara(cmd, En)
            cmd.CommandText = "insert into Visitor(UserName,Sex,Address,CardNo,CredentialNo,CredentialType,WorkUnit,Reason,TotalNumber,CarType,CarNo,Belonging,Note,OwnerID,ReferID) " & _
                        " values(@UserName,@Sex,@Address,@CardNo,@CredentialNo,@CredentialType,@WorkUnit,@Reason,@TotalNumber,@CarType,@CarNo,@Belonging,@Note,@OwnerID,@ReferID) "
            cmd.ExecuteNonQuery()

            cmd.CommandText = "select top 1 ID from Visitor where ReferID=@ReferID"
            ' A missing row converts to 0 as a ULong, and because the type is unsigned the check
            ' below can only reject 0.
            Dim VisitorID As ULong = cmd.ExecuteScalar

            If VisitorID <= 0 Then Throw New Exception("No VisitorID")

            If Not IsNothing(En.PhotoBytes) Then
                'insert photo
                cmd.Parameters.Clear()
                ' The visitor parameters were cleared just above, which is why this photo step has
                ' to follow the ReferID lookup.
                Dim param As DbParameter = cmd.CreateParameter
                param.ParameterName = "@Photo"
                param.Value = En.PhotoBytes
                cmd.Parameters.Add(param)
                cmd.CommandText = "INSERT INTO [VisitorPhoto](ID,Photo) VALUES(" & VisitorID & ",@Photo)"
                cmd.ExecuteNonQuery()
            End If

            '删除旧的随行人员
            cmd.CommandText = "delete from VisitorMinor where VisitorID=" & VisitorID
            cmd.ExecuteNonQuery()

            If Not IsNothing(En.OtherPersons) Then
                If En.OtherPersons.Count > 0 Then
                    ' The parameter set is built once from the first companion. Every value is
                    ' overwritten inside the loop, so no companion inherits another's data.
                    cmd.Parameters.Clear()
                    Me.CreateVisitorMinorPara(cmd, En.OtherPersons(0))

                    For Each enm As DBData.Visitor.Others In En.OtherPersons
                        ' CommandText is reset on each pass because the photo insert below
                        ' replaces it.
                        cmd.CommandText = "insert into VisitorMinor(UserName,Sex,Address,CardNo,CredentialNo,CredentialType,Belonging,Note,UniqueID,VisitorID) " & _
                        " values(@UserName,@Sex,@Address,@CardNo,@CredentialNo,@CredentialType,@Belonging,@Note,@UniqueID,@VisitorID) "

                        With enm
                            cmd.Parameters("@UserName").Value = enm.UserName
                            cmd.Parameters("@Sex").Value = .Sex
                            cmd.Parameters("@Address").Value = .Address
                            cmd.Parameters("@CardNo").Value = .CardNo
                            cmd.Parameters("@CredentialNo").Value = .CredentialNo
                            cmd.Parameters("@CredentialType").Value = .CredentialType
                            cmd.Parameters("@Belonging").Value = .Belonging
                            cmd.Parameters("@Note").Value = .Note
                            cmd.Parameters("@VisitorID").Value = VisitorID.ToString
                            ' A fresh GUID per companion links its VisitorMinor row to its
                            ' VisitorMinorPhoto row.
                            cmd.Parameters("@UniqueID").Value = System.Guid.NewGuid.ToString
                        End With
                        cmd.ExecuteNonQuery()

                        If Not IsNothing(enm.PhotoBytes) Then
                            cmd.Parameters("@Photo").Value = enm.PhotoBytes
                            cmd.CommandText = "INSERT INTO [VisitorMinorPhoto](UniqueID,Photo) VALUES(@UniqueID,@Photo)"
                            cmd.ExecuteNonQuery()
                        Else
                            ' Resets @Photo so the previous companion's bytes are not kept in the
                            ' parameter.
                            cmd.Parameters("@Photo").Value = DBNull.Value
                        End If
                    Next
                End If
            End If
            'commit
            dbt.Commit()
            cmd.Dispose() : dbt.Dispose()
            conn.Close() : conn = Nothing
            Func.WriteLog("访客登记", En.UserName)
        Catch ex As Exception
            dbt.Rollback() : cmd.Dispose() : conn.Close() : Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads a companion's photo by its GUID and converts the bytes with Tools.ByteArrayToImage.
    ''' Returns Nothing when the scalar is Nothing.
    ''' </summary>
    Public Function GetVisitorMinorPhoto(ByVal UniqueID As String) As Image Implements iDBStore.GetVisitorMinorPhoto
        Dim o As Object = DBCommon.ExecuteScalar("select Photo from VisitorMinorPhoto where UniqueID=N'" & Replace(UniqueID, "'", "''") & "'")
        If Not IsNothing(o) Then
            Dim v() As Byte = o
            Dim img As Image = Tools.ByteArrayToImage(v)
            Return img
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Does the same for the main visitor's photo, keyed by visitor ID.
    ''' </summary>
    Public Function GetVisitorPhoto(ByVal VisitorID As ULong) As Image Implements iDBStore.GetVisitorPhoto
        Dim o As Object = DBCommon.ExecuteScalar("select Photo from VisitorPhoto where ID=" & VisitorID)
        If Not IsNothing(o) Then
            Dim v() As Byte = o
            Dim img As Image = Tools.ByteArrayToImage(v)
            Return img
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Visitor pages use the same keyset scheme as the fee lists, with pages 0 and 1 read from the
    ''' top. Each visitor is joined to the host person through Visitor.OwnerID = Persons.ID and to
    ''' that person's department, and CASE expressions label credential and car type codes. The
    ''' count and inner subquery read Visitor alone, so FindStr must start with AND and refer only
    ''' to Visitor columns.
    ''' </summary>
    Public Function LoadVisitorInOutLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As System.Data.DataTable Implements iDBStore.LoadVisitorInOutLogPage
        Dim ds As New DataSet, SelectStr As String
        Dim cmd As DbCommand, adp As DataAdapter
        Dim conn As DbConnection = DBFactory.CreateConnection
        SelectStr = String.Empty
        SelectStr = "SELECT TOP " & PageSize & " Visitor.ID,Visitor.UserName,Visitor.Sex,Visitor.CredentialNo,Visitor.CredentialType,Visitor.CardNo,Visitor.Address,Visitor.WorkUnit,Visitor.Reason,Visitor.TotalNumber,Visitor.CarType,Visitor.Carno,Visitor.Belonging,Visitor.Note,Visitor.OwnerID,Visitor.AddDate,Visitor.OutDate, "
        SelectStr &= "(case Visitor.CredentialType when 1 then '居民身份证' when 2 then '驾驶证' when 3 then  '居住证' when 9 then '其它证件' else '无' end ) as CredentialTypeString, (case Visitor.CarType when 1 then '小型车' when 2 then '中型车' when 3 then '大型车' when 3 then '电动车' when 4 then '摩托车' else '' end) as CarTypeString, Persons.UserName as OwnerName,Persons.PersonalPhone as OwnerPersonalPhone,DepartmentHouse.Department as OwnerDepartment"
        SelectStr &= " FROM [Visitor] left join persons on Visitor.OwnerID=Persons.ID left Join DepartmentHouse on DepartmentHouse.Did=Persons.Department "
        Select Case CurrentPage
            Case 0, 1
                SelectStr &= " WHERE 1=1 " & FindStr & " ORDER BY Visitor.ID DESC"

            Case Else
                ' Here the outer WHERE begins directly with the ID bound, followed by FindStr. For
                ' example, page 2 with a page size of 30 returns IDs below the 30th newest
                ' matching ID.
                SelectStr &= " WHERE Visitor.ID<(SELECT MIN(ID) FROM  (SELECT TOP " & ((CurrentPage - 1) * PageSize) & " ID FROM Visitor WHERE 1=1 " & FindStr & " ORDER BY ID DESC) as T) " & FindStr & " ORDER BY Visitor.ID DESC"
        End Select
        cmd = conn.CreateCommand
        cmd.CommandText = "SELECT COUNT(*) From Visitor where 1=1 " & FindStr
        Try
        conn.Open()
        TotalCount = cmd.ExecuteScalar
        adp = DBFactory.CreateDataAdapter(SelectStr, conn)
        adp.Fill(ds)
        adp = Nothing : SelectStr = Nothing
        Finally
        If Not (conn.State = ConnectionState.Closed) Then conn.Close()
        conn.Dispose() : conn = Nothing
        End Try
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Returns every companion row for the visitor, with a credential type label added.
    ''' </summary>
    Public Function LoadVisitorMinorByVisitorID(ByVal VisitorID As ULong) As DataTable Implements iDBStore.LoadVisitorMinorByVisitorID
        Return DBCommon.GetDatatable("select *,(case CredentialType when 1 then '居民身份证' when 2 then '驾驶证' when 3 then  '居住证' when 9 then '其它证件' else '无' end ) as CredentialTypeString from VisitorMinor where VisitorID=" & VisitorID)
    End Function

    ''' <summary>
    ''' Records departure using the database server's current time. In the same transaction it
    ''' deletes each listed card's VisitorCardNoStatus row, which frees that user ID for
    ''' GetVisitorOneAvailableUserID. A Nothing or empty card list only sets OutDate.
    ''' </summary>
    Public Sub MakeVisitorOut(ByVal VisitorID As ULong, ByVal Memo As String, ByVal VisitorCardNoList As Generic.List(Of String)) Implements iDBStore.MakeVisitorOut
        Dim conn As DbConnection = DBFactory.CreateConnection
        conn.Open()
        Dim dbt As DbTransaction = conn.BeginTransaction
        Dim cmd As DbCommand = conn.CreateCommand
        cmd.Transaction = dbt
        Try
            cmd.CommandText = "update Visitor set OutDate=getdate() where ID=" & VisitorID
            cmd.ExecuteNonQuery()
            If Not IsNothing(VisitorCardNoList) AndAlso VisitorCardNoList.Count > 0 Then
                For Each CardNo As String In VisitorCardNoList
                    cmd.CommandText = "delete from VisitorCardNoStatus where CardNo=N'" & Replace(CardNo, "'", "''") & "'"
                    cmd.ExecuteNonQuery()
                Next
            End If
            dbt.Commit()
            Func.WriteLog("访客离开", Memo)
        Catch ex As Exception
            dbt.Rollback() : Throw ex
        Finally
            cmd.Dispose() : dbt.Dispose()
            conn.Close() : conn = Nothing
        End Try
    End Sub

    Private Sub CreateVisitorPara(ByRef cmd As DbCommand, ByVal En As DBData.Visitor)
        Dim param As DbParameter = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@UserName" : param.Value = En.UserName : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Sex" : param.Value = En.Sex : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Address" : param.Value = En.Address : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@CardNo" : param.Value = En.CardNo : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@CredentialNo" : param.Value = En.CredentialNo : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.Int32 : param.ParameterName = "@CredentialType" : param.Value = En.CredentialType : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@WorkUnit" : param.Value = En.WorkUnit : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Reason" : param.Value = En.Reason : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.Int32 : param.ParameterName = "@TotalNumber" : param.Value = En.TotalNumber : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.Int32 : param.ParameterName = "@CarType" : param.Value = En.CarType : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@CarNo" : param.Value = En.CarNo : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Belonging" : param.Value = En.Belonging : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Note" : param.Value = En.Note : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@OwnerID" : param.Value = En.OwnerID.ToString : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@ReferID" : param.Value = System.Guid.NewGuid.ToString : cmd.Parameters.Add(param)
    End Sub

    Private Sub CreateVisitorMinorPara(ByRef cmd As DbCommand, ByVal En As DBData.Visitor.Others)
        Dim param As DbParameter = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@UserName" : param.Value = En.UserName : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Sex" : param.Value = En.Sex : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Address" : param.Value = En.Address : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@CardNo" : param.Value = En.CardNo : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@CredentialNo" : param.Value = En.CredentialNo : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.Int32 : param.ParameterName = "@CredentialType" : param.Value = En.CredentialType : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Belonging" : param.Value = En.Belonging : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@Note" : param.Value = En.Note : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.DbType = DbType.String : param.ParameterName = "@UniqueID" : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@VisitorID" : cmd.Parameters.Add(param)

        param = cmd.CreateParameter
        param.ParameterName = "@Photo" : param.Value = DBNull.Value : cmd.Parameters.Add(param)
    End Sub

    ''' <summary>
    ''' Resolves a user ID for a card, checking in order: the UserID of a person already holding the
    ''' card, then the ID already reserved for the card in VisitorCardNoStatus. Failing both, it
    ''' picks a new ID and reserves it for the card. Only that last path inserts a row, so two calls
    ''' with the same card return the same ID.
    ''' </summary>
    Public Function GetVisitorOneAvailableUserID(ByVal CardNo As String) As UInteger Implements iDBStore.GetVisitorOneAvailableUserID
        Dim conn As DbConnection = DBFactory.CreateConnection
        conn.Open()
        Dim cmd As DbCommand = conn.CreateCommand
        Dim o As Object, CurrentUserID As UInteger = 0
        cmd.CommandText = "select UserID from Persons where CardNo=N'" & Replace(CardNo, "'", "''") & "'"
        o = cmd.ExecuteScalar
        If o Is DBNull.Value OrElse IsNothing(o) Then 'No
            'Next...

        Else
            CurrentUserID = o
            conn.Close() : conn = Nothing
            Return CurrentUserID
        End If

        cmd.CommandText = "select UserID from VisitorCardNoStatus where CardNo=N'" & Replace(CardNo, "'", "''") & "'"
        o = cmd.ExecuteScalar
        If o Is DBNull.Value OrElse IsNothing(o) Then
            'No...
        Else
            CurrentUserID = o
            conn.Close() : conn = Nothing
            Return CurrentUserID
        End If

        ' A new ID is MinVisitorUserID when no card is reserved, otherwise the highest reserved ID
        ' plus 1. Past MaxVisitorUserID it scans from the bottom for the first free ID, one query
        ' per candidate, so IDs freed by MakeVisitorOut are reused. For example, with the range
        ' 3001 to 99999, a highest ID of 3005 gives 3006, while a highest of 99999 with 3002
        ' released gives 3002.
        cmd.CommandText = "select Max(UserID) from VisitorCardNoStatus"
        o = cmd.ExecuteScalar
        If o Is DBNull.Value OrElse IsNothing(o) Then
            CurrentUserID = MinVisitorUserID
        Else
            CurrentUserID = o
            CurrentUserID += 1
            If CurrentUserID > Me.MaxVisitorUserID Then
                CurrentUserID = 0
                For i As Integer = MinVisitorUserID To Me.MaxVisitorUserID
                    cmd.CommandText = "select UserID from VisitorCardNoStatus where UserID=" & i.ToString
                    o = cmd.ExecuteScalar
                    If o Is DBNull.Value OrElse o Is Nothing Then
                        CurrentUserID = i
                        Exit For
                    End If
                Next
            End If
        End If
        ' 0 remains only when the scan found every ID in range taken; in that case the call throws
        ' instead of reserving an ID.
        If CurrentUserID = 0 Then conn.Close() : Throw New Exception("找不到可用的访客卡编号")
        cmd.CommandText = "insert into VisitorCardNoStatus(UserID,CardNo) values(" & CurrentUserID.ToString & ",N'" & Replace(CardNo, "'", "''") & "')"
        cmd.ExecuteNonQuery()
        conn.Close() : conn = Nothing
        Return CurrentUserID
    End Function

    ''' <summary>
    ''' Sets LogType on the caller's own entity to Email before handing it to WriteSMSLog.
    ''' </summary>
    Public Sub WriteEmailLog(ByVal En As DBData.SMSLog) Implements iDBStore.WriteEmailLog
        En.LogType = DBData.SMSLog.TypeOfLog.Email
        Me.WriteSMSLog(En)
    End Sub
    ''' <summary>
    ''' The email and SMS pages both go through LoadSMSLogPageExecutor and differ only in the log
    ''' type they pass.
    ''' </summary>
    Public Function LoadEmailLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadEmailLogPage
        Return Me.LoadSMSLogPageExecutor(CurrentPage, PageSize, FindStr, TotalCount, Obj, DBData.SMSLog.TypeOfLog.Email)
    End Function

    Public Function LoadSMSLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object) As DataTable Implements iDBStore.LoadSMSLogPage
        Return Me.LoadSMSLogPageExecutor(CurrentPage, PageSize, FindStr, TotalCount, Obj, DBData.SMSLog.TypeOfLog.SMS)
    End Function
End Class
