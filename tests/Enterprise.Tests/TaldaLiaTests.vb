Imports System.Net
Imports TaldaLia
Imports TaldaLia.Entity
Imports TaldaLia.Request
Imports TaldaLia.Service

''' <summary>
''' The terminal listener on 127.0.0.1 and stubs/Terminal as two terminals: ID 1 whitelisted, ID 2
''' with an unknown MAC. Keep-alives every second against a 2-second timeout.
''' </summary>
Public Class TerminalFixture
    Implements IDisposable

    Public Const Mac As String = "00-11-22-33-44-55"
    Public ReadOnly Connected As New Concurrent.ConcurrentQueue(Of TerminalEntity)
    Public ReadOnly Output As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly Stub As Process
    Private ReadOnly KeepAliveTimeout As UInt32 = Settings.TimeOutOfKeepAlive

    Public Sub New()
        Dim Free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Dim Port As Integer = CType(Free.LocalEndpoint, IPEndPoint).Port
        Free.Stop()
        Settings.MacAddressList.Add(Mac)
        Settings.TimeOutOfKeepAlive = 2
        AddHandler CurrentService.OnConnected, Sub(En) Connected.Enqueue(En)
        CurrentService.StartListen("127.0.0.1", CUShort(Port))

        Dim Root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(Root.FullName, "Enterprise.sln"))
            Root = Root.Parent
        Loop
        Dim Dll As String = IO.Directory.GetFiles(IO.Path.Combine(Root.FullName, "stubs", "Terminal", "bin"), "Terminal.dll", IO.SearchOption.AllDirectories)(0)
        Dim Info As New ProcessStartInfo("dotnet", """" & Dll & """ 127.0.0.1 " & Port & " 1 " & Mac & ",1,0 00-11-22-33-44-66,2,0") With
            {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Stub = Process.Start(Info)
        AddHandler Stub.OutputDataReceived, Sub(s, e) Output.Enqueue(e.Data)
        Stub.BeginOutputReadLine()
    End Sub

    Public Sub Tell(ByVal Line As String)
        Stub.StandardInput.WriteLine(Line)
        Stub.StandardInput.Flush()
    End Sub

    Public Shared Function WaitFor(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Until As Date = Now.AddSeconds(15)
        Do Until Condition() OrElse Now > Until
            Threading.Thread.Sleep(50)
        Loop
        Return Condition()
    End Function

    Public Function Channel() As String
        WaitFor(Function() Connected.Count > 0)
        Return Connected.First.ChannelID
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tell("quit")
        If Not Stub.WaitForExit(5000) Then Stub.Kill()
        CurrentService.StopListen()
        Settings.MacAddressList.Remove(Mac)
        Settings.TimeOutOfKeepAlive = KeepAliveTimeout
    End Sub
End Class

<Collection("SqlServer")>
Public Class TaldaLiaTests
    Implements IClassFixture(Of TerminalFixture)

    Private ReadOnly T As TerminalFixture

    Public Sub New(ByVal Fixture As TerminalFixture)
        T = Fixture
    End Sub

    Private Function Execute(ByVal Request As IRequest) As ExecuteArgz
        Dim Ea As New ExecuteArgz(T.Channel, Request)
        Dim Reply As ExecuteArgz = New Actor(Ea).SendAndReceive()
        Assert.Equal(Ea.ChannelID, Reply.ChannelID)
        Assert.Equal(Request.CommandType, Reply.CommandType)
        Return Reply
    End Function

    <Fact>
    Public Sub Listener_KeepsWhitelistedTerminalAlive_AndRefusesUnknownMac()
        Dim Channel As String = T.Channel
        Dim En As TerminalEntity = T.Connected.First
        Assert.Equal(1, En.TerminalID)
        Assert.Equal(TerminalFixture.Mac, En.MacAddress)
        Assert.Equal("DORTAVO-S1", En.ModelName)
        Assert.Equal("00-00-" & TerminalFixture.Mac, En.SerialNo)
        Assert.True(TerminalFixture.WaitFor(Function() T.Output.Contains("closed 2")))
        Threading.Thread.Sleep(5000) ' past the 2-second timeout, checked every 3 seconds
        Assert.True(CurrentService.IsAlive(Channel))
        Assert.DoesNotContain(T.Connected, Function(C) C.TerminalID = 2)
    End Sub

    <Fact>
    Public Sub Requests_AreAnswered_AndMatchedWithTheirParsedEntity()
        Dim Open As ExecuteArgz = Execute(New PulseOpenDoorRequest(1, Define.DoorNo.Door01))
        Assert.True(Open.IsCompleted)
        Assert.IsType(Of ExecuteResultEntity)(Open.CallbackEntity)

        Dim User As New RegisterModifyUserDataRequest(1) With {.UserID = 1001, .CardNo = "12345678", .UserName = "张三", .Group01 = 3, .EnabledStatus = True}
        Assert.True(Execute(User).IsCompleted)
        Dim Read As GetUserDataEntity = Execute(New GetUserDataRequest(1, 1001)).CallbackEntity
        Assert.Equal("张三", Read.UserName)
        Assert.Equal("12345678", Read.CardNo)
        Assert.Equal(3, Read.Group01)
        Assert.True(Read.Status)

        Dim SetIP As New ConfigureSystemParameterRequest(1, ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress) With {.Value = "192.168.1.100"}
        Assert.True(Execute(SetIP).IsCompleted)
        Dim Para As GetSystemParameterEntity = Execute(New GetSystemParameterRequest(1, ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress)).CallbackEntity
        Assert.Equal(ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress, Para.DORTAVOParameter)
        Assert.Equal("192.168.1.100", Para.DortavoIPAddress)
    End Sub

    <Fact>
    Public Sub RealtimeLog_RaisesEventWithItsFields_AndIsAcknowledged()
        T.Channel()
        Dim Logs As List(Of IEntity) = Nothing
        Dim Handler As Events.OnRealtimeTransactionEventEventHandler = Sub(Ea) Logs = Ea.EntityList
        AddHandler Events.OnRealtimeTransactionEvent, Handler
        Try
            T.Tell("log 1 2 6 1001 12345678")
            Assert.True(TerminalFixture.WaitFor(Function() Logs IsNot Nothing))
        Finally
            RemoveHandler Events.OnRealtimeTransactionEvent, Handler
        End Try
        Dim Log As DoorLogEntity = Assert.Single(Logs)
        Assert.Equal(1, Log.TerminalID)
        Assert.Equal(Define.DoorNo.Door02, Log.DoorNo)
        Assert.Equal(1001UI, Log.UserID)
        Assert.Equal("12345678", Log.CardNo)
        Assert.Equal("Unauthorized User", Log.EventAlarmCode)
        Assert.True(Math.Abs((Log.EntryDate - Now).TotalSeconds) < 10)
        Assert.True(TerminalFixture.WaitFor(Function() T.Output.Contains("ack 1 " & Log.LogIndex)))
    End Sub

    <Fact>
    Public Sub FailedReply_IsNotCompleted_AndCarriesItsMessage()
        Dim Reply As ExecuteArgz = Execute(New UserDeletionRequest(1, 999))
        Assert.False(Reply.IsCompleted)
        Assert.Equal("Not a registered user", Reply.ErrorMessage)
    End Sub
End Class
