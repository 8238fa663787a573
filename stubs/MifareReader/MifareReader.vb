Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' Stands in for the desktop Mifare card reader and writer behind Pool.MifareCenter. It speaks the
' protocol written at the top of 005_Pool/src/MifareCenter.vb on 127.0.0.1 and keeps its Mifare
' Classic 1K cards in a file, one a line: the card number, then the card's 1024 bytes as hex. The
' card on the reader has a * before its number.
'   MifareReader <file> serve <port>   answer Pool on 127.0.0.1:<port>
'   MifareReader <file> put <number>   put the card on the reader (a new, blank card if not in the file)
'   MifareReader <file> take           take the card off the reader
Module MifareReader
    Private CardFile As String

    Function Main(ByVal Args As String()) As Integer
        If Args.Length < 2 Then
            Console.Error.WriteLine("MifareReader <file> serve <port> | put <number> | take")
            Return 1
        End If
        CardFile = Args(0)
        Select Case Args(1)
            Case "serve" : Serve(CInt(Args(2)))
            Case "put" : Put(UInteger.Parse(Args(2)).ToString)
            Case "take" : Put(Nothing)
        End Select
        Return 0
    End Function

    ' The cards by number; OnReader is the number of the one on the reader, or Nothing.
    Private Function Load(ByRef OnReader As String) As Dictionary(Of String, Byte())
        Dim Cards As New Dictionary(Of String, Byte())
        OnReader = Nothing
        If Not File.Exists(CardFile) Then Return Cards
        For Each Line As String In File.ReadAllLines(CardFile)
            Dim F As String() = Line.Split(" "c)
            If F.Length <> 2 Then Continue For
            Dim No As String = F(0).TrimStart("*"c)
            If F(0).StartsWith("*") Then OnReader = No
            Cards(No) = Convert.FromHexString(F(1))
        Next
        Return Cards
    End Function

    Private Sub Save(ByVal Cards As Dictionary(Of String, Byte()), ByVal OnReader As String)
        File.WriteAllLines(CardFile, Cards.Select(Function(c) If(c.Key = OnReader, "*", "") & c.Key & " " & Convert.ToHexString(c.Value)))
    End Sub

    Private Sub Put(ByVal No As String)
        Dim OnReader As String = Nothing
        Dim Cards As Dictionary(Of String, Byte()) = Load(OnReader)
        If No IsNot Nothing AndAlso Not Cards.ContainsKey(No) Then
            ' A blank card: block 0 holds the number (little-endian) and the XOR of its bytes; each
            ' sector trailer holds key A FFFFFFFFFFFF, the factory access bits and key B.
            Dim B(1023) As Byte
            BitConverter.GetBytes(UInteger.Parse(No)).CopyTo(B, 0)
            B(4) = B(0) Xor B(1) Xor B(2) Xor B(3)
            For S As Integer = 0 To 15
                Convert.FromHexString("FFFFFFFFFFFFFF078069FFFFFFFFFFFF").CopyTo(B, (S * 4 + 3) * 16)
            Next
            Cards(No) = B
        End If
        Save(Cards, No)
    End Sub

    Private Sub Serve(ByVal Port As Integer)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("Mifare card reader on 127.0.0.1:{0}, cards in {1}", Port, CardFile)
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient, Reader As New StreamReader(Client.GetStream), Writer As New StreamWriter(Client.GetStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                Try
                    Dim Line As String = Reader.ReadLine
                    Do While Line IsNot Nothing
                        Writer.WriteLine(Answer(Line.Trim.Split(" "c)))
                        Line = Reader.ReadLine
                    Loop
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Function Answer(ByVal F As String()) As String
        Dim OnReader As String = Nothing
        Dim Cards As Dictionary(Of String, Byte()) = Load(OnReader)
        If OnReader Is Nothing Then Return "ERR 读卡器上没有卡"
        Dim Card As Byte() = Cards(OnReader)
        Select Case F(0)
            Case "UID"
                Return "OK " & OnReader
            Case "READ", "WRITE"
                Dim Block As Integer
                If F.Length < 3 OrElse Not Integer.TryParse(F(1), Block) OrElse Block < 0 OrElse Block > 63 Then Return "ERR 块号无效"
                If Not F(2).Equals(Convert.ToHexString(Card, ((Block \ 4) * 4 + 3) * 16, 6), StringComparison.OrdinalIgnoreCase) Then Return "ERR 扇区密码错误"
                If F(0) = "READ" Then Return "OK " & Convert.ToHexString(Card, Block * 16, 16)
                If Block = 0 Then Return "ERR 0块不能写"
                If F.Length <> 4 OrElse F(3).Length <> 32 OrElse Not F(3).All(AddressOf Uri.IsHexDigit) Then Return "ERR 数据无效"
                Convert.FromHexString(F(3)).CopyTo(Card, Block * 16)
                Save(Cards, OnReader)
                Return "OK"
        End Select
        Return "ERR 未知命令"
    End Function
End Module
