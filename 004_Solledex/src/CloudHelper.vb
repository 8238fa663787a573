Imports CloudServer
Imports TaldaLia
Imports Pool
''' <summary>
''' 支持云更新操作
''' </summary>
''' <remarks></remarks>
Public Class CloudHelper
    Implements CloudServer.iFunction

    ''' <summary>
    ''' 用户当前是否已登录
    ''' </summary>
    ''' <param name="Account"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsAccountLogIn(ByVal Account As String) As Boolean Implements CloudServer.iFunction.IsAccountLogIn
        ' Counts as logged in only when some user is logged on and that user's name equals
        ' Account, ignoring case; with nobody logged on the result is False rather than an error.
        Return Not IsNothing(Para.LogonUser) AndAlso String.Equals(Para.LogonUser.UserName, Account, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' 用户账号与密码是否匹配
    ''' </summary>
    ''' <param name="Account"></param>
    ''' <param name="Password"></param>
    ''' <param name="PasswordType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsAccountPasswordMatch(ByVal Account As String, ByVal Password As String, ByVal PasswordType As Integer) As Boolean Implements CloudServer.iFunction.IsAccountPasswordMatch
        ' Only the account and password reach DBStore; PasswordType is not passed on, so every
        ' password type is checked the same way.
        Return Module1.DBStore.IsUserNamePasswordMatch(Account, Password)
    End Function

    ''' <summary>
    ''' 获取所有的门列表信息
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDoorList() As System.Collections.Generic.List(Of CloudServer.iEntity) Implements CloudServer.iFunction.GetDoorList
        ' Builds one Door entity per row of the Door table, in DoorID order, then fills in its
        ' live state from the terminal service.
        Dim Lst As New List(Of CloudServer.iEntity)
        Dim Dt As DataTable = DBCommon.GetDatatable("select DoorID,TerminalID,DoorIndex,DoorName,Note from Door order by DoorID")
        For Each Dr As DataRow In Dt.Rows
            Dim En As New CloudServer.Entity.Door
            With En
                .DoorID = Dr("DoorID")
                .TerminalID = Dr("TerminalID")
                .DoorName = Dr("DoorName").ToString
                .Note = Dr("Note").ToString
                ' The status list is fetched again for every door, using that door's terminal, and
                ' each entry is matched by DoorNo against the row's DoorIndex. If no entry
                ' matches, IsOnline and the two statuses keep their defaults; if several match,
                ' the last one wins. Example: a terminal reporting doors 1 and 2 gives the row
                ' with DoorIndex 2 the status of door 2.
                For Each St As TaldaLia.Entity.DoorStatusEntity In TaldaLia.Service.CurrentService.GetDoorStatusList(.TerminalID)
                    If St.DoorNo = Dr("DoorIndex") Then
                        .IsOnline = (St.Alive = TaldaLia.Entity.DoorStatusEntity.AliveStatus.OnLine)
                        .DoorSensorStatus = St.DoorSensorStatus
                        .DoorSecurityStatus = St.SecurityStatus
                    End If
                Next
            End With
            Lst.Add(En)
        Next
        Return Lst
    End Function

    ''' <summary>
    ''' 获取所有的终端机列表信息
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTerminalList() As System.Collections.Generic.List(Of CloudServer.iEntity) Implements CloudServer.iFunction.GetTerminalList
        ' Works on a copy of the in-memory terminal table, so rows added or changed while the loop
        ' runs do not disturb the enumeration.
        Dim DtCopy As DataTable = Terminal.Copy
        Dim Lst As New List(Of CloudServer.iEntity)
        For Each Dr As DataRow In DtCopy.Rows
            Dim En As New CloudServer.Entity.Terminal
            With En
                .FWVersion = Dr("FirmwareVersion").ToString.Trim
                .IPAddress = Dr("IPAddress")
                ' A terminal counts as online only while it holds a channel ID; an empty one marks
                ' it offline, and the same value is passed on as ChannelID below.
                If String.IsNullOrEmpty(Dr("ChannelID")) Then
                    .IsOnline = False
                Else
                    .IsOnline = True
                End If
                .ModelName = Dr("ModelName")
                .ModelID = Dr("ModelID")
                .Note = Dr("Note")
                .TerminalID = Dr("TerminalID")
                .TerminalName = Dr("Name")
                .MacAddress = Dr("MacAddress")
                .ChannelID = Dr("ChannelID")
                .SerialNo = Dr("SerialNo")
            End With
            Lst.Add(En)
        Next
        Return Lst
    End Function

    ''' <summary>
    ''' 打开一个门
    ''' </summary>
    ''' <param name="DoorID"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 0       执行成功
    ''' 7       终端机不在线
    ''' 8       门不存在
    ''' </remarks>
    Public Function OpenOneDoor(ByVal DoorID As Integer) As Integer Implements CloudServer.iFunction.OpenOneDoor
        Try
            ' The result codes are 8 when the door row is missing, 7 when its terminal has no
            ' channel, 0 when the pulse-open command completes, and 255 when it does not complete
            ' or any exception is raised.
            Dim Sql As String = "select top 1 TerminalID,DoorIndex from Door where DoorID=" & DoorID
            Dim Dt As DataTable = DBCommon.GetDatatable(Sql)
            If Dt.Rows.Count <= 0 Then Return 8

            Dim TerminalID As Integer = Dt.Rows(0).Item("TerminalID")
            Dim DoorNo As Integer = Dt.Rows(0).Item("DoorIndex")

            Dim ChannelID As String = String.Empty
            ' GetChannelID fills ChannelID by reference and returns False when the terminal has no
            ' channel, which is reported as 7.
            If Not Terminal.GetChannelID(ChannelID, TerminalID) Then Return 7
            Dim DoorList As New List(Of TaldaLia.Define.DoorNo)
            DoorList.Add(DoorNo)
            ' The request carries a list of door numbers; here it holds just this door, so one
            ' pulse-open goes to one terminal.
            Dim Req As New TaldaLia.Request.PulseOpenDoorRequest(TerminalID, DoorList)
            Dim Ea As New TaldaLia.Service.ExecuteArgz(ChannelID, Req)
            Dim Cmd As New ExecuteOneCommand(Ea)
            ' SendAndReceive hands back the argument object, and its IsCompleted alone decides
            ' between 0 and 255.
            Ea = Cmd.SendAndReceive
            If Ea.IsCompleted Then Return 0
            Return 255
        Catch ex As Exception
            Pool.Func.WriteLog("Server.OpenOneDoor", ex.Message)
            Return 255
        End Try
    End Function

    ''' <summary>
    ''' 重新执行命令，但是不要再返回给上一级了，或者某些状态要切换
    ''' </summary>
    ''' <param name="En"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteTerminalCommand(ByVal En As CloudServer.Entity.TerminalDataContainer) As CloudServer.Entity.TerminalDataContainer Implements CloudServer.iFunction.ExecuteTerminalCommand
        Try
            ' The container goes back to the caller in every case: failures are written into
            ' IsExecuteSuccess and ErrorMessage instead of being thrown.
            Dim ChannelID As String = Terminal.GetChannelID(En.TerminalID)

            If String.IsNullOrEmpty(ChannelID) Then
                En.IsExecuteSuccess = False
                En.ErrorMessage = "Terminal not connected"
                Return En
            End If
            ' The channel is stored on the container because ExecuteOneCloudCommand is built from
            ' the container alone.
            En.ChannelID = ChannelID
            Dim Cmd As New ExecuteOneCloudCommand(En)
            ' The container returned by the command replaces En, so the caller gets whatever
            ' result fields the command set.
            En = Cmd.SendAndReceive
        Catch ex As Exception
            En.IsExecuteSuccess = False
            En.ErrorMessage = ex.Message
        End Try
        Return En
    End Function

    ''' <summary>
    ''' 读取服务端软件中数据库设置
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDatabaseInfo() As CloudServer.Entity.DatabaseInfo Implements CloudServer.iFunction.GetDatabaseInfo
        Dim En As New CloudServer.Entity.DatabaseInfo
        With En
            ' Only the connection string is filled; anything else DatabaseInfo holds is left at
            ' its defaults.
            .ConnectionString = DBFactory.ConnectionString
        End With
        Return En
    End Function

    ''' <summary>
    ''' 重新从数据库中加载终端机的所有信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReloadTerminalInfoFromDatabase() Implements CloudServer.iFunction.ReloadTerminalInfoFromDatabase
        ' A failure is logged and not thrown, so the caller gets no sign of whether the reload
        ' worked.
        Try
            '先更新当前的终端机
            Terminal.LoadTerminalFromDB()
        Catch ex As Exception
            Pool.Func.WriteLog("Server.ReloadTerminalInfoFromDatabase", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' 云服务器通知手机客户端需要更新系统参数
    ''' </summary>
    ''' <param name="iPara">系统参数类型</param>
    ''' <remarks></remarks>
    Public Sub SetSysPara(ByVal iPara As Integer) Implements CloudServer.iFunction.SetSysPara
        ' The integer is converted straight to SysParaType. Only the email and SMS values reload
        ' settings; any other value, including one outside the enum, does nothing.
        Dim sysPara As Para.SysParaType = iPara
        Try
            Select Case sysPara
                Case Para.SysParaType.EmailNotify
                    MailCenter.UpdateSetting()
                Case Para.SysParaType.SMSNotify
                    SMSCenter.UpdateSetting()
            End Select
        Catch ex As Exception
            Pool.Func.WriteLog("Server.SetSysPara", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 查询进出记录
    ''' </summary>
    ''' <param name="SqlWhere">云端生成的条件(" AND ...")</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function QueryEntryLog(ByVal SqlWhere As String) As List(Of CloudServer.iEntity) Implements CloudServer.iFunction.QueryEntryLog
        Dim Lst As New List(Of CloudServer.iEntity)
        ' Each row becomes one TerminalLog, in the table's order, oldest first.
        For Each Dr As DataRow In GetDoorLogTable(SqlWhere).Rows
            Dim En As New CloudServer.Entity.TerminalLog
            With En
                .LogID = Dr("LogIndex")
                .DateTime = Dr("DateTime")
                .UserID = Dr("UserID").ToString
                .UserName = Dr("UserName").ToString
                .EmployeeID = Dr("EmployeeID").ToString
                .CardNo = Dr("CardNo").ToString
                .Department = Dr("Department").ToString
                .TerminalID = Dr("TerminalID")
                .DoorNo = Dr("DoorNo")
                ' DoorID comes from a left join on terminal and door number. A log for a door that
                ' is not in the Door table therefore has a null DoorID, and that null is skipped
                ' so the default stays.
                If Not IsDBNull(Dr("DoorID")) Then .DoorID = Dr("DoorID")
                .DoorName = Dr("DoorName").ToString
                .InOutIndication = Dr("InOutIndication").ToString
                .EventDescription = Dr("EventAlarmCode").ToString
                .Verification = Dr("VerificationSource").ToString
                ' FKeyID is stored as a number and turned into its display text here; the other
                ' descriptive columns are copied as stored.
                .FunctionKey = TaldaLia.Define.GetFunctionKeyString(CInt(Dr("FKeyID")))
                .EventID = Dr("EventID")
            End With
            Lst.Add(En)
        Next
        Return Lst
    End Function

    ''' <summary>
    ''' 查询每人每天的首次进入与最后离开
    ''' </summary>
    ''' <param name="SqlWhere">云端生成的条件(" AND ...")</param>
    ''' <returns></returns>
    ''' <remarks>进出方向按 Pool.PubDefine.InDirectionList / OutDirectionList 判断</remarks>
    Public Function QueryUserFirstInLastOutLog(ByVal SqlWhere As String) As List(Of CloudServer.iEntity) Implements CloudServer.iFunction.QueryUserFirstInLastOutLog
        ' Groups logs per user per calendar day. The key joins UserID, an underscore and the
        ' yyyyMMdd day, so user 5 gets one entry for each day that has qualifying logs.
        Dim Days As New Dictionary(Of String, CloudServer.Entity.UserFirstInLastOutLog)
        For Each Dr As DataRow In GetDoorLogTable(SqlWhere).Rows
            Dim IsIn As Boolean = PubDefine.InDirectionList.Contains(CInt(Dr("InOutID")))
            ' Rows whose InOutID is in neither direction list are dropped, so they neither create
            ' a day entry nor change its times.
            If Not IsIn AndAlso Not PubDefine.OutDirectionList.Contains(CInt(Dr("InOutID"))) Then Continue For
            Dim LogTime As Date = Dr("DateTime")
            Dim Key As String = Dr("UserID").ToString & "_" & LogTime.ToString("yyyyMMdd")
            Dim En As CloudServer.Entity.UserFirstInLastOutLog = Nothing
            If Not Days.TryGetValue(Key, En) Then
                En = New CloudServer.Entity.UserFirstInLastOutLog
                With En
                    .Datetime = LogTime.Date
                    .UserID = Dr("UserID").ToString
                    .UserName = Dr("UserName").ToString
                    .EmployeeID = Dr("EmployeeID").ToString
                    .CardNo = Dr("CardNo").ToString
                    .Department = Dr("Department").ToString
                End With
                Days.Add(Key, En)
            End If
            ' Rows arrive oldest first, so the first in seen is kept and every later out
            ' overwrites the previous one. Example: in at 08:00, out at 12:00, in at 13:00 and out
            ' at 18:00 give first in 08:00 and last out 18:00. A day with only ins leaves the out
            ' time unset.
            If IsIn Then
                If En.FirstInTime = Nothing Then
                    En.FirstInTime = LogTime
                    En.FirstInDoor = Dr("DoorName").ToString
                End If
            Else
                En.LastOutTime = LogTime
                En.LastOutDoor = Dr("DoorName").ToString
            End If
        Next
        Return New List(Of CloudServer.iEntity)(Days.Values)
    End Function

    ''' <summary>
    ''' The door logs that match SqlWhere, oldest first, with the person and the door. The cloud's
    ''' conditions name the people "Person" (EmployeeID, Name, Department): here each non-empty
    ''' EmployeeID that a person's logs carry, with that person's name and department.
    ''' </summary>
    Private Function GetDoorLogTable(ByVal SqlWhere As String) As DataTable
        ' The Person CTE is there only for SqlWhere to refer to; the main query never reads it.
        ' SqlWhere follows WHERE 1=1, so it must be empty or start with AND. All joins in the main
        ' query are left joins, so a log with an unknown user, department or door still comes
        ' back, with nulls. Ordering by time and then ID puts logs with the same time in ID order,
        ' which the first-in/last-out grouping relies on.
        Dim Sql As String = "WITH Person AS (SELECT DISTINCT DoorLog.EmployeeID,Persons.UserName AS Name,DepartmentHouse.Department FROM DoorLog " & _
            "INNER JOIN Persons ON DoorLog.UserID=Persons.UserID LEFT JOIN DepartmentHouse ON DepartmentHouse.Did=Persons.Department WHERE DoorLog.EmployeeID<>'') " & _
            "SELECT DoorLog.LogIndex,DoorLog.[DateTime],DoorLog.UserID,Persons.UserName,DoorLog.EmployeeID,DoorLog.CardNo,DepartmentHouse.Department,DoorLog.TerminalID,DoorLog.DoorNo," & _
            "Door.DoorID,Door.DoorName,DoorLog.InOutID,DoorLog.InOutIndication,DoorLog.VerificationSource,DoorLog.EventAlarmCode,DoorLog.EventID,DoorLog.FKeyID " & _
            "FROM DoorLog LEFT JOIN Persons ON DoorLog.UserID=Persons.UserID LEFT JOIN DepartmentHouse ON DepartmentHouse.Did=Persons.Department " & _
            "LEFT JOIN Door ON Door.TerminalID=DoorLog.TerminalID AND Door.DoorIndex=DoorLog.DoorNo WHERE 1=1 " & SqlWhere & " ORDER BY DoorLog.[DateTime],DoorLog.ID"
        Return DBCommon.GetDatatable(Sql)
    End Function
End Class
