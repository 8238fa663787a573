Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

' Stands in for the SMTP server behind Pool.MailCenter. It takes mail the way an SMTP server does
' (RFC 5321: HELO/EHLO, MAIL, RCPT, DATA, RSET, NOOP, QUIT; no login, no TLS) and stores each
' mail as it came, headers and body, in a file of its folder: mail-0001.eml, mail-0002.eml, ...
'   MailServer <port> <folder>   listen on 127.0.0.1:<port>
Module MailServer
    Sub Main(ByVal Args As String())
        Dim Folder As String = Args(1)
        Directory.CreateDirectory(Folder)
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Listener.Start()
        Console.WriteLine("SMTP server on 127.0.0.1:{0}, mail in {1}", Args(0), Folder)
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient, Reader As New StreamReader(Client.GetStream, Encoding.UTF8), Writer As New StreamWriter(Client.GetStream, New UTF8Encoding(False)) With {.AutoFlush = True, .NewLine = vbCrLf}
                Try
                    Talk(Reader, Writer, Folder)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Talk(ByVal Reader As StreamReader, ByVal Writer As StreamWriter, ByVal Folder As String)
        Dim From As String = Nothing
        Dim Recipients As New List(Of String)
        Writer.WriteLine("220 127.0.0.1 SMTP ready")
        Do
            Dim Line As String = Reader.ReadLine
            If Line Is Nothing Then Return
            Dim Cmd As String = Line.ToUpperInvariant
            If Cmd.StartsWith("HELO ") OrElse Cmd.StartsWith("EHLO ") Then
                Writer.WriteLine("250 127.0.0.1")
            ElseIf Cmd.StartsWith("MAIL FROM:") Then
                From = Line.Substring(10).Trim
                Recipients.Clear()
                Writer.WriteLine("250 OK")
            ElseIf Cmd.StartsWith("RCPT TO:") Then
                If From Is Nothing Then Writer.WriteLine("503 MAIL first") : Continue Do
                Recipients.Add(Line.Substring(8).Trim)
                Writer.WriteLine("250 OK")
            ElseIf Cmd = "DATA" Then
                If Recipients.Count = 0 Then Writer.WriteLine("503 RCPT first") : Continue Do
                Writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                Dim Mail As New StringBuilder
                Line = Reader.ReadLine
                Do Until Line Is Nothing OrElse Line = "."
                    ' A line of the mail that begins with a dot came with a second one (RFC 5321 4.5.2).
                    Mail.Append(If(Line.StartsWith("."), Line.Substring(1), Line)).Append(vbCrLf)
                    Line = Reader.ReadLine
                Loop
                If Line Is Nothing Then Return
                Dim Name As String = Path.Combine(Folder, String.Format("mail-{0:D4}.eml", Directory.GetFiles(Folder, "mail-*.eml").Length + 1))
                File.WriteAllText(Name, Mail.ToString)
                Console.WriteLine("Mail from {0} to {1}: {2}", From, String.Join(", ", Recipients), Name)
                From = Nothing
                Writer.WriteLine("250 OK")
            ElseIf Cmd = "RSET" Then
                From = Nothing
                Writer.WriteLine("250 OK")
            ElseIf Cmd = "NOOP" Then
                Writer.WriteLine("250 OK")
            ElseIf Cmd = "QUIT" Then
                Writer.WriteLine("221 Bye")
                Return
            Else
                Writer.WriteLine("502 Command not implemented")
            End If
        Loop
    End Sub
End Module
