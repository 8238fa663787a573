' Stands in for Microsoft SQL Server: one client connection, spoken in TDS 7.4 the way System.Data.SqlClient
' speaks it (pre-login without encryption, login, SQL batches, sp_executesql calls, transaction requests,
' attention). What a request asks for is run by the Engine.
Imports System.Net.Sockets
Imports System.Numerics

''' <summary>
''' Reads TDS packets from one client socket, joins them into whole messages and answers each by
''' writing tokens into a memory buffer, which Send then splits into packets of the negotiated size.
''' Login opens the Engine, which later requests use and Run closes when the connection ends.
''' </summary>
Public Class Session
    Private ReadOnly client As TcpClient, io As NetworkStream, folder As String
    Private engine As Engine, loginDb As String, tran As Long, lastTran As Long
    Private packetSize As Integer = 4096
    Private ReadOnly buf As New MemoryStream()
    Private ReadOnly w As New BinaryWriter(buf, Encoding.Unicode)
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}    ' SQL_Latin1_General_CP1_CI_AS

    Public Sub New(client As TcpClient, folder As String)
        Me.client = client : client.NoDelay = True : io = client.GetStream() : Me.folder = folder
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type, status As Byte
                Dim msg = Receive(type, status)
                If msg Is Nothing Then Exit Do
                ' Both reset flags roll back an open transaction here, unlike SQL Server, where
                ' the 0x10 flag resets the connection but leaves its transaction as it is.
                If (status And &H18) <> 0 AndAlso engine IsNot Nothing Then Reset()
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10 : Login(msg)
                    Case &H1, &H3, &HE : Request(type, msg)
                    Case &H6 : Done(&HFD, &H20, 0, 0)          ' attention: nothing runs in between, acknowledge it
                End Select
                Send()
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            engine?.Close()
            client.Close()
        End Try
    End Sub

    ' ---- packets ----
    Private Function Receive(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim msg As New MemoryStream(), head(7) As Byte
        Do
            If Not Fill(head) Then Return Nothing
            type = head(0) : status = If(msg.Length = 0, head(1), status)
            Dim body((head(2) * 256 + head(3)) - 9) As Byte
            If Not Fill(body) Then Return Nothing
            msg.Write(body, 0, body.Length)
            If (head(1) And 1) <> 0 Then Return msg.ToArray()
        Loop
    End Function

    Private Function Fill(b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim r = io.Read(b, n, b.Length - n)
            If r = 0 Then Return False
            n += r
        End While
        Return True
    End Function

    Private Sub Send()
        w.Flush()
        Dim data = buf.ToArray(), pos = 0, id = 1
        buf.SetLength(0)
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos), last = pos + n >= data.Length
            Dim head As Byte() = {4, If(last, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, id And 255, 0}
            io.Write(head.Concat(data.Skip(pos).Take(n)).ToArray())
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    ' ---- pre-login and login ----
    Private Sub PreLogin()
        ' VERSION 11.0, ENCRYPTION not supported, INSTOPT ok, THREADID none, MARS off
        w.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                            11, 0, 0, 0, 0, 0, 2, 0, 0})
    End Sub

    Private Sub Login(m As Byte())
        packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(m, 8)))
        ' The login's password is never read or checked, so any user is accepted once the database
        ' opens, unlike SQL Server, which authenticates the login first.
        Dim user = Text(m, 40)
        loginDb = Text(m, 68)
        If loginDb = "" Then loginDb = "master"
        engine = New Engine(folder)
        If Not engine.Open(loginDb) Then
            ErrorToken(4060, 11, "Cannot open database """ & loginDb & """ requested by the login. The login failed.")
            ErrorToken(18456, 14, "Login failed for user '" & user & "'.")
            Done(&HFD, 2, 0, 0)
            Return
        End If
        EnvChange(1, engine.Database, "master")
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + Collation.Length)) : w.Write(CByte(7))
        w.Write(CByte(Collation.Length)) : w.Write(Collation) : w.Write(CByte(0))
        Const name = "Microsoft SQL Server"
        w.Write(CByte(&HAD)) : w.Write(CUShort(10 + name.Length * 2)) : w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, 4}) : BText(name) : w.Write(New Byte() {11, 0, 0, 0})
        EnvChange(4, packetSize.ToString(), "4096")
        Done(&HFD, 0, 0, 0)
    End Sub

    Private Shared Function Text(m As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2)
    End Function

    ' A pooled connection handed out again: roll back what was left open, back to the login database.
    Private Sub Reset()
        If tran <> 0 Then engine.Rollback() : tran = 0
        If Not engine.Database.Equals(loginDb, StringComparison.OrdinalIgnoreCase) Then engine.Open(loginDb)
    End Sub

    ' ---- requests ----
    Private Sub Request(type As Byte, m As Byte())
        Dim p = BitConverter.ToInt32(m, 0)                      ' skip ALL_HEADERS
        If type = 1 Then
            Execute(Encoding.Unicode.GetString(m, p, m.Length - p), New Dictionary(Of String, Object), False)
        ElseIf type = &HE Then
            Transaction(BitConverter.ToUInt16(m, p))
        Else
            Dim n = BitConverter.ToUInt16(m, p), proc = ""
            p += 2
            If n = &HFFFF Then
                proc = If(BitConverter.ToUInt16(m, p) = 10, "sp_executesql", "#" & BitConverter.ToUInt16(m, p)) : p += 2
            Else
                proc = Encoding.Unicode.GetString(m, p, n * 2) : p += n * 2
            End If
            p += 2                                              ' option flags
            Dim values As New List(Of Object), vars As New Dictionary(Of String, Object)
            While p < m.Length AndAlso m(p) < &H80
                Dim name = Encoding.Unicode.GetString(m, p + 1, m(p) * 2)
                ' Parameter status flags are skipped, so output parameters are never sent back,
                ' unlike SQL Server, which returns their values in RETURNVALUE tokens.
                p += 2 + m(p) * 2                               ' name and status flags
                Dim v = Param(m, p)
                values.Add(v)
                If values.Count > 2 Then vars(name.ToLowerInvariant()) = v
            End While
            ' Only sp_executesql runs here, and any other procedure, by name or by ID, fails with
            ' error 2812, whereas SQL Server runs every procedure that exists, including the other
            ' system procedures reached by ID.
            If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                ErrorToken(2812, 16, "Could not find stored procedure '" & proc & "'.")
                Done(&HFD, 2, 0, 0)
            Else
                Execute(CStr(values(0)), vars, True)
            End If
        End If
    End Sub

    Private Sub Execute(sql As String, vars As Dictionary(Of String, Object), rpc As Boolean)
        Dim db = engine.Database, failure As Exception = Nothing
        Try
            engine.Run(sql, vars)
        Catch ex As Exception
            failure = ex
        End Try
        Dim tok As Byte = If(rpc, &HFF, &HFD)
        For Each o In engine.Out
            Dim r = TryCast(o, Result)
            If r Is Nothing Then Done(tok, &H11, &HC3, CLng(o)) Else Rows(r) : Done(tok, &H11, &HC1, r.Rows.Count)
        Next
        If db <> engine.Database Then EnvChange(1, engine.Database, db)
        If failure IsNot Nothing Then ErrorToken(If(TypeOf failure Is SqlError, CType(failure, SqlError).Number, 50000), 16, failure.Message)
        Dim status = If(failure Is Nothing, 0, 2)
        If rpc Then
            w.Write(CByte(&H79)) : w.Write(status)             ' RETURNSTATUS
            Done(&HFE, status, &HE0, 0)
        Else
            Done(&HFD, status, 0, 0)
        End If
    End Sub

    Private Sub Transaction(request As Integer)
        Try
            ' Only begin, commit and rollback take effect. Other requests, such as save
            ' transaction, get a success DONE with no effect, and the isolation level and
            ' transaction name sent with a begin are ignored, unlike SQL Server.
            Select Case request
                Case 5                                          ' begin
                    engine.Begin() : lastTran += 1 : tran = lastTran
                    EnvBytes(8, BitConverter.GetBytes(tran), {})
                Case 7, 8                                       ' commit, rollback
                    If request = 7 Then engine.Commit() Else engine.Rollback()
                    EnvBytes(If(request = 7, 9, 10), {}, BitConverter.GetBytes(tran))
                    tran = 0
            End Select
            Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            ErrorToken(3902, 16, ex.Message)
            Done(&HFD, 2, 0, 0)
        End Try
    End Sub

    ' Decodes one RPC parameter value (TYPE_INFO then value) into what SQLite stores.
    Private Shared Function Param(m As Byte(), ByRef p As Integer) As Object
        Dim t = m(p), size = 0, scale = 0
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : p += 1   ' INTN BITN FLTN MONEYN DATETIMN GUID
            Case &H6A, &H6C : scale = m(p + 2) : p += 3       ' DECIMALN NUMERICN
            Case &H28                                         ' DATEN
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF           ' var(binary|char) and n(var)char
                Dim max = BitConverter.ToUInt16(m, p)
                p += If(t = &HA5 OrElse t = &HAD, 2, 7)
                Dim data = If(max = &HFFFF, Plp(m, p), Sized(m, p, BitConverter.ToUInt16(m, p), 2, &HFFFF))
                Return Bytes(t, data)
            Case &H22, &H23, &H63                             ' image, text, ntext
                p += If(t = &H22, 4, 9)
                Return Bytes(t, Sized(m, p, BitConverter.ToInt32(m, p), 4, -1))
            Case Else
                Throw New SqlError(8016, "The incoming TDS parameter stream has an unsupported type 0x" & t.ToString("X2") & ".")
        End Select
        size = m(p) : p += 1
        If size = 0 Then Return DBNull.Value
        Dim v As Object, b = m.Skip(p).Take(size).ToArray()
        p += size
        Select Case t
            Case &H26 : v = If(size = 1, CLng(b(0)), If(size = 2, CLng(BitConverter.ToInt16(b, 0)), If(size = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
            Case &H68 : v = CLng(If(b(0) <> 0, 1, 0))
            Case &H6D : v = If(size = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H6E : v = If(size = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
            Case &H6A, &H6C
                v = CDbl(New BigInteger(b.Skip(1).Concat({CByte(0)}).ToArray())) / Math.Pow(10, scale) * If(b(0) = 0, -1, 1)
            Case &H6F
                v = Engine.Canon(If(size = 4, New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)),
                                    New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))))
            Case &H28 : v = Engine.Canon(New DateTime(1, 1, 1).AddDays(b(0) + b(1) * 256 + b(2) * 65536))
            Case Else : v = New Guid(b).ToString()
        End Select
        Return v
    End Function

    Private Shared Function Sized(m As Byte(), ByRef p As Integer, n As Integer, width As Integer, null As Integer) As Byte()
        p += width
        If n = null Then Return Nothing
        p += n
        Return m.Skip(p - n).Take(n).ToArray()
    End Function

    Private Shared Function Plp(m As Byte(), ByRef p As Integer) As Byte()
        Dim total = BitConverter.ToInt64(m, p), r As New MemoryStream()
        p += 8
        If total = -1 Then Return Nothing
        Do
            Dim n = BitConverter.ToInt32(m, p)
            p += 4
            If n = 0 Then Return r.ToArray()
            r.Write(m, p, n) : p += n
        Loop
    End Function

    Private Shared Function Bytes(t As Byte, data As Byte()) As Object
        If data Is Nothing Then Return DBNull.Value
        If t = &HE7 OrElse t = &HEF OrElse t = &H63 Then Return Encoding.Unicode.GetString(data)
        If t = &HA7 OrElse t = &HAF OrElse t = &H23 Then Return Encoding.Latin1.GetString(data)
        Return data
    End Function

    ' ---- tokens ----
    Private Sub Rows(r As Result)
        w.Write(CByte(&H81)) : w.Write(CUShort(r.Names.Length))
        For i = 0 To r.Names.Length - 1
            ' Every column is sent as nullable with user type 0, strings and binaries as max
            ' types, and decimals with length 17, unlike SQL Server, which describes each column
            ' as it is declared.
            w.Write(0) : w.Write(CUShort(1))                  ' user type, nullable
            Dim t = r.Types(i)
            Select Case t
                Case "tinyint" : w.Write(New Byte() {&H26, 1})
                Case "smallint" : w.Write(New Byte() {&H26, 2})
                Case "int" : w.Write(New Byte() {&H26, 4})
                Case "bigint" : w.Write(New Byte() {&H26, 8})
                Case "bit" : w.Write(New Byte() {&H68, 1})
                Case "real" : w.Write(New Byte() {&H6D, 4})
                Case "float" : w.Write(New Byte() {&H6D, 8})
                Case "money" : w.Write(New Byte() {&H6E, 8})
                Case "datetime" : w.Write(New Byte() {&H6F, 8})
                Case "varbinary" : w.Write(New Byte() {&HA5, &HFF, &HFF})
                Case "nvarchar" : w.Write(New Byte() {&HE7, &HFF, &HFF}) : w.Write(Collation)
                Case Else : Dim ps = t.Split("_"c) : w.Write(New Byte() {&H6A, 17, CByte(ps(1)), CByte(ps(2))})
            End Select
            BText(r.Names(i))
        Next
        For Each row In r.Rows
            w.Write(CByte(&HD1))
            For i = 0 To row.Length - 1
                Value(r.Types(i), row(i))
            Next
        Next
    End Sub

    Private Sub Value(t As String, v As Object)
        Dim plp = t = "nvarchar" OrElse t = "varbinary"
        If v Is Nothing OrElse v Is DBNull.Value Then
            If plp Then w.Write(-1L) Else w.Write(CByte(0))
            Return
        End If
        Select Case t
            Case "tinyint" : w.Write(CByte(1)) : w.Write(CByte(v))
            Case "smallint" : w.Write(CByte(2)) : w.Write(CShort(v))
            Case "int" : w.Write(CByte(4)) : w.Write(CInt(v))
            Case "bigint" : w.Write(CByte(8)) : w.Write(CLng(v))
            Case "bit" : w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
            Case "real" : w.Write(CByte(4)) : w.Write(CSng(v))
            Case "float" : w.Write(CByte(8)) : w.Write(CDbl(v))
            Case "money"
                Dim n = CLng(Math.Round(CDec(v) * 10000D))
                w.Write(CByte(8)) : w.Write(CInt(n >> 32)) : w.Write(CUInt(n And &HFFFFFFFFL))
            Case "datetime"
                Dim d = CDate(v), day0 As New DateTime(1900, 1, 1)
                w.Write(CByte(8)) : w.Write(CInt((d.Date - day0).TotalDays))
                w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
            Case "nvarchar", "varbinary"
                Dim b = If(t = "varbinary", CType(v, Byte()), Encoding.Unicode.GetBytes(CStr(v)))
                w.Write(CLng(b.Length))
                If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                w.Write(0)
            Case Else
                Dim scale = CInt(t.Split("_"c)(2)), d = Math.Round(CDec(v), scale, MidpointRounding.AwayFromZero)
                Dim bits = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, scale))))
                w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1)))
                w.Write(bits(0)) : w.Write(bits(1)) : w.Write(bits(2)) : w.Write(0)
        End Select
    End Sub

    Private Sub BText(s As String)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub EnvChange(type As Byte, value As String, old As String)
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + (value.Length + old.Length) * 2)) : w.Write(type)
        BText(value) : BText(old)
    End Sub

    Private Sub EnvBytes(type As Byte, value As Byte(), old As Byte())
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + value.Length + old.Length)) : w.Write(type)
        w.Write(CByte(value.Length)) : w.Write(value) : w.Write(CByte(old.Length)) : w.Write(old)
    End Sub

    Private Sub ErrorToken(number As Integer, severity As Byte, message As String)
        Const server = "SqlServer"
        w.Write(CByte(&HAA)) : w.Write(CUShort(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4))
        w.Write(number) : w.Write(CByte(1)) : w.Write(severity)
        w.Write(CUShort(message.Length)) : w.Write(Encoding.Unicode.GetBytes(message))
        BText(server) : w.Write(CByte(0)) : w.Write(1)
    End Sub

    Private Sub Done(token As Byte, status As Integer, command As Integer, count As Long)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(command)) : w.Write(count)
    End Sub
End Class
