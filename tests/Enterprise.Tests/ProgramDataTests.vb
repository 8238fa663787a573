Imports System.Data
Imports Solledex
Imports Solledex.DBData
Imports Pool.Encrypt

''' <summary>
''' Jobs 3, 4, 6, 14, 57, 58 and 81 (specs/solledex.md §1; job 2 is SchemaTests' database check) on
''' the program's database: the start up to the trial gate, then, behind it, the logon, users and
''' roles, fee ratios and the cloud server, through the forms and store methods the program calls.
''' </summary>
<Collection("SqlServer")>
Public Class ProgramDataTests
    Public Sub New()
        Gate.LogOn()
    End Sub

    ' Job 3 (MainForm.vb:40): DBHelp.ini brings back a missing part of the schema at the start.
    <Fact>
    Public Sub Start_DBHelpRestoresTheSchema()
        Pool.DBCommon.ExecuteNonQuery("drop table tbInput")
        DBHelp.ini()
        Assert.Equal(0, CInt(Pool.DBCommon.ExecuteScalar("select count(*) from tbInput")))
    End Sub

    ' Job 4 (Law.ini): on an empty sysPara the first start writes the trial record, but Crypto refuses
    ' the redacted key, so nothing is written and Law.ini's Catch ends the start: the gate stays closed.
    <Fact>
    Public Sub TrialGate_FirstStartCannotWriteTheTrialRecord()
        Assert.Equal(0, CInt(Pool.DBCommon.ExecuteScalar("select count(*) from sysPara")))
        Assert.Throws(Of FormatException)(Sub() TrialCheckControl.WriteAll(0))
        Assert.Equal(0, CInt(Pool.DBCommon.ExecuteScalar("select count(*) from sysPara")))
        Assert.Equal(String.Empty, Pool.Func.GetNodeValue("Application/TagUT"))
    End Sub

    Private Shared Function LogOnWithForm(ByVal Name As String, ByVal Password As String) As DialogResult
        Using F As New frm_Logon
            F.Show()
            F.Controls.Find("txtUserName", True)(0).Text = Name
            F.Controls.Find("txt_Password", True)(0).Text = Password
            CType(F.Controls.Find("BtnLogon", True)(0), Button).PerformClick()
            Return F.DialogResult
        End Using
    End Function

    ' Job 6 (frm_Logon): on an empty user table "system" logs on as the administrator; a user made
    ' through the store logs on with its password and gets its role's terminals; a wrong one fails
    ' frm_Logon's check (the form would show a message box).
    <Fact>
    Public Sub Logon_SystemOnAnEmptyTable_ThenAUserWithTheRightPasswordOnly()
        Try
            Assert.Equal(DialogResult.OK, LogOnWithForm("system", ""))
            Assert.Equal(UserEntity.LogonUserType.Administrator, Para.LogonUser.UserType)
            DBStore.AddRole(New RoleEntity With {.RoleID = 7, .RoleName = "门卫", .IsTerminalEnabled = True, .TerminalList = New List(Of Integer) From {3}})
            DBStore.AddUser(New UserEntity With {.UserName = "zhang", .NickName = "张三", .Password = EncryptString("123"), .RoleID = 7})
            Assert.Equal(DialogResult.OK, LogOnWithForm("zhang", "123"))
            Assert.Equal({"zhang", "zhang", "zhang"}, {Para.LogonUser.UserName, Pool.Func.UserName, Pool.Func.GetNodeValue("Logon/LastLogonUser")})
            Assert.Equal({3}, Para.LogonUser.TerminalList)
            Assert.Equal(UserEntity.LogonUserType.Normal, Para.LogonUser.UserType)
            Assert.False(DBStore.IsUserNamePasswordMatch("zhang", EncryptString("124")))
            Assert.False(DBStore.IsUserNamePasswordMatch("system", EncryptString("")))
        Finally
            DBStore.DeleteUser(New List(Of String) From {"zhang"})
            DBStore.DeleteRole(New List(Of Integer) From {7})
            Gate.LogOn()
        End Try
    End Sub

    ' Jobs 57 and 58 (frm_Users_Add, frm_Roles_Add): a role with its rights and scope and a user of it
    ' added, edited and deleted; the role's users are left without a role, not made administrators.
    <Fact>
    Public Sub UsersAndRoles_AddedEditedDeleted()
        Dim Role As New RoleEntity With {.RoleID = 5, .RoleName = "收费员", .IsHouseEnabled = True, .HouseID = 2}
        Role.AccessionList.Add(New RoleEntity.RoleAccession With {.ModuleID = 302, .Accession = 3})
        DBStore.AddRole(Role)
        DBStore.AddUser(New UserEntity With {.UserName = "li", .NickName = "李四", .Password = EncryptString("1"), .RoleID = 5})
        Assert.True(DBStore.IsExistRoleID(5))
        Assert.Equal("收费员", DBStore.LoadUsers.Select("UserName='li'")(0)("RoleName"))

        Role.RoleName = "出纳"
        Role.AccessionList(0).Accession = 1
        Role.IsHouseEnabled = False
        Role.IsTerminalEnabled = True
        Role.TerminalList.Add(1)
        DBStore.UpdateRole(Role)
        DBStore.UpdateUser(New UserEntity With {.UserName = "li", .NickName = "小李", .Password = EncryptString("2"), .RoleID = 5})
        Dim Stored As RoleEntity = DBStore.Get_RoleEntityByID(5)
        Assert.Equal({False, True}, {Stored.IsHouseEnabled, Stored.IsTerminalEnabled})
        Assert.Equal({1}, Stored.TerminalList)
        Assert.Equal(1, CInt(DBStore.LoadRolesAccessionByRoleID(5).Rows(0)("Accession")))
        Assert.Equal("出纳", DBStore.LoadUserByUserName("li").Note)
        Assert.True(DBStore.IsUserNamePasswordMatch("li", EncryptString("2")))

        DBStore.DeleteRole(New List(Of Integer) From {5})
        Assert.Equal(0, DBStore.LoadRoles(" AND RoleID=5").Rows.Count + DBStore.LoadRolesAccessionByRoleID(5).Rows.Count)
        Assert.Equal(UserEntity.LogonUserType.Normal, DBStore.LoadUserByUserName("li").UserType)
        DBStore.DeleteUser(New List(Of String) From {"li"})
        Assert.False(DBStore.IsExistUserName("li"))
    End Sub

    ' Job 14 (frm_Ratio): each kind of rate added, updated and deleted as the form does; a fixed-car rate
    ' found by its number and through the car place that uses it.
    <Fact>
    Public Sub FeeRatios_EachKindAddedUpdatedDeleted()
        DBStore.AddFeeRatioHouse(New FeeRatio With {.FeeID = 1, .FeeName = "住宅", .FeeValue = 1.5D})
        DBStore.AddFeeRatioCompany(New FeeRatio With {.FeeID = 1, .FeeName = "商铺", .FeeValue = 3D})
        DBStore.AddFeeRatioTempCar(New FeeRatioTempCar With {.FeeID = 1, .FeeName = "首小时", .EndTime = 60, .FeeValue = 5D})
        DBStore.AddFeeRatioCar(New FeeRatioCar With {.FeeID = 1, .FeeName = "月卡", .FeeValue = 600D, .CarType = 1, .CountNumber = 3, .CountUnit = FeeRatioCar.UnitDefine.季度})
        Assert.True(DBStore.IsExistFeeRatioHouse(1) And DBStore.IsExistFeeRatioCompany(1) And DBStore.IsExistFeeRatioTempCar(1) And DBStore.IsExistFeeRatioCar(1))

        DBStore.UpdateFeeRatioHouse(New FeeRatio With {.FeeID = 1, .FeeName = "住宅", .FeeValue = 1.8D, .Note = "住宅 1.8元/㎡"})
        DBStore.UpdateFeeRatioCompany(New FeeRatio With {.FeeID = 1, .FeeName = "商铺", .FeeValue = 3.5D})
        DBStore.UpdateFeeRatioTempCar(New FeeRatioTempCar With {.FeeID = 1, .FeeName = "首小时", .StartTime = 15, .EndTime = 60, .FeeValue = 4D})
        DBStore.UpdateFeeRatioCar(New FeeRatioCar With {.FeeID = 1, .FeeName = "月卡", .FeeValue = 500D, .CarType = 2, .CountNumber = 1, .CountUnit = FeeRatioCar.UnitDefine.年})
        Dim House As DataRow = DBStore.LoadFeeRatioHouse.Rows(0), Company As DataRow = DBStore.LoadFeeRatioCompany.Rows(0)
        Dim TempCar As DataRow = DBStore.LoadFeeRatioTempCar.Rows(0), Car As DataRow = DBStore.LoadFeeRatioCar.Rows(0)
        Assert.Equal({1.8D, 3.5D, 4D, 500D}, {CDec(House("FValue")), CDec(Company("FValue")), CDec(TempCar("FValue")), CDec(Car("FValue"))})
        Assert.Equal({"住宅 1.8元/㎡", "15", "大型车", "1年"}, {House("Note"), TempCar("FStartTime").ToString, Car("FCarTypeString"), Car("FCountString")})

        DBStore.AddCarPlace(New CarPlace With {.PlaceNo = "费率-01", .FeeRatio = 1, .JFDate = Today, .CardExpireDate = Today})
        Assert.Equal(500D, DBStore.GetFeeRatioCarByCarPlaceNo("费率-01").FeeValue)
        Assert.Equal(FeeRatioCar.UnitDefine.年, DBStore.GetFeeRatioCarByCarFid("1").CountUnit)

        DBStore.DeleteFeeRatioHouse(1)
        DBStore.DeleteFeeRatioCompany(1)
        DBStore.DeleteFeeRatioTempCar(1)
        DBStore.DeleteFeeRatioCar(1)
        Assert.False(DBStore.IsExistFeeRatioHouse(1) Or DBStore.IsExistFeeRatioCompany(1) Or DBStore.IsExistFeeRatioTempCar(1) Or DBStore.IsExistFeeRatioCar(1))
        Assert.Null(DBStore.GetFeeRatioCarByCarPlaceNo("费率-01"))
    End Sub

    ''' <summary>stubs/CloudClient as the user "mobile", its output lines queued.</summary>
    Private Shared Function CloudClient(ByVal Port As Integer, ByVal Password As String, ByVal Output As Concurrent.ConcurrentQueue(Of String)) As Process
        Dim Dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        Dim Dll As String = IO.Path.Combine(Dir.Parent.Parent.Parent.Parent.Parent.FullName, "stubs", "CloudClient", "bin", Dir.Parent.Name, "net10.0", "CloudClient.dll")
        Dim P As Process = Process.Start(New ProcessStartInfo("dotnet", """" & Dll & """ mobile " & Password & " 127.0.0.1 " & Port) With
            {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        AddHandler P.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then Output.Enqueue(e.Data)
        P.BeginOutputReadLine()
        Return P
    End Function

    ' Job 81 (MainForm.StartTerminalListen, CloudHelper): stubs/CloudClient logs in with a user's password
    ' (a wrong one is refused), lists the terminals, opens a door on stubs/Terminal and gets its
    ' real-time log pushed, with the door's name from the database.
    <Fact>
    Public Sub CloudServer_ClientLogsInListsTerminalsOpensADoorAndGetsRealtimeLogs()
        DBStore.AddUser(New UserEntity With {.UserName = "mobile", .Password = EncryptString("123")})
        DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 1, .TerminalName = "东门岗"})
        Dim Door As New Door With {.TerminalID = 1, .DoorIndex = 2, .DoorName = "东门"}
        DBStore.AddDoor(Door)
        Dim Port As Integer = StandIn.FreePort
        Dim Output As New Concurrent.ConcurrentQueue(Of String)
        Dim Has As Func(Of String, String, Boolean) = Function(Start, Part) TerminalFixture.WaitFor(Function() Output.Any(Function(L) L.StartsWith(Start) AndAlso L.Contains(Part)))
        WelsarexEventCenter.ini()
        CloudServer.Current.Close()
        CloudServer.Current.Initialize(New CloudHelper)
        CloudServer.Current.Open("127.0.0.1", CUShort(Port))
        Try
            Using T As New TerminalFixture
                Assert.True(TerminalFixture.WaitFor(Function() Solledex.Terminal.GetChannelID(1) <> String.Empty))
                Using Wrong As Process = CloudClient(Port, "124", Output)
                    Assert.True(Wrong.WaitForExit(15000))
                    Assert.Equal(1, Wrong.ExitCode)
                End Using
                Assert.True(Has("<= 01 result 2", ""))
                Using Client As Process = CloudClient(Port, "123", Output)
                    Client.StandardInput.WriteLine("40")
                    Assert.True(Has("<= 40 result 0", "<terminalname>东门岗</terminalname>"))
                    Client.StandardInput.WriteLine("42 doorid=" & Door.DoorID)
                    Assert.True(Has("<= 42 result 0", ""))
                    T.Tell("log 1 2 6 0 12345678")
                    Assert.True(Has("<= 20 result 0", "<doorname>东门</doorname>"))
                    Client.StandardInput.Close()
                    Assert.True(Client.WaitForExit(15000))
                End Using
            End Using
        Finally
            RemoveHandler TaldaLia.Service.CurrentService.OnConnected, AddressOf Solledex.Terminal.Add
            RemoveHandler TaldaLia.Service.CurrentService.OnDisconnected, AddressOf Solledex.Terminal.SetOffLine
            CloudServer.Current.ShutDownAll()
            CloudServer.Current.Close()
            DBStore.DeleteDoor(Door.DoorID)
            DBStore.DeleteTerminal(1)
            DBStore.DeleteUser(New List(Of String) From {"mobile"})
        End Try
    End Sub
End Class
