' Stands in for a cloud or mobile client of CloudServer (001_CloudServer; specs/libraries.md §4.2).
' It logs in with the account and password of its command line (the server encrypts the password
' the way the program stores it), takes every push, sends one command a line of its standard input
' and prints every frame it receives. It keeps its own copy of CloudServer's framing (Func):
' 07 03, length (4 bytes, big-endian), flag (1 = TripleDES body), 0, result, command, XML body,
' checksum (sum mod 256), 04.
'
' Usage: CloudClient account password [host] [port]      (host 127.0.0.1, port 2001)
' Input: "<command in hex> [name=value ...]", e.g. "40", "42 doorid=3", "60 persontype=3 personvalue=张三",
'        "80 terminalid=1 terminalcommand=17 bytesdata=0703...", or "wait <seconds>" to watch pushes.
' Output: "<= <command> result <n> [<lists>...</lists>]" for every reply and push.
' At the end of the input it logs out.
Imports System.Collections.Concurrent
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Xml

Module Program
    Const ACK As Byte = &H7, STX As Byte = &H3, ETX As Byte = &H4
    ReadOnly Key As Byte() = Convert.FromBase64String("LTXpnUSTQ4hg2qMxemB0vvFuc6fkS7x2")
    ReadOnly IV As Byte() = Convert.FromBase64String("IH0QSr2p5H4=")
    ReadOnly Frames As New BlockingCollection(Of Byte())
    Dim Sck As Socket

    Function Main(ByVal Args As String()) As Integer
        If Args.Length < 2 Then
            Console.Error.WriteLine("usage: CloudClient account password [host] [port]")
            Return 2
        End If
        Sck = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Sck.Connect(If(Args.Length > 2, Args(2), "127.0.0.1"), If(Args.Length > 3, CInt(Args(3)), 2001))
        Call New Thread(AddressOf Receive) With {.IsBackground = True}.Start()
        Send(&H1, {"account=" & Args(0), "password=" & Args(1), "password_type=0", "client_os_name=" & Environment.OSVersion.Platform.ToString,
             "client_os_version=" & Environment.OSVersion.VersionString, "client_device_type=0", "mac_address=", "receive_realtimelog=1",
             "receive_realtime_capturedimage=1", "receive_terminalconnection_notification=1", "receive_door_statuschanged_notification=1"})
        Dim Login As Byte() = WaitReply(&H1, 10)
        If Login Is Nothing OrElse Login(8) <> 0 Then Return 1
        Dim Doc As New XmlDocument
        Doc.LoadXml(BodyText(Login))
        Dim Interval As Integer = CInt(Doc.SelectSingleNode("lists/keepalive_interval").InnerText) * 1000
        Dim KeepAlive As New Timer(Sub() Send(&H2, {}), Nothing, Interval, Interval)

        Dim Line As String = Console.ReadLine()
        Do While Line IsNot Nothing
            Dim Parts As String() = Line.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length = 0 Then
            ElseIf Parts(0) = "wait" Then
                Thread.Sleep(CInt(Parts(1)) * 1000)
            Else
                Dim Cmd As Byte = Convert.ToByte(Parts(0), 16)
                Send(Cmd, Parts.Skip(1))
                If Cmd <> &H5 Then WaitReply(Cmd, 120) ' CloudServer answers SetSysPara with nothing
            End If
            Line = Console.ReadLine()
        Loop
        Send(&H3, {})
        WaitReply(&H3, 10)
        Return 0
    End Function

    ''' <summary>
    ''' One frame: the name=value pairs as children of lists, encrypted.
    ''' </summary>
    Sub Send(ByVal Cmd As Byte, ByVal Pairs As IEnumerable(Of String))
        Dim Doc As New XmlDocument
        Dim Root As XmlNode = Doc.AppendChild(Doc.CreateElement("lists"))
        For Each P As String In Pairs
            Dim i As Integer = P.IndexOf("="c)
            Root.AppendChild(Doc.CreateElement(P.Substring(0, i))).InnerText = P.Substring(i + 1)
        Next
        Dim Body As Byte() = Crypt(Encoding.UTF8.GetBytes(Doc.OuterXml), True)
        Dim B As Byte() = New Byte(Body.Length + 11) {}
        B(0) = ACK
        B(1) = STX
        For i As Integer = 0 To 3
            B(2 + i) = CByte((B.Length >> (24 - 8 * i)) And &HFF)
        Next
        B(6) = 1
        B(9) = Cmd
        Body.CopyTo(B, 10)
        B(B.Length - 2) = Sum(B)
        B(B.Length - 1) = ETX
        SyncLock Sck
            Sck.Send(B)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Cuts the stream into frames, prints each and queues it for WaitReply; ends the program when
    ''' the server closes the connection.
    ''' </summary>
    Sub Receive()
        Dim Buf As New List(Of Byte)
        Dim Chunk As Byte() = New Byte(65535) {}
        Try
            Dim N As Integer = Sck.Receive(Chunk)
            Do While N > 0
                Buf.AddRange(Chunk.Take(N))
                Do While Buf.Count >= 6
                    Dim Len As Integer = (CInt(Buf(2)) << 24) Or (CInt(Buf(3)) << 16) Or (CInt(Buf(4)) << 8) Or Buf(5)
                    If Buf(0) <> ACK OrElse Buf(1) <> STX OrElse Len < 12 Then
                        Buf.RemoveAt(0)
                        Continue Do
                    End If
                    If Buf.Count < Len Then Exit Do
                    Dim F As Byte() = Buf.Take(Len).ToArray
                    Buf.RemoveRange(0, Len)
                    If F(Len - 1) = ETX AndAlso F(Len - 2) = Sum(F) Then
                        Console.WriteLine("<= {0:X2} result {1} {2}", F(9), F(8), BodyText(F))
                        Frames.Add(F)
                    Else
                        Console.WriteLine("dropped a frame with a bad checksum or end byte")
                    End If
                Loop
                N = Sck.Receive(Chunk)
            Loop
        Catch ex As SocketException
        End Try
        Console.WriteLine("connection closed")
        Environment.Exit(0)
    End Sub

    Function WaitReply(ByVal Cmd As Byte, ByVal Seconds As Integer) As Byte()
        Dim Until As Date = Now.AddSeconds(Seconds)
        Dim F As Byte() = Nothing
        Do While Frames.TryTake(F, CInt(Math.Max(0, (Until - Now).TotalMilliseconds)))
            If F(9) = Cmd Then Return F
        Loop
        Console.WriteLine("no reply to {0:X2}", Cmd)
        Return Nothing
    End Function

    ''' <summary>
    ''' The XML of a frame, "" for a 13-byte status frame.
    ''' </summary>
    Function BodyText(ByVal F As Byte()) As String
        If F.Length <= 13 Then Return String.Empty
        Dim Body As Byte() = F.Skip(10).Take(F.Length - 12).ToArray
        Return Encoding.UTF8.GetString(If(F(6) = 1, Crypt(Body, False), Body))
    End Function

    Function Crypt(ByVal B As Byte(), ByVal IsEncrypt As Boolean) As Byte()
        Using Des As TripleDES = TripleDES.Create(), Transform As ICryptoTransform = If(IsEncrypt, Des.CreateEncryptor(Key, IV), Des.CreateDecryptor(Key, IV))
            Return Transform.TransformFinalBlock(B, 0, B.Length)
        End Using
    End Function

    Function Sum(ByVal B As Byte()) As Byte
        Dim Total As Integer = 0
        For i As Integer = 0 To B.Length - 3
            Total += B(i)
        Next
        Return CByte(Total Mod 256)
    End Function
End Module
