Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' Stands in for the second-generation ID-card reader behind Pool.IDCard. It speaks the protocol
' written at the top of 005_Pool/src/IDCard.vb on 127.0.0.1 and reads the card that is put in its
' folder: card.txt with five lines (name, sex, nation, ID number, address) and, if there is one,
' the picture photo.jpg, photo.png or photo.bmp. No card.txt: no card on the reader.
'   IDCardReader <port> <folder>
Module IDCardReader
    Sub Main(ByVal Args As String())
        Dim Folder As String = Args(1)
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Listener.Start()
        Console.WriteLine("ID-card reader on 127.0.0.1:{0}, card in {1}", Args(0), Folder)
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient, Reader As New StreamReader(Client.GetStream), Writer As New StreamWriter(Client.GetStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                Try
                    Dim Line As String = Reader.ReadLine
                    Do While Line IsNot Nothing
                        Writer.WriteLine(If(Line.Trim = "READ", ReadCard(Folder), "ERR 未知命令"))
                        Line = Reader.ReadLine
                    Loop
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Function ReadCard(ByVal Folder As String) As String
        Dim CardFile As String = Path.Combine(Folder, "card.txt")
        If Not File.Exists(CardFile) Then Return "ERR 请放身份证"
        Dim Fields As String() = File.ReadAllLines(CardFile).Select(Function(l) l.Trim).ToArray
        If Fields.Length < 5 OrElse Fields.Take(5).Any(Function(f) f = "" OrElse f.Contains(vbTab)) Then Return "ERR 读卡失败"
        Dim Photo As String = {"photo.jpg", "photo.png", "photo.bmp"}.Select(Function(n) Path.Combine(Folder, n)).FirstOrDefault(AddressOf File.Exists)
        Return "OK" & vbTab & String.Join(vbTab, Fields.Take(5)) & vbTab & If(Photo Is Nothing, "", Convert.ToBase64String(File.ReadAllBytes(Photo)))
    End Function
End Module
