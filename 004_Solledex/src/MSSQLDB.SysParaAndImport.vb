Partial Friend Class MSSQLDB
    Implements iDBStore

    ''' <summary>
    ''' Start point for the gap scan in GetOneAvailableUserID. It is set to the ID found, or reset
    ''' to 1 when the scan finds nothing but Persons still has fewer rows than Para.MaxUserID.
    ''' </summary>
    Private Shared LatestUserID As UInteger = 1

    ''' <summary>
    ''' Returns one page of SMSLog rows, newest ID first, and sets TotalCount to the number of rows
    ''' that match the filter. FindStr is appended straight after the type condition, so it must be
    ''' empty or start with " AND ". Pages after the first find their rows by ID rather than by
    ''' offset.
    ''' </summary>
    Public Function LoadSMSLogPageExecutor(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Obj As Object, ByVal LogType As DBData.SMSLog.TypeOfLog) As System.Data.DataTable
        Dim Data As New DataSet, sqlTxt As String
        Dim conn As Data.Common.DbConnection = Pool.DBFactory.CreateConnection()
        sqlTxt = String.Empty
        Dim TypeStr As String = " 1=1 "
        ' Email selects LogType 1 and SMS selects 0. Any other value keeps " 1=1 ", so both kinds
        ' are listed.
        Select Case LogType
            Case DBData.SMSLog.TypeOfLog.Email
                TypeStr = " LogType=1 "
            Case DBData.SMSLog.TypeOfLog.SMS
                TypeStr = " LogType=0 "
        End Select
        ' The first page needs no subquery because it is simply the top PageSize rows.
        If CurrentPage = 1 Then
            sqlTxt = sqlTxt & "SELECT TOP " & PageSize & " * FROM [SMSLog] WHERE " & TypeStr & FindStr & " ORDER BY SMSLog.ID DESC"
        Else
            ' Example with CurrentPage=3 and PageSize=20: the inner query takes the 40 newest
            ' matching IDs and MIN gives the 40th. The outer query then takes 20 rows with smaller
            ' IDs, which are rows 41 to 60. FindStr appears in both the inner and the outer query.
            sqlTxt = sqlTxt & "SELECT TOP " & PageSize & " * FROM [SMSLog]  WHERE " & TypeStr & " and ID<(SELECT MIN(ID) FROM  (SELECT TOP " & ((CurrentPage - 1) * PageSize) & " ID FROM SMSLog WHERE " & TypeStr & FindStr & " ORDER BY ID DESC) as T) " & FindStr & " ORDER BY SMSLog.ID DESC"
        End If

        ' The count uses the same type condition and FindStr, so TotalCount covers every matching
        ' row and not just the current page.
        Dim sqlcountCmd = conn.CreateCommand
        sqlcountCmd.CommandText = "SELECT COUNT(*) From SMSLog where " & TypeStr & FindStr
        conn.Open()
        ' The scalar result is converted to Integer by late binding.
        TotalCount = sqlcountCmd.ExecuteScalar
        conn.Close()

        ' The connection is closed again at this point, so Fill opens it and closes it around its
        ' own query.
        Dim adapter = Pool.DBFactory.CreateDataAdapter(sqlTxt, conn)
        adapter.Fill(Data)
        adapter = Nothing
        sqlTxt = Nothing
        conn.Dispose()
        conn = Nothing
        Return Data.Tables(0)
    End Function
    ''' <summary>
    ''' CreateSMSLogPara attaches every parameter before CommandText is set. The insert's
    ''' placeholders must match those parameter names.
    ''' </summary>
    Public Sub WriteSMSLog(ByVal En As DBData.SMSLog) Implements iDBStore.WriteSMSLog
        Dim conn As Data.Common.DbConnection = Pool.DBFactory.CreateConnection()
        conn.Open()
        Dim cmd As Data.Common.DbCommand = conn.CreateCommand
        CreateSMSLogPara(cmd, En)
        cmd.CommandText = "insert into SMSLog(Phone,Memo,IsSuccess,Message,SendReason,PersonID,DepType,Note,LogType) " & _
      " values(@Phone,@Memo,@IsSuccess,@Message,@SendReason,@PersonID,@DepType,@Note,@LogType) "
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        conn.Close()
        conn = Nothing
    End Sub
    ''' <summary>
    ''' Deletes one row per ID inside a single transaction, so either every listed row is removed
    ''' or, on error, none are. The log line is written after commit. An empty list commits nothing
    ''' and logs a count of 0.
    ''' </summary>
    Public Sub DeleteSMSLog(ByVal IDList As List(Of ULong), ByVal LogType As DBData.SMSLog.TypeOfLog) Implements iDBStore.DeleteSMSLog
        Dim conn As Data.Common.DbConnection = Pool.DBFactory.CreateConnection()
        conn.Open()
        Dim trans As Data.Common.DbTransaction = conn.BeginTransaction
        Dim cmd As Data.Common.DbCommand = conn.CreateCommand
        cmd.Transaction = trans
        Try
            For i = 0 To IDList.Count - 1
                cmd.CommandText = "DELETE  FROM [SMSLog] WHERE ID=" & IDList(i)
                cmd.ExecuteNonQuery()
            Next
            trans.Commit()
            Dim str As String = "删除发送记录"
            ' The log caption depends on LogType; values other than Email and SMS keep the generic
            ' caption.
            Select Case LogType
                Case DBData.SMSLog.TypeOfLog.Email
                    str = "删除邮件发送日志"
                Case DBData.SMSLog.TypeOfLog.SMS
                    str = "删除短信发送日志"
            End Select
            Pool.Func.WriteLog(str, "成功.数量:" & IDList.Count.ToString)
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            cmd.Transaction = Nothing
            cmd = Nothing
            trans.Dispose()
            conn.Close()
            conn.Dispose()
            conn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Adds the nine parameters used by the SMSLog insert. Message and Note are read with .Length,
    ''' so neither may be Nothing.
    ''' </summary>
    Private Sub CreateSMSLogPara(ByRef cmd As Data.Common.DbCommand, ByVal En As DBData.SMSLog)
        Dim para As Data.Common.DbParameter
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Phone"
        para.Value = En.Phone
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Memo"
        para.Value = En.Memo
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.Boolean
        para.ParameterName = "@IsSuccess"
        para.Value = En.IsSuccess
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Message"
        ' Message is cut to its first 200 characters; a 250-character message is stored as
        ' characters 1 to 200.
        If En.Message.Length > 200 Then
            para.Value = En.Message.Substring(0, 200)
        Else
            para.Value = En.Message
        End If
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@SendReason"
        para.Value = En.SendReason
        cmd.Parameters.Add(para)

        ' No DbType is set here, so the provider infers it from the string that ToString produces.
        para = cmd.CreateParameter
        para.ParameterName = "@PersonID"
        para.Value = En.PersonID.ToString
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.Int32
        para.ParameterName = "@DepType"
        para.Value = En.DepType
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Note"
        If En.Note.Length > 200 Then
            para.Value = En.Note.Substring(0, 200)
        Else
            para.Value = En.Note
        End If
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.Int32
        para.ParameterName = "@LogType"
        ' The enum is stored as its integer. The page query filters on LogType=1 for Email and 0
        ' for SMS, so those integers decide which page a row appears on.
        para.Value = CInt(En.LogType)
        cmd.Parameters.Add(para)
    End Sub

    ''' <summary>
    ''' When car places are enabled for the logged-on user, appends a condition keeping only rows
    ''' whose Department is a DepartmentCar Did whose name starts with CarPlaceName. For example,
    ''' "North" becomes Like N'North%'. An empty TblName leaves the column unqualified. The default
    ''' TblName qualifies it as DepartmentCar.Department.
    ''' </summary>
    Public Sub PatchCarPlaceFindstr(ByRef Findstr As String, Optional ByVal TblName As String = "DepartmentCar")
        If Para.LogonUser.IsCarPlaceEnabled Then
            If String.IsNullOrEmpty(TblName) Then
                ' Single quotes are doubled inside the N'' literal, so O'Hara is written as
                ' O''Hara.
                Findstr = Findstr & " AND Department IN(select Did From DepartmentCar where Department Like N'" & Replace(Para.LogonUser.CarPlaceName, "'", "''") & "%')"
            Else
                Findstr &= " AND " & TblName & ".Department IN(select Did From DepartmentCar where Department Like N'" & Replace(Para.LogonUser.CarPlaceName, "'", "''") & "%')"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same prefix filter as the car place version, but against DepartmentHouse and HouseName.
    ''' Findstr is unchanged when houses are not enabled.
    ''' </summary>
    Public Sub PatchHouseFindstr(ByRef Findstr As String, ByVal TblName As String)
        If Para.LogonUser.IsHouseEnabled Then
            If String.IsNullOrEmpty(TblName) Then
                Findstr = Findstr & " AND Department IN(select Did From DepartmentHouse where Department Like N'" & Replace(Para.LogonUser.HouseName, "'", "''") & "%')"
            Else
                Findstr = Findstr & " AND " & TblName & ".Department IN(select Did From DepartmentHouse where Department Like N'" & Replace(Para.LogonUser.HouseName, "'", "''") & "%')"
            End If

        End If
    End Sub
    ''' <summary>
    ''' Filters by CompanyName prefix, also against the DepartmentHouse table. Findstr is unchanged
    ''' when companies are not enabled.
    ''' </summary>
    Public Sub PatchCompanyFindstr(ByRef Findstr As String, ByVal TblName As String)
        If Para.LogonUser.IsCompanyEnabled Then
            If String.IsNullOrEmpty(TblName) Then
                Findstr = Findstr & " AND Department IN(select Did From DepartmentHouse where Department Like N'" & Replace(Para.LogonUser.CompanyName, "'", "''") & "%')"
            Else
                Findstr = Findstr & " AND " & TblName & ".Department IN(select Did From DepartmentHouse where Department Like N'" & Replace(Para.LogonUser.CompanyName, "'", "''") & "%')"
            End If

        End If
    End Sub
    ''' <summary>
    ''' Combines the house and company filters on Persons.Department. With both enabled it appends "
    ''' AND (house OR company)". With only houses it appends " AND (house)". With only companies it
    ''' appends " AND company" with no parentheses. With neither, FindStr is unchanged.
    ''' </summary>
    Private Sub PatchPersonAndCar(ByRef FindStr As String)
        Dim str As String = String.Empty
        If Para.LogonUser.IsHouseEnabled Then
            str = " AND (Persons.Department IN(select Did From DepartmentHouse where Department Like N'" & Replace(Para.LogonUser.HouseName, "'", "''") & "%')"
        End If
        If Para.LogonUser.IsCompanyEnabled Then
            If Not String.IsNullOrEmpty(str) Then
                ' This closing parenthesis pairs with the one opened in the house clause.
                str = str & " OR Persons.Department IN(select Did From DepartmentHouse where Department Like N'" & Replace(Para.LogonUser.CompanyName, "'", "''") & "%'))"
            Else
                str = str & " AND Persons.Department IN(select Did From DepartmentHouse where Department Like N'" & Replace(Para.LogonUser.CompanyName, "'", "''") & "%')"
            End If
        Else
            If Not String.IsNullOrEmpty(str) Then
                ' With only the house clause present, this closes its opening parenthesis.
                str &= ")"
            End If
        End If
        If Not String.IsNullOrEmpty(str) Then
            FindStr &= str
        End If
    End Sub

    ''' <summary>
    ''' Returns MAX(UserID)+1 while that stays within Para.MaxUserID, or 1 when Persons is empty.
    ''' Past the limit, it scans upward from LatestUserID for the first unused ID. If the scan finds
    ''' none, it returns 0 when the row count shows free IDs exist, and throws otherwise. Example
    ''' with MaxUserID=100 and MAX=100: 101 is too large, so IDs from LatestUserID to 100 are probed
    ''' one query at a time.
    ''' </summary>
    Public Function GetOneAvailableUserID() As UInteger Implements iDBStore.GetOneAvailableUserID
        Dim f As String = "select MAX(UserID) from Persons"
        Dim i = Pool.DBCommon.ExecuteScalar(f)
        ' MAX returns NULL on an empty table, which arrives here as DBNull.
        If i Is DBNull.Value = False Then
            Dim id As UInteger = CUInt(i.ToString)
            id += 1UI
            If id > Para.MaxUserID Then
                Dim conn = Pool.DBFactory.CreateConnection()
                Dim cmd = conn.CreateCommand
                conn.Open()
                For k As Integer = LatestUserID To Para.MaxUserID
                    cmd.CommandText = "select top 1 UserID from Persons where UserID=" & k.ToString
                    ' ExecuteScalar gives Nothing when no row matches, so k is unused.
                    If cmd.ExecuteScalar Is Nothing Then
                        conn.Close()
                        LatestUserID = CUInt(k)
                        Return k
                    End If
                Next
                cmd.CommandText = "select count(*) from Persons"
                ' Fewer rows than the limit means gaps exist below LatestUserID. Resetting it to 1
                ' lets the next call scan from the start.
                If cmd.ExecuteScalar < Para.MaxUserID Then
                    conn.Close()
                    LatestUserID = 1
                    Return 0
                End If
                conn.Close()
                Throw New Exception("超出用户数范围")
            End If
            Return id
        Else
            Return 1UI
        End If
    End Function

    ''' <summary>
    ''' Writes one sysPara row inside a transaction. The four listed flags use update-or-insert, so
    ''' each keeps a single row. All other flags, TerminalMacAddress included, always insert, so
    ''' several rows per flag can build up. Three flags write a log entry after commit.
    ''' </summary>
    Public Sub AddSysPara(ByVal En As DBData.SysPara) Implements iDBStore.AddSysPara
        Dim conn As Data.Common.DbConnection = Pool.DBFactory.CreateConnection()
        conn.Open()
        Dim trans As Data.Common.DbTransaction = conn.BeginTransaction
        Dim cmd As Data.Common.DbCommand = conn.CreateCommand
        cmd.Transaction = trans
        Try
            Dim para As Data.Common.DbParameter

            para = cmd.CreateParameter
            para.ParameterName = "@Flag"
            para.DbType = DbType.Int32
            para.Value = CInt(En.Flag)
            cmd.Parameters.Add(para)

            para = cmd.CreateParameter
            ' No DbType is set here, so the provider infers it from En.Data.
            para.ParameterName = "@Data"
            para.Value = En.Data
            cmd.Parameters.Add(para)

            Select Case En.Flag
                Case Solledex.Para.SysParaType.TempCardInfo, Solledex.Para.SysParaType.TrialInfo, Solledex.Para.SysParaType.EmailNotify, Solledex.Para.SysParaType.SMSNotify
                    ' A T-SQL IF/ELSE batch: update the existing row if the flag is present,
                    ' otherwise insert one.
                    cmd.CommandText = " if (select count(*) from sysPara where Flag=@Flag) > 0 " & _
                        "begin update sysPara set Data=@Data where Flag=@Flag end " & _
                        "else  begin insert into sysPara(Flag,Data) values(@Flag,@Data) end"
                    cmd.ExecuteNonQuery()
                Case Solledex.Para.SysParaType.TerminalMacAddress
                    cmd.CommandText = "insert into sysPara(Flag,Data) values(@Flag,@Data)"
                    cmd.ExecuteNonQuery()
                Case Else
                    cmd.CommandText = "insert into sysPara(Flag,Data) values(@Flag,@Data)"
                    cmd.ExecuteNonQuery()
            End Select

            trans.Commit()
            cmd.Dispose()
            trans.Dispose()
            conn.Close()
            conn = Nothing
            Select Case En.Flag
                Case Solledex.Para.SysParaType.TempCardInfo
                    Pool.Func.WriteLog("系统参数.读入系统卡", "成功")
                Case Solledex.Para.SysParaType.CardNo
                    Pool.Func.WriteLog("系统参数.读入卡资料", "成功")
                Case Solledex.Para.SysParaType.TerminalMacAddress
                    Pool.Func.WriteLog("系统参数.读入控制器", "成功")
            End Select
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        End Try
    End Sub

    Public Sub AddSysParaCardType(ByVal En As DBData.SysParaCardType) Implements iDBStore.AddSysParaCardType
        Dim conn As Data.Common.DbConnection = Pool.DBFactory.CreateConnection()
        conn.Open()
        Dim cmd As Data.Common.DbCommand = conn.CreateCommand
        Try
            ' This update has no WHERE clause, so every sysPara row gets the same two card type
            ' values.
            cmd.CommandText = "update sysPara set psnCardType=" & En.psnCardType & ",carCardType=" & _
            En.carCardType & ""
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            conn.Close()
            conn = Nothing
            Pool.Func.WriteLog("系统参数.设置卡片类型", "成功")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function LoadSysPara() As DataTable Implements iDBStore.LoadSysPara
        Return Pool.DBCommon.GetDatatable("select * from sysPara order by Flag ASC")
    End Function
    ''' <summary>
    ''' Returns Nothing when no row has this flag. Otherwise Flag comes from the argument and Data
    ''' from the first row. Using disposes the table on both paths.
    ''' </summary>
    Public Function GetOneSysPara(ByVal P As Para.SysParaType) As DBData.SysPara Implements iDBStore.GetOneSysPara
        Dim r As DBData.SysPara = Nothing
        Using Data As DataTable = Pool.DBCommon.GetDatatable("select top 1 *  from sysPara where Flag=" & CInt(P))
            If Data.Rows.Count <= 0 Then
                Return r
            End If
            r = New DBData.SysPara
            With Data.Rows(0)
                r.Flag = P
                r.Data = .Item("Data")
            End With
        End Using
        Return r
    End Function
    Public Sub SetSysParaDefault() Implements iDBStore.SetSysParaDefault
    End Sub

    Public Function GetSysSettingByPara(ByVal P As Para.SysSettingType) As String Implements iDBStore.GetSysSettingByPara
        Dim v = Pool.DBCommon.ExecuteScalar("select top 1 ParaValue from sysSetting where Para=" & CInt(P))
        ' A missing row gives Nothing and so an empty string; a DBNull value also becomes empty
        ' through ToString.
        If Not IsNothing(v) Then
            Return v.ToString
        End If
        Return String.Empty
    End Function
    Public Sub UpdateSysSetting(ByVal P As Para.SysSettingType, ByVal Value As String) Implements iDBStore.UpdateSysSetting
        ' A single batch deletes the setting and then inserts it again, so the table holds one row
        ' per Para afterwards. Quotes are doubled, so it's becomes N'it''s'.
        Dim sql As String = "delete from sysSetting where Para=" & CInt(P) & _
            "" & vbCrLf & " insert into sysSetting(Para,ParaValue) values(" & CInt(P) & _
                        ",N'" & Replace(Value, "'", "''") & "')"
        Pool.DBCommon.ExecuteNonQuery(sql)
        Pool.Func.WriteLog("更新设置(" & P.ToString & ")", Value)
    End Sub
    '把EXCEL导入到临时数据库表中
    Private Sub CreateInputExcelPara(ByRef cmd As Data.Common.DbCommand, ByVal En As DBData.InputData)
        ' Adds 26 string parameters, @A to @Z, copied from the fields of the same names. Only Z is
        ' turned into DBNull when empty; the other columns receive empty strings as they are.
        Dim para As Data.Common.DbParameter

        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@A"
        para.Value = En.A
        cmd.Parameters.Add(para)


        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@B"
        para.Value = En.B
        cmd.Parameters.Add(para)

        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@C"
        para.Value = En.C
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@D"
        para.Value = En.D
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@E"
        para.Value = En.E
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@F"
        para.Value = En.F
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@G"
        para.Value = En.G
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@H"
        para.Value = En.H
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@I"
        para.Value = En.I
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@J"
        para.Value = En.J
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@K"
        para.Value = En.K
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@L"
        para.Value = En.L
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@M"
        para.Value = En.M
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@N"
        para.Value = En.N
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@O"
        para.Value = En.O
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@P"
        para.Value = En.P
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Q"
        para.Value = En.Q
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@R"
        para.Value = En.R
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@S"
        para.Value = En.S
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@T"
        para.Value = En.T
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@U"
        para.Value = En.U
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@V"
        para.Value = En.V
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@W"
        para.Value = En.W
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@X"
        para.Value = En.X
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Y"
        para.Value = En.Y
        cmd.Parameters.Add(para)
        para = cmd.CreateParameter
        para.DbType = DbType.String
        para.ParameterName = "@Z"
        ' An empty or Nothing Z is stored as SQL NULL rather than as an empty string.
        If String.IsNullOrEmpty(En.Z) Then
            para.Value = DBNull.Value
        Else
            para.Value = En.Z
        End If
        cmd.Parameters.Add(para)
    End Sub
    Public Sub AddInputExcel(ByVal En As DBData.InputData) Implements iDBStore.AddInputExcel
        ' Inserts one spreadsheet row into tbInput. The 26 columns map one to one onto the
        ' parameters built by CreateInputExcelPara.
        Dim sql As String = "insert into tbInput(A,B,C,D,E,F,G,H,I,J,K,L,M,N,O,P,Q,R,S,T,U,V,W,X,Y,Z) " & _
        "values (@A,@B,@C,@D,@E,@F,@G,@H,@I,@J,@K,@L,@M,@N,@O,@P,@Q,@R,@S,@T,@U,@V,@W,@X,@Y,@Z)"
        Dim conn As Data.Common.DbConnection = Pool.DBFactory.CreateConnection()
        conn.Open()
        Dim cmd As Data.Common.DbCommand = conn.CreateCommand
        CreateInputExcelPara(cmd, En)
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        conn.Close()
        conn = Nothing
    End Sub

End Class
