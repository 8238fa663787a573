Imports System.Net
Imports System.Net.Sockets
Imports CloudServer

''' <summary>
''' The framing of the cloud link on CloudServer's own listener (127.0.0.1): a client logs in, then
''' its frames reach the server joined, split or damaged.
''' </summary>
Public Class CloudServerTests
    Private Shared ReadOnly Port As UInt16 = OpenListener()

    Private Shared Function OpenListener() As UInt16
        Dim Free As New TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Dim P As UInt16 = CType(Free.LocalEndpoint, IPEndPoint).Port
        Free.Stop()
        Current.Initialize(New Host)
        Current.Open("127.0.0.1", P)
        Return P
    End Function

    ''' <summary>
    ''' The host side (004's CloudHelper later): the password of every account is 密码, stored the
    ''' way 004 stores it; opening door N answers N; one terminal.
    ''' </summary>
    Private Class Host
        Implements iFunction
        Public Function IsAccountPasswordMatch(Account As String, Password As String, PasswordType As Integer) As Boolean Implements iFunction.IsAccountPasswordMatch
            Return Password = Pool.Encrypt.EncryptString("密码")
        End Function
        Public Function OpenOneDoor(DoorID As Integer) As Integer Implements iFunction.OpenOneDoor
            Return DoorID
        End Function
        Public Function GetTerminalList() As List(Of iEntity) Implements iFunction.GetTerminalList
            Return New List(Of iEntity) From {New Entity.Terminal With {.TerminalID = 5, .TerminalName = "大门"}}
        End Function
        Public Function IsAccountLogIn(Account As String) As Boolean Implements iFunction.IsAccountLogIn
            Return False
        End Function
        Public Function ExecuteTerminalCommand(En As Entity.TerminalDataContainer) As Entity.TerminalDataContainer Implements iFunction.ExecuteTerminalCommand
            Return En
        End Function
        Public Function GetDatabaseInfo() As Entity.DatabaseInfo Implements iFunction.GetDatabaseInfo
            Return New Entity.DatabaseInfo
        End Function
        Public Sub ReloadTerminalInfoFromDatabase() Implements iFunction.ReloadTerminalInfoFromDatabase
        End Sub
        Public Function GetDoorList() As List(Of iEntity) Implements iFunction.GetDoorList
            Return New List(Of iEntity)
        End Function
        Public Sub SetSysPara(iPara As Integer) Implements iFunction.SetSysPara
        End Sub
        Public Function QueryEntryLog(SqlWhere As String) As List(Of iEntity) Implements iFunction.QueryEntryLog
            Return New List(Of iEntity)
        End Function
        Public Function QueryUserFirstInLastOutLog(SqlWhere As String) As List(Of iEntity) Implements iFunction.QueryUserFirstInLastOutLog
            Return New List(Of iEntity)
        End Function
    End Class

    Private Shared Function Frame(ByVal Cmd As Dfn.CommandType, ByVal Body As String) As Byte()
        Dim Doc As New Xml.XmlDocument
        Doc.LoadXml("<lists>" & Body & "</lists>")
        Dim B As Byte() = Func.GenerateBytesByXML(Doc)
        Func.SetCommand(B, Cmd)
        Func.SetCheckSum(B)
        Return B
    End Function

    Private Shared Function ReadFrame(ByVal Sck As Socket) As Byte()
        Dim B As Byte() = New Byte(5) {}
        Dim Got As Integer = 0
        Do While Got < B.Length
            Got += Sck.Receive(B, Got, B.Length - Got, SocketFlags.None)
            If Got = 6 AndAlso B.Length = 6 Then ReDim Preserve B(Func.GetDefinedLength(B) - 1)
        Loop
        Return B
    End Function

    Private Shared Function Login(ByVal Account As String) As Socket
        Dim Sck As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {.ReceiveTimeout = 5000}
        For i As Integer = 1 To 50 ' the listener binds on its own thread
            Try
                Sck.Connect("127.0.0.1", Port)
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Sck.Send(Frame(Dfn.CommandType.Login, "<account>" & Account & "</account><password>密码</password><password_type>0</password_type>"))
        Dim Reply As Byte() = ReadFrame(Sck)
        Assert.Equal("60", Func.GetXMLDocument(Reply).SelectSingleNode("lists/keepalive_interval").InnerText)
        Return Sck
    End Function

    <Fact>
    Public Sub Frames_JoinedInOneSegmentOrSplitAcrossTwo_EachIsAnswered()
        Using Sck As Socket = Login("joined")
            Sck.Send(GetBuffer.GetReturnByte_Success(Dfn.CommandType.KeepAliveCheck).Concat(Frame(Dfn.CommandType.GetTerminalList, "")).ToArray)
            Dim Replies As New Dictionary(Of Dfn.CommandType, Byte())
            For i As Integer = 1 To 2
                Dim R As Byte() = ReadFrame(Sck)
                Replies(Func.GetCommandType(R)) = R
            Next
            Assert.Equal(13, Replies(Dfn.CommandType.KeepAliveCheck).Length)
            Assert.Equal("大门", Func.GetXMLDocument(Replies(Dfn.CommandType.GetTerminalList)).SelectSingleNode("lists/terminal/terminalname").InnerText)

            Dim Door As Byte() = Frame(Dfn.CommandType.OpenOneDoor, "<doorid>7</doorid>")
            Sck.Send(Door.Take(3).ToArray) ' not even the length yet
            Threading.Thread.Sleep(200)
            Sck.Send(Door.Skip(3).ToArray)
            Dim Reply As Byte() = ReadFrame(Sck)
            Assert.Equal({&H42, 7}, {CInt(Reply(9)), CInt(Reply(8))}) ' OpenOneDoor, the host's answer
        End Using
    End Sub

    <Fact>
    Public Sub Frames_BadChecksumIsDropped_StatusFramesAre13BytesWithResultAndChecksum()
        Using Sck As Socket = Login("checksum")
            Dim Bad As Byte() = Frame(Dfn.CommandType.GetTerminalList, "")
            Bad(Bad.Length - 2) = Bad(Bad.Length - 2) Xor CByte(1)
            Sck.Send(Bad)
            Threading.Thread.Sleep(200)
            Sck.Send(Frame(Dfn.CommandType.OpenOneDoor, "<doorid>8</doorid>"))

            Dim Reply As Byte() = ReadFrame(Sck)
            Assert.Equal(13, Reply.Length)
            Assert.Equal(13, Func.GetDefinedLength(Reply))
            Assert.Equal({Func.ACK, Func.STX, &H42, 8, Func.ETX}, {Reply(0), Reply(1), Reply(9), Reply(8), Reply(12)})
            Assert.True(Func.CheckSum(Reply))
            Threading.Thread.Sleep(300)
            Assert.Equal(0, Sck.Available)
        End Using
    End Sub
End Class
