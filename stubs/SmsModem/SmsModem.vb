Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

' Stands in for the GSM modem behind Pool.SMSCenter, on the serial device server that carries its
' COM port over TCP (see the top of 005_Pool/src/SMSCenter.vb). It answers the text-mode AT
' commands with echo off and records each message it is given in a file of its folder,
' sms-0001.txt, sms-0002.txt, ...: the number on the first line, the text after it.
'   SmsModem <port> <folder>   answer on 127.0.0.1:<port>
Module SmsModem
    Private Folder As String

    Sub Main(ByVal Args As String())
        Folder = Args(1)
        Directory.CreateDirectory(Folder)
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Listener.Start()
        Console.WriteLine("SMS modem on 127.0.0.1:{0}, messages in {1}", Args(0), Folder)
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient
                Try
                    Talk(Client.GetStream)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Talk(ByVal S As NetworkStream)
        Dim TextMode As Boolean = False
        Dim Charset As String = "IRA"
        Dim Number As String = Nothing ' set while the text of a message is being typed
        Do
            ' A command ends with CR; the text of a message with Ctrl-Z (send) or ESC (cancel).
            Dim Buf As New List(Of Byte)
            Dim b As Integer = S.ReadByte
            Do Until b < 0 OrElse (Number Is Nothing AndAlso b = 13) OrElse (Number IsNot Nothing AndAlso (b = 26 OrElse b = 27))
                If b <> 10 Then Buf.Add(CByte(b))
                b = S.ReadByte
            Loop
            If b < 0 Then Return
            Dim Line As String = Encoding.UTF8.GetString(Buf.ToArray).Trim
            If Number IsNot Nothing Then
                If b = 26 Then
                    Dim Text As String = Decode(Line, Charset)
                    If Text.Length > If(Charset = "UCS2", 70, 160) Then
                        Reply(S, "+CMS ERROR: 305")
                    Else
                        Dim Ref As Integer = Directory.GetFiles(Folder, "sms-*.txt").Length + 1
                        File.WriteAllText(Path.Combine(Folder, String.Format("sms-{0:D4}.txt", Ref)), Number & vbLf & Text)
                        Console.WriteLine("SMS {0} to {1}: {2}", Ref, Number, Text)
                        Reply(S, "+CMGS: " & Ref, "OK")
                    End If
                Else
                    Reply(S, "OK")
                End If
                Number = Nothing
                Continue Do
            End If
            Dim Cmd As String = Line.ToUpperInvariant
            If Cmd = "" Then
                Continue Do
            ElseIf Cmd = "AT" OrElse Cmd = "ATE0" OrElse Cmd.StartsWith("AT+CSMP=") Then
                Reply(S, "OK")
            ElseIf Cmd = "AT+CMGF=0" OrElse Cmd = "AT+CMGF=1" Then
                TextMode = Cmd.EndsWith("1")
                Reply(S, "OK")
            ElseIf Cmd.StartsWith("AT+CSCS=""") Then
                Charset = Cmd.Substring(8).Trim(""""c)
                Reply(S, "OK")
            ElseIf Cmd.StartsWith("AT+CMGS=""") Then
                If Not TextMode Then
                    Reply(S, "+CMS ERROR: 304")
                Else
                    Number = Decode(Line.Substring(8).Trim(""""c), Charset)
                    S.Write(Encoding.ASCII.GetBytes(vbCrLf & "> "))
                End If
            Else
                Reply(S, "ERROR")
            End If
        Loop
    End Sub

    ' UCS2: four hex digits a UTF-16 unit; any other character set is taken as plain text.
    Private Function Decode(ByVal S As String, ByVal Charset As String) As String
        If Charset <> "UCS2" Then Return S
        Dim Sb As New StringBuilder
        For i As Integer = 0 To S.Length \ 4 - 1
            Sb.Append(ChrW(Convert.ToInt32(S.Substring(i * 4, 4), 16)))
        Next
        Return Sb.ToString
    End Function

    Private Sub Reply(ByVal S As NetworkStream, ByVal ParamArray Lines As String())
        For Each L As String In Lines
            S.Write(Encoding.ASCII.GetBytes(vbCrLf & L & vbCrLf))
        Next
    End Sub
End Module
