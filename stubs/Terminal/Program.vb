' Stands in for the door terminals (access controllers) that connect to the program's terminal
' listener (003_TaldaLia, specs/libraries.md §4.1). Each terminal connects, sends keep-alives, answers
' the server's requests from its own memory and pushes real-time logs and camera images when told.
'
'   Terminal <host> <port> <keep-alive seconds> <MAC>,<terminal ID>,<model code>[,<passcode>] ...
'
' Standard input, one command a line:
'   log <terminal ID> <door> <event code> <user ID> <card no>              real-time log (0x51)
'   capture <terminal ID> <door> <event code> <user ID> <card no> <jpeg>   camera image (0x52)
'   quit (or the end of input)
' Standard output: "ack <terminal ID> <log index>" for each acknowledged real-time log, "closed
' <terminal ID>" when the server closes a terminal's connection; that terminal connects again a
' second later.
Module Program

    Sub Main(ByVal args As String())
        Dim Devices As New Dictionary(Of Integer, Device)
        For Each Spec As String In args.Skip(3)
            Dim P() As String = Spec.Split(","c)
            Dim D As New Device(P(0), CInt(P(1)), CByte(P(2)), If(P.Length > 3, P(3), ""))
            Devices(D.TerminalID) = D
            D.Start(args(0), CInt(args(1)), CInt(args(2)))
        Next
        Do
            Dim Line As String = Console.ReadLine()
            If Line Is Nothing OrElse Line = "quit" Then Exit Do
            Dim W() As String = Line.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
            Try
                Select Case W(0)
                    Case "log"
                        Devices(CInt(W(1))).Push(&H51, CInt(W(2)), CInt(W(3)), CUInt(W(4)), CLng(W(5)), Nothing)
                    Case "capture"
                        Devices(CInt(W(1))).Push(&H52, CInt(W(2)), CInt(W(3)), CUInt(W(4)), CLng(W(5)), IO.File.ReadAllBytes(W(6)))
                End Select
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

End Module
