Imports System.Data
Imports Pool

''' <summary>
''' Pool's core without the database: the settings file, the settings record of frm_SMS, password
''' encryption, role rights and input checks.
''' </summary>
Public Class PoolTests
    <Fact>
    Public Sub Settings_WrittenValuesAreInTheFileAndReadBack_MissingNodeReadsEmpty()
        Dim User As String = "管理员" & Now.Ticks ' new each run, so a file left by an earlier run proves nothing
        Func.WriteConfig("PoolTest/Logon/LastLogonUser", User)
        ' The dictionary overload writes each key as a child of PoolTest, so ServerName ends up at
        ' PoolTest/ServerName.
        Func.WriteConfig(New Dictionary(Of String, String) From {{"ServerName", "127.0.0.1"}}, "PoolTest")
        Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"12", "a"}, {"7", "b"}}, "PoolTest/AlarmEvent")
        ' Each call replaces the node's children rather than adding to them. After this second
        ' call only "c" is left, and the earlier entries "a" and "b" are gone.
        Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"3", "c"}}, "PoolTest/AlarmEvent")

        Dim Doc As New Xml.XmlDocument
        ' Config.xml beside the test assembly is loaded directly, with root node Config. This
        ' proves the value reached the file, not just a value held in memory.
        Doc.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config.xml"))
        Assert.Equal(User, Doc.SelectSingleNode("/Config/PoolTest/Logon/LastLogonUser").InnerText)
        Assert.Equal(User, Func.GetNodeValue("PoolTest/Logon/LastLogonUser"))
        Assert.Equal("127.0.0.1", Func.GetNodeValue("PoolTest/ServerName"))
        Assert.Equal(New List(Of String) From {"c"}, Func.GetNodeChildrenValues("PoolTest/AlarmEvent"))
        ' Both missing-node cases give an empty result: "" for a value and an empty list for
        ' children, with no exception.
        Assert.Equal("", Func.GetNodeValue("PoolTest/Missing"))
        Assert.Empty(Func.GetNodeChildrenValues("PoolTest/Missing/List"))
    End Sub

    <Fact>
    Public Sub SmsSettingsRecord_RoundTripsThroughBytes()
        Dim Xml As New XMLFunc(String.Empty)
        Xml.WriteConfig("SMS/COMPort", "3")
        Xml.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"Phone0", "13800000000"}}, "SMS/Trigger1/NumberList")

        ' The setting goes to bytes, back to text, and into a new XMLFunc. The COM port and the
        ' number list must come through unchanged.
        Dim Loaded As New XMLFunc(Tools.GetStringFromBytes(Xml.ToByteArray))
        Assert.Equal("3", Loaded.GetNodeValue("SMS/COMPort"))
        Assert.Equal(New List(Of String) From {"13800000000"}, Loaded.GetNodeChildrenValues("SMS/Trigger1/NumberList"))
        ' Text that is not XML reads as "" for any node instead of throwing.
        Assert.Equal("", New XMLFunc("not xml").GetNodeValue("SMS/COMPort"))
    End Sub

    <Fact>
    Public Sub Encrypt_RoundTripsWithStableCiphertext_InvalidInputGivesEmpty()
        Dim Cipher As String = Encrypt.EncryptString("密码Ab1")
        ' A fixed expected ciphertext means the same input always encrypts to the same string, so
        ' a saved value decrypts the same way later.
        Assert.Equal("CcGcLLwrqRA5hVOZBhBOGQ==", Cipher)
        Assert.Equal("密码Ab1", Encrypt.DeEncryptString(Cipher))
        Assert.Equal("", Encrypt.DeEncryptString(""))
        Assert.Equal("", Encrypt.DeEncryptString("not base64!"))
        ' Cutting 4 characters leaves valid Base64 of 20 characters, but the bytes it decodes to
        ' can't be decrypted. This must also give "", as the empty and non-Base64 inputs do.
        Assert.Equal("", Encrypt.DeEncryptString(Cipher.Substring(4)))
    End Sub

    <Fact>
    Public Sub AppAccession_DecodesEachBit()
        ' The rights are bit flags: 1 Read, 2 WriteDatabase, 4 OperateTerminal, 8 Print, 16
        ' Export. So 9 sets only Read and Print.
        Dim Acc As AppAccession = AppAccession.GetInstance(1 + 8)
        Assert.Equal({True, False, False, True, False}, {Acc.Read, Acc.WriteDatabase, Acc.OperateTerminal, Acc.Print, Acc.Export})
        ' 2 + 4 + 16 = 22 sets exactly the three flags that 9 left clear.
        Acc = AppAccession.GetInstance(2 + 4 + 16)
        Assert.Equal({False, True, True, False, True}, {Acc.Read, Acc.WriteDatabase, Acc.OperateTerminal, Acc.Print, Acc.Export})
        Acc = AppAccession.GetEmptyOne
        Assert.Equal({False, False, False, False, False}, {Acc.Read, Acc.WriteDatabase, Acc.OperateTerminal, Acc.Print, Acc.Export})
    End Sub

    <Fact>
    Public Sub Verify_ChannelNumberRuleRejectsBadInput()
        ' The range is inclusive, so the upper bound "4" passes. Zero, out-of-range, signed, mixed
        ' and decimal text must all fail.
        Assert.True(Verify.IsPureNumberInRangeAndNotEmpty("4", 1, 4))
        For Each Bad As String In {"", "0", "5", "-1", "2a", "1.5"}
            Assert.False(Verify.IsPureNumberInRangeAndNotEmpty(Bad, 1, 4), Bad)
        Next
    End Sub
End Class

''' <summary>
''' Pool's database helpers on the SQL Server stand-in: the operation log and DBCommon.
''' </summary>
<Collection("SqlServer")>
Public Class PoolDatabaseTests
    ''' <summary>
    ''' The SqlServer collection shares this fixture. Its Port is used to point the program back at
    ''' the server after the connection is redirected.
    ''' </summary>
    Private ReadOnly Server As SqlServerFixture

    Public Sub New(ByVal Server As SqlServerFixture)
        Me.Server = Server
    End Sub

    <Fact>
    Public Sub WriteLog_LeavesARowWithOperatorAndTime_AndNeverThrowsWithTheDatabaseDown()
        ' Ticks make Detail unique, so the query matches only this run's row even if earlier runs
        ' left rows behind.
        Dim Detail As String = "日志" & Now.Ticks
        ' WriteLog stamps each row with Func.UserName.
        Func.UserName = "操作员"
        Func.WriteLog("测试", Detail)
        Using Tbl As DataTable = DBCommon.GetDatatable("select UserName,LogDate,Operation from SystemLog where Detail=N'" & Detail & "'")
            Assert.Equal(1, Tbl.Rows.Count)
            Assert.Equal("操作员", Tbl.Rows(0)("UserName"))
            ' The one-minute window on either side allows for the time between the write and the
            ' query.
            Assert.InRange(CDate(Tbl.Rows(0)("LogDate")), Now.AddMinutes(-1), Now.AddMinutes(1))
            Assert.Equal("测试", Tbl.Rows(0)("Operation"))
        End Using
        ' Nothing listens on this free port. WriteLog must return without an exception, since an
        ' exception alone would fail the test.
        SqlServerFixture.PointProgramAt("127.0.0.1," & StandIn.FreePort)
        Try
            Func.WriteLog("测试", Detail)
        Finally
            ' The Finally block restores the real server, so later tests in the collection still
            ' reach the database.
            SqlServerFixture.PointProgramAt("127.0.0.1," & Server.Port)
        End Try
    End Sub

    <Fact>
    Public Sub DBCommon_RoundTripsABatchAScalarAndARowCount()
        ' Both inserts run as one batch, and ExecuteNonQuery returns the total rows affected: 2.
        Assert.Equal(2, DBCommon.ExecuteNonQuery("insert into EventColor(EventCode,ColorCode) values(901,255) insert into EventColor(EventCode,ColorCode) values(902,NULL)"))
        Using Tbl As DataTable = DBCommon.GetDatatable("select EventCode,ColorCode from EventColor where EventCode>900 order by EventCode")
            Assert.Equal({901, 902}, Tbl.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("EventCode"))))
        End Using
        Assert.Equal(255, DBCommon.ExecuteScalar("select ColorCode from EventColor where EventCode=901"))
        ' A NULL column comes back as DBNull.Value, while the next query, which finds no row,
        ' gives Nothing.
        Assert.Equal(DBNull.Value, DBCommon.ExecuteScalar("select ColorCode from EventColor where EventCode=902"))
        Assert.Null(DBCommon.ExecuteScalar("select ColorCode from EventColor where EventCode=903"))
        ' Event codes above 900 keep the test rows apart from other data. The count of 2 confirms
        ' both rows were still there.
        Assert.Equal(2, DBCommon.ExecuteNonQuery("delete from EventColor where EventCode>900"))
    End Sub
End Class

''' <summary>
''' Pool's EventCenter between TaldaLia's listener (with stubs/Terminal) and the program.
''' </summary>
<Collection("SqlServer")>
Public Class EventCenterTests
    Implements IClassFixture(Of TerminalFixture)

    Private ReadOnly T As TerminalFixture

    Public Sub New(ByVal Fixture As TerminalFixture)
        T = Fixture
    End Sub

    ' The person and door come from the database: Persons by UserID, Door by terminal and door index.
    <Fact>
    Public Sub EventCenter_PassesOnARealtimeLogFromATerminal_FilledFromTheDatabase()
        ' The handler is called from the listener's thread, so the queue must be safe across
        ' threads.
        Dim Logs As New Concurrent.ConcurrentQueue(Of TaldaLia.Entity.DoorLogEntity)
        Dim Handler As New EventCenter.OnRealtimeTransactionEventHandler(
            Sub(Ea)
                For Each En As TaldaLia.Entity.DoorLogEntity In Ea.EntityList
                    Logs.Enqueue(En)
                Next
            End Sub)
        ' EventCenter looks up these rows to fill the log: the person by UserID 1002, and the door
        ' by terminal 1 and door index 1.
        DBCommon.ExecuteNonQuery("insert into Persons(UserID,UserName,Department,DepType) values(1002,N'王小明',N'7',2) " &
                                 "insert into Door(DoorID,DoorName,TerminalID,DoorIndex,DoorType) values(1,N'东门',1,1,0)")
        ini.DoIni()
        ' Together with the pause and Assert.Single below, this second call checks that repeating
        ' DoIni does not deliver each log more than once.
        ini.DoIni()
        AddHandler EventCenter.OnRealtimeTransaction, Handler
        Try
            T.Channel()
            T.Tell("log 1 1 6 1002 87654321")
            Assert.True(WaitUntil(Function() Logs.Count > 0))
            ' The 300 ms pause gives any duplicate log time to arrive before the logs are counted.
            Threading.Thread.Sleep(300)
            Dim Log As TaldaLia.Entity.DoorLogEntity = Assert.Single(Logs)
            Assert.Equal(1002UI, Log.UserID)
            Assert.Equal("87654321", Log.CardNo)
            ' DepType and DoorID are turned into strings so all five filled fields fit in one
            ' array comparison.
            Assert.Equal({"王小明", "7", "2", "1", "东门"}, {Log.UserName, Log.Department, CStr(Log.DepType), CStr(Log.DoorID), Log.DoorName})
        Finally
            ' Detaching the handler stops it from collecting logs in later tests. Deleting the
            ' rows lets a rerun insert the same keys again.
            RemoveHandler EventCenter.OnRealtimeTransaction, Handler
            DBCommon.ExecuteNonQuery("delete from Persons where UserID=1002 delete from Door where DoorID=1")
        End Try
    End Sub
End Class
