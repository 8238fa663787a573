Imports System.Data
Imports Solledex
Imports Solledex.DBData
Imports Pool.Encrypt

''' <summary>
''' Jobs 3, 4, 6 and 81 (specs/solledex.md §1; job 2 is SchemaTests' database check) on the program's
''' database: the start up to the trial gate, then, behind it, the logon and the cloud server, through
''' the forms and store methods the program calls.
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

    ' Job 81 (MainForm.StartTerminalListen, CloudHelper): stubs/CloudClient logs in with a user's password
    ' (a wrong one is refused), lists the terminals, opens a door on stubs/Terminal and gets its
    ' real-time log pushed, with the door's name from the database.
    <Fact>
    Public Sub CloudServer_ClientLogsInListsTerminalsOpensADoorAndGetsRealtimeLogs()
        DBStore.AddUser(New UserEntity With {.UserName = "mobile", .Password = EncryptString("123")})
        DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 1, .TerminalName = "东门岗"})
        Solledex.Terminal.LoadTerminalFromDB()
        Dim Door As New Door With {.TerminalID = 1, .DoorIndex = 2, .DoorName = "东门"}
        DBStore.AddDoor(Door)
        Dim Port As Integer = StandIn.FreePort
        ' stubs/CloudClient as the user "mobile".
        Dim Client As Func(Of String, StandIn) = Function(Password) New StandIn("CloudClient", 0, "mobile", Password, "127.0.0.1", Port.ToString)
        Dim Has As Func(Of StandIn, String, String, Boolean) = Function(C, Start, Part) WaitUntil(Function() C.Output.Any(Function(L) L.StartsWith(Start) AndAlso L.Contains(Part)))
        CloudServer.Current.Close()
        CloudServer.Current.Initialize(New CloudHelper)
        CloudServer.Current.Open("127.0.0.1", CUShort(Port))
        Try
            Using Online As New OnlineTerminal
                Using Wrong As StandIn = Client("124")
                    Assert.True(Wrong.Proc.WaitForExit(15000))
                    Assert.Equal(1, Wrong.Proc.ExitCode)
                    Assert.True(Has(Wrong, "<= 01 result 2", ""))
                End Using
                Using Right As StandIn = Client("123")
                    Right.Tell("40")
                    Assert.True(Has(Right, "<= 40 result 0", "<terminalname>东门岗</terminalname>"))
                    Right.Tell("42 doorid=" & Door.DoorID)
                    Assert.True(Has(Right, "<= 42 result 0", ""))
                    Online.T.Tell("log 1 2 6 0 12345678")
                    Assert.True(Has(Right, "<= 20 result 0", "<doorname>东门</doorname>"))
                    Right.Proc.StandardInput.Close()
                    Assert.True(Right.Proc.WaitForExit(15000))
                End Using
            End Using
        Finally
            CloudServer.Current.ShutDownAll()
            CloudServer.Current.Close()
            DBStore.DeleteDoor(Door.DoorID)
            DBStore.DeleteTerminal(1)
            DBStore.DeleteUser(New List(Of String) From {"mobile"})
        End Try
    End Sub
End Class
