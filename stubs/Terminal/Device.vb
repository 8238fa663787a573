' Stands in for one door terminal (access controller) of 003_TaldaLia's protocol (specs/libraries.md
' §4.1). Requests arrive as 07 03 len(4) ID(2) cmd payload CHK 04; answers go out as 09 03 len(4) ID(2)
' result cmd MAC(6) payload CHK 04. An answer's payload mirrors what the Set request stored (request
' byte 9 = answer byte 16), the layouts that TaldaLia's GetEntity reads.
Imports System.Net.Sockets
Imports System.Security.Cryptography

Public Class Device
    Public ReadOnly TerminalID As Integer
    Private ReadOnly Mac() As Byte
    Private ReadOnly Model As Byte
    Private ReadOnly Passcode As String
    Private Const Capacity As Integer = 10000, LogCapacity As Integer = 100000

    Private Net As NetworkStream
    Private KeepAliveTimer As Threading.Timer
    Private ReadOnly State As New Object

    ' Users by ID, each the user record with employee ID as RegisterModifyUserData carries it from byte 9.
    Private ReadOnly Users As New SortedDictionary(Of UInt32, Byte())
    ' What Set requests stored, under "<Get command>:<key bytes>".
    Private ReadOnly Data As New SortedDictionary(Of String, Byte())
    ' Set command -> {Get command, length of the key at the start of the payload}
    Private Shared ReadOnly Mirrors As New Dictionary(Of Byte, Byte()) From {
        {&H9, {&HA, 0}}, {&H14, {&H15, 1}}, {&H16, {&H17, 1}}, {&H1A, {&H1B, 0}}, {&H1D, {&H1E, 0}},
        {&H34, {&H35, 0}}, {&H38, {&H39, 4}}, {&H3D, {&H3E, 0}}, {&H4D, {&H4C, 1}}, {&H4E, {&H4E, 2}},
        {&H53, {&H53, 2}}, {&H60, {&H61, 0}}, {&H63, {&H64, 1}}, {&H70, {&H71, 0}}, {&H18, {&H19, 0}}, {&H5E, {&H5D, 0}}}
    ' 28-byte log records and whether the server has fetched them.
    Private ReadOnly Logs As New List(Of KeyValuePair(Of Byte(), Boolean))
    Private NextLogIndex As Integer = 1
    Private ClockOffset As TimeSpan
    Private ReadOnly Security() As Byte = {2, 2, 2, 2, 2, 2, 2, 2}
    ' Card readers: 1 answering, 8 not responding; a pushed BF50 Off (0x1E) or On (0x1D) log sets it.
    Private ReadOnly Readers() As Byte = {1, 1, 1, 1, 1, 1, 1, 1}
    Private Defense, FireDetection As Byte

    Public Sub New(ByVal MacText As String, ByVal TerminalID As Integer, ByVal Model As Byte, ByVal Passcode As String)
        Mac = MacText.Split("-"c, ":"c).Select(Function(S) Convert.ToByte(S, 16)).ToArray
        Me.TerminalID = TerminalID
        Me.Model = Model
        Me.Passcode = Passcode
    End Sub

    Private ReadOnly Property DoorCount As Integer
        Get
            Select Case Model
                Case 16 : Return 4
                Case 0, 1, 2, 10, 11, 12, 13, 15, 34, 35 : Return 2
                Case Else : Return 1
            End Select
        End Get
    End Property

    Private ReadOnly Property Serial As Byte()
        Get
            Return New Byte() {0, 0}.Concat(Mac).ToArray
        End Get
    End Property

    Private Host As String, Port, KeepAliveSeconds As Integer

    Public Sub Start(ByVal Host As String, ByVal Port As Integer, ByVal KeepAliveSeconds As Integer)
        Me.Host = Host : Me.Port = Port : Me.KeepAliveSeconds = KeepAliveSeconds
        Net = New TcpClient(Host, Port).GetStream()
        SendKeepAlive(Nothing)
        KeepAliveTimer = New Threading.Timer(AddressOf SendKeepAlive, Nothing, KeepAliveSeconds * 1000, KeepAliveSeconds * 1000)
        Dim Reader As New Threading.Thread(AddressOf ReadLoop) With {.IsBackground = True}
        Reader.Start()
    End Sub

    ' 80 bytes: [16] model, [17..18] firmware, [19..26] serial, [27..30] users, [31..34] capacity,
    ' [35] defense, [36] fire detection, [37] fire input, [44..51] door sensors, [52..59] security,
    ' [60..67] card readers.
    Private Sub SendKeepAlive(ByVal Unused As Object)
        Dim P(61) As Byte
        SyncLock State
            P(0) = Model
            P(1) = 1
            Serial.CopyTo(P, 3)
            PutUInt(P, 11, Users.Count)
            PutUInt(P, 15, Capacity)
            P(19) = Defense
            P(20) = FireDetection
            For D As Integer = 0 To 7
                P(28 + D) = If(D < DoorCount, 2, 0)
                P(36 + D) = If(D < DoorCount, Security(D), 3)
                P(44 + D) = If(D < DoorCount, Readers(D), 0)
            Next
        End SyncLock
        Try
            Send(&H50, 0, P)
        Catch ex As Exception ' closed; ReadLoop reports it
        End Try
    End Sub

    Private Sub ReadLoop()
        Try
            Do
                Dim F(5) As Byte
                Net.ReadExactly(F, 0, 6)
                If F(0) <> 7 OrElse F(1) <> 3 Then Exit Do
                ReDim Preserve F(GetUInt(F, 2) - 1)
                Net.ReadExactly(F, 6, F.Length - 6)
                SyncLock State
                    Try
                        Answer(F)
                    Catch ex As Exception ' a payload too short for its command
                        Send(F(8), 5, {})
                    End Try
                End SyncLock
            Loop
        Catch ex As Exception
        End Try
        KeepAliveTimer.Dispose()
        Console.WriteLine("closed " & TerminalID)
        ' As a real terminal restarts (e.g. after its parameters were saved), it connects again a
        ' second later, with what it keeps in memory.
        Threading.Thread.Sleep(1000)
        Try
            Start(Host, Port, KeepAliveSeconds)
        Catch ex As Exception ' the listener is gone
        End Try
    End Sub

    Private Sub Answer(ByVal F() As Byte)
        Dim Cmd As Byte = F(8)
        If F(F.Length - 2) <> CheckSum(F) Then Send(Cmd, 4, {}) : Return
        Dim P() As Byte = F.Skip(9).Take(F.Length - 11).ToArray
        Dim Result As Byte = 0
        Dim Reply As New List(Of Byte)
        Dim Found() As Byte = Nothing
        Select Case Cmd
            Case &H50, &H55 ' the server's answer to the keep-alive carries its time
                ClockOffset = New Date(2000 + P(6), P(4), P(5), P(2), P(1), P(0)) - Now
                Return
            Case &H51 ' a real-time log was received
                Console.WriteLine("ack " & TerminalID & " " & GetUInt(P, 0))
                Dim i As Integer = Logs.FindIndex(Function(L) GetUInt(L.Key, 0) = GetUInt(P, 0))
                If i >= 0 Then Logs(i) = New KeyValuePair(Of Byte(), Boolean)(Logs(i).Key, True)
                Return
            Case &H68 ' passcode challenge
                Reply.AddRange(MD5.HashData(Text.Encoding.UTF8.GetBytes(Passcode).Concat(P.Take(4)).ToArray))
            Case &H1
                If Not Users.Remove(GetUInt(P, 0)) Then Result = 3
            Case &H2
                Users.Clear()
            Case &H3
                If Not Users.ContainsKey(GetUInt(P, 0)) Then Result = 1
            Case &H4
                PutUInt(Reply, Users.Count, Capacity - Users.Count, Capacity)
            Case &H5
                If Not Users.Values.Any(Function(U) U.Skip(5).Take(8).SequenceEqual(P.Take(8))) Then Result = 1
            Case &H6
                Reply.AddRange({CByte(Users.Count >> 8), CByte(Users.Count And 255)})
                PutUInt(Reply, Users.Keys.ToArray)
            Case &H7
                ' The 96-byte form has no employee ID and no templates: widen it to the record kept.
                If F.Length = 96 Then P = P.Take(13).Concat(New Byte(9) {}).Concat(P.Skip(13).Take(57)).Concat(New Byte(14) {}).ToArray
                If P(4) = 0 AndAlso Users.ContainsKey(GetUInt(P, 0)) Then Result = 6 Else Users(GetUInt(P, 0)) = P
            Case &H8
                If Users.TryGetValue(GetUInt(P, 0), Found) Then Reply.AddRange(Found) Else Result = 3
            Case &H10
                Dim T As Date = Now + ClockOffset
                Reply.AddRange({CByte(T.Second), CByte(T.Minute), CByte(T.Hour), CByte(T.DayOfWeek), CByte(T.Month), CByte(T.Day), CByte(T.Year - 2000)})
            Case &H13
                Reply.AddRange(Serial)
            Case &H1F ' no finger is ever put on a stand-in
                Result = &H15
            Case &H20, &H24, &H28, &H2C ' add time sets, time zones, groups, holidays
                Dim Size As Integer = {5, 129, 10, 3}((Cmd - &H20) \ 4)
                For i As Integer = 1 To P(0) * Size Step Size
                    Data(Key(Cmd + 3, P(i))) = P.Skip(i).Take(Size).ToArray
                Next
            Case &H21, &H25, &H29, &H2D
                If Not Data.Remove(Key(Cmd + 2, P(0))) Then Result = 1
            Case &H22, &H26, &H2A, &H2E
                For Each K As String In Data.Keys.Where(Function(X) X.StartsWith(Key(Cmd + 1))).ToList
                    Data.Remove(K)
                Next
            Case &H23, &H27, &H2B
                If Data.TryGetValue(Key(Cmd, P(0)), Found) Then Reply.AddRange(Found) Else Result = 1
            Case &H2F, &H4C ' all holidays, all alarm groups
                Dim All As List(Of Byte()) = Data.Where(Function(X) X.Key.StartsWith(Key(Cmd))).Select(Function(X) X.Value).ToList
                If Cmd = &H2F Then Reply.Add(All.Count)
                All.ForEach(AddressOf Reply.AddRange)
            Case &H30, &H90 ' door settings: door, count, entries of 3 (5 for BF) bytes
                Dim Size As Integer = If(Cmd = &H30, 3, 5)
                For i As Integer = 2 To 1 + P(1) * Size Step Size
                    Data(Key(Cmd + 1, P(0), P(i))) = P.Skip(i).Take(Size).ToArray
                Next
            Case &H31, &H91
                Dim All As List(Of Byte()) = Data.Where(Function(X) X.Key.StartsWith(Key(Cmd, P(0)))).Select(Function(X) X.Value).ToList
                Reply.AddRange({P(0), CByte(All.Count)})
                All.ForEach(AddressOf Reply.AddRange)
            Case &H32 ' relay of the doors in the mask: 0 force open, 1 force close, 2 normal
                For D As Integer = 0 To 7
                    If (P(0) >> D And 1) = 1 Then Security(D) = P(1)
                Next
            Case &H33
                Reply.AddRange(Security)
            Case &H36
                Reply.AddRange(Enumerable.Range(0, 8).Select(Function(D) CByte(If(D < DoorCount, 2, 0))))
            Case &H3B, &H4B
                Reply.AddRange(Enumerable.Range(0, 8).Select(Function(D) CByte(If(D < DoorCount, Readers(D), 0))))
            Case &H3C ' 0 fire detection (0 enables), 1 defense (1 on), 2 alarm off
                If P(0) = 0 Then FireDetection = 1 - P(1)
                If P(0) = 1 Then Defense = P(1)
            Case &H3F ' pulse open: the terminal logs it
                For D As Integer = 0 To 7
                    If (P(0) >> D And 1) = 1 Then AddLog(D + 1, &H2F, 0, 0)
                Next
            Case &H40
                PutUInt(Reply, Logs.Count, LogCapacity)
            Case &H41, &H43, &H44, &H46 ' all logs, the not yet fetched ones, the oldest of those
                Dim Sent As List(Of Byte()) = Logs.Where(Function(L) Cmd = &H41 OrElse Not L.Value).Select(Function(L) L.Key).ToList
                If Cmd = &H46 Then Sent = Sent.Take(1).ToList
                Reply.AddRange({CByte(Sent.Count >> 8), CByte(Sent.Count And 255)})
                Sent.ForEach(AddressOf Reply.AddRange)
            Case &H42
                Logs.Clear()
            Case &H45 ' the server saved the download
                For i As Integer = 0 To Logs.Count - 1
                    Logs(i) = New KeyValuePair(Of Byte(), Boolean)(Logs(i).Key, True)
                Next
            Case &H4F, &H54
                Data.Remove(Key(Cmd - 1, P(0), P(1)))
            Case Else
                If Mirrors.ContainsKey(Cmd) Then
                    Data(Key(Mirrors(Cmd)(0), P.Take(Mirrors(Cmd)(1)).ToArray)) = P
                Else
                    Dim Getter As Byte() = Mirrors.Values.FirstOrDefault(Function(M) M(0) = Cmd)
                    If Getter IsNot Nothing Then
                        If Data.TryGetValue(Key(Cmd, P.Take(Getter(1)).ToArray), Found) Then Reply.AddRange(Found) Else Result = If(Cmd = &H17, &H12, 1)
                    End If
                End If
        End Select
        Send(Cmd, Result, Reply.ToArray)
    End Sub

    Private Function AddLog(ByVal Door As Integer, ByVal EventCode As Integer, ByVal UserID As UInt32, ByVal CardNo As Long) As Byte()
        Dim T As Date = Now + ClockOffset
        Dim R As New List(Of Byte)
        PutUInt(R, NextLogIndex)
        NextLogIndex += 1
        R.AddRange({CByte(T.Year - 2000), CByte(T.Month), CByte(T.Day), CByte(T.Hour), CByte(T.Minute), CByte(T.Second)})
        PutUInt(R, UserID)
        R.AddRange({CByte(Door), 1, CByte(If(CardNo > 0, 1, 0)), CByte(EventCode)})
        R.AddRange(BitConverter.GetBytes(CardNo).Reverse)
        R.AddRange({0, 0})
        Logs.Add(New KeyValuePair(Of Byte(), Boolean)(R.ToArray, False))
        Return R.ToArray
    End Function

    ''' <summary>
    ''' Logs an access and pushes it: 0x51 with the count and the record, or 0x52 with the record and
    ''' the JPEG (length, bytes).
    ''' </summary>
    Public Sub Push(ByVal Cmd As Byte, ByVal Door As Integer, ByVal EventCode As Integer, ByVal UserID As UInt32, ByVal CardNo As Long, ByVal Jpeg() As Byte)
        Dim P As New List(Of Byte)
        SyncLock State
            If Cmd = &H51 Then P.AddRange({0, 1})
            If EventCode = &H1D OrElse EventCode = &H1E Then Readers(Door - 1) = If(EventCode = &H1D, 1, 8)
            P.AddRange(AddLog(Door, EventCode, UserID, CardNo))
        End SyncLock
        If Cmd = &H52 Then
            PutUInt(P, Jpeg.Length)
            P.AddRange(Jpeg)
        End If
        Send(Cmd, 0, P.ToArray)
    End Sub

    Private Sub Send(ByVal Cmd As Byte, ByVal Result As Byte, ByVal P() As Byte)
        Dim F(17 + P.Length) As Byte
        F(0) = 9
        F(1) = 3
        PutUInt(F, 2, F.Length)
        F(6) = TerminalID >> 8
        F(7) = TerminalID And 255
        F(8) = Result
        F(9) = Cmd
        Mac.CopyTo(F, 10)
        P.CopyTo(F, 16)
        F(F.Length - 2) = CheckSum(F)
        F(F.Length - 1) = 4
        SyncLock Net
            Net.Write(F, 0, F.Length)
        End SyncLock
    End Sub

    Private Shared Function Key(ByVal Cmd As Integer, ByVal ParamArray K() As Byte) As String
        Return Cmd.ToString("X2") & ":" & BitConverter.ToString(K)
    End Function

    Private Shared Function CheckSum(ByVal F() As Byte) As Byte
        Return F.Take(F.Length - 2).Sum(Function(X) CInt(X)) Mod 256
    End Function

    Private Shared Function GetUInt(ByVal B() As Byte, ByVal i As Integer) As UInt32
        Return (CUInt(B(i)) << 24) Or (CUInt(B(i + 1)) << 16) Or (CUInt(B(i + 2)) << 8) Or B(i + 3)
    End Function

    Private Shared Sub PutUInt(ByVal B() As Byte, ByVal i As Integer, ByVal Value As UInt32)
        BitConverter.GetBytes(Value).Reverse.ToArray.CopyTo(B, i)
    End Sub

    Private Shared Sub PutUInt(ByVal B As List(Of Byte), ByVal ParamArray Values() As UInt32)
        For Each V As UInt32 In Values
            B.AddRange(BitConverter.GetBytes(V).Reverse)
        Next
    End Sub

End Class
