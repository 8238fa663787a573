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
        Return False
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
        Return Module1.DBStore.IsUserNamePasswordMatch(Account, Password)
    End Function

    ''' <summary>
    ''' 获取所有的门列表信息
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDoorList() As System.Collections.Generic.List(Of CloudServer.iEntity) Implements CloudServer.iFunction.GetDoorList
        Dim Lst As New List(Of CloudServer.iEntity)
        Return Lst
    End Function

    ''' <summary>
    ''' 获取所有的终端机列表信息
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTerminalList() As System.Collections.Generic.List(Of CloudServer.iEntity) Implements CloudServer.iFunction.GetTerminalList
        Dim DtCopy As DataTable = Terminal.Copy
        Dim Lst As New List(Of CloudServer.iEntity)
        For Each Dr As DataRow In DtCopy.Rows
            Dim En As New CloudServer.Entity.Terminal
            With En
                .FWVersion = Dr("FirmwareVersion").ToString.Trim
                .IPAddress = Dr("IPAddress")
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
            Dim Sql As String = "select top 1 TerminalID,DoorIndex from Door where DoorID=" & DoorID
            Dim Dt As DataTable = DBCommon.GetDatatable(Sql)
            If Dt.Rows.Count <= 0 Then Return 8

            Dim TerminalID As Integer = Dt.Rows(0).Item("TerminalID")
            Dim DoorNo As Integer = Dt.Rows(0).Item("DoorIndex")

            Dim ChannelID As String = String.Empty
            If Not Terminal.GetChannelID(ChannelID, TerminalID) Then Return 7
            Dim DoorList As New List(Of TaldaLia.Define.DoorNo)
            DoorList.Add(DoorNo)
            Dim Req As New TaldaLia.Request.PulseOpenDoorRequest(TerminalID, DoorList)
            Dim Ea As New TaldaLia.Service.ExecuteArgz(ChannelID, Req)
            Dim Cmd As New ExecuteOneCommand(Ea)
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
            Dim ChannelID As String = Terminal.GetChannelID(En.TerminalID)

            If String.IsNullOrEmpty(ChannelID) Then
                En.IsExecuteSuccess = False
                En.ErrorMessage = "Terminal not connected"
                Return En
            End If
            En.ChannelID = ChannelID
            Dim Cmd As New ExecuteOneCloudCommand(En)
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
            .ConnectionString = DBFactory.ConnectionString
        End With
        Return En
    End Function

    ''' <summary>
    ''' 重新从数据库中加载终端机的所有信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReloadTerminalInfoFromDatabase() Implements CloudServer.iFunction.ReloadTerminalInfoFromDatabase
        Try
            '先更新当前的终端机
            Terminal.LoadTerminalFromDB()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' 云服务器通知手机客户端需要更新系统参数
    ''' </summary>
    ''' <param name="iPara">系统参数类型</param>
    ''' <remarks></remarks>
    Public Sub SetSysPara(ByVal iPara As Integer) Implements CloudServer.iFunction.SetSysPara
        Dim sysPara As Para.SysParaType = iPara
        Try
            Select Case sysPara
                Case Para.SysParaType.邮件配置
                    MailCenter.UpdateSetting()
                Case Para.SysParaType.短信配置
                    SMSCenter.UpdateSetting()
            End Select
        Catch ex As Exception

        End Try
    End Sub
End Class
