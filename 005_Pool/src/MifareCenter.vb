Imports System.Globalization

' The desktop Mifare card reader and writer (Mifare Classic 1K cards). It is reached over TCP at
' the settings file's Devices/MifareReader ("host:port"), one connection a call. The vendor's
' protocol is not in the tree, so this one is chosen: one ASCII command a line, one reply a line.
'   UID                       -> OK <card number, decimal UInt32>  | ERR <text>
'   READ <block> <key>        -> OK <the block's 16 bytes as hex> | ERR <text>
'   WRITE <block> <key> <hex> -> OK                               | ERR <text>
' A card has 64 blocks of 16 bytes in sectors of 4. The last block of a sector (its trailer) holds
' the sector's key A in its first 6 bytes, FFFFFFFFFFFF on a new card; <key> is that key as 12 hex
' digits. The reader answers ERR when no card is on it, when the key is not the sector's, and to
' a write of block 0 (the maker's block).
' Card layouts, chosen here too:
' - Temporary car card: block 0 of sector SectorOfTempCar, under key PasswordOfTempCar (Law.ini
'   sets both from the TempCardInfo record): bytes 0-13 the in-time as yyyyMMddHHmmss, byte 14
'   the state, 1 = in, 2 = paid.
' - Lift card: the data blocks (not the trailers) of sectors 1 to 4 under key FFFFFFFFFFFF, in
'   order: UserID (4 bytes, little-endian), CardNo (10), CheckExpire (1), CardState (1),
'   CardExpireFrom and CardExpireDate (8 each, yyyyMMdd), PersonalPassword (16), FloorData (128).
'   Text is UTF-8 padded with zero bytes.
Public Class MifareCenter
    Private Shared TempCarKey As String = "FFFFFFFFFFFF"
    Private Shared TempCarSector As Integer = 1
    Private Const FloorKey As String = "FFFFFFFFFFFF"
    Private Const FloorSector As Integer = 1
    Private Const StateIn As Byte = 1
    Private Const StatePaid As Byte = 2
    Private Const TimeFormat As String = "yyyyMMddHHmmss"
    Private Const DateFormat As String = "yyyyMMdd"

    Public Shared Sub SetPasswordOfTempCar(ByVal Psw As String)
        TempCarKey = Psw
    End Sub

    Public Shared Sub SetSectorOfTempCar(ByVal Sector As Integer)
        TempCarSector = Sector
    End Sub

    ''' <summary>
    ''' The manual-entry dialog passes Flag True and the other callers False; nothing tells what it
    ''' changes, so it changes nothing.
    ''' </summary>
    Public Shared Function ReadCardNo(ByRef CardNo As String, ByRef Msg As String, Optional ByVal Flag As Boolean = False) As Boolean
        Try
            Using Link As New DeviceLink("Devices/MifareReader", "读卡器")
                CardNo = GetCardNo(Link)
            End Using
            Return True
        Catch ex As Exception
            Msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Issues the card on the reader: the in-time is now.
    ''' </summary>
    Public Shared Function SetTempCarIn(ByRef Msg As String) As Boolean
        Try
            Using Link As New DeviceLink("Devices/MifareReader", "读卡器")
                GetCardNo(Link)
                Dim B(15) As Byte
                Text.Encoding.ASCII.GetBytes(Now.ToString(TimeFormat, CultureInfo.InvariantCulture)).CopyTo(B, 0)
                B(14) = StateIn
                WriteBlock(Link, TempCarSector * 4, TempCarKey, B)
            End Using
            Return True
        Catch ex As Exception
            Msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The card on the reader, if it is an issued temporary card that has not been paid.
    ''' </summary>
    Public Shared Function ReadTempCarOut(ByRef En As Mifare.TempCar, ByRef Msg As String) As Boolean
        Try
            Using Link As New DeviceLink("Devices/MifareReader", "读卡器")
                Dim No As String = GetCardNo(Link)
                Dim B As Byte() = ReadBlock(Link, TempCarSector * 4, TempCarKey)
                If B(14) = StatePaid Then Throw New Exception("此卡已缴费")
                If B(14) <> StateIn Then Throw New Exception("此卡没有入场记录")
                En = New Mifare.TempCar With {.CardNo = No, .InTime = Date.ParseExact(Text.Encoding.ASCII.GetString(B, 0, 14), TimeFormat, CultureInfo.InvariantCulture)}
            End Using
            Return True
        Catch ex As Exception
            Msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks En's card paid; it must be the card on the reader.
    ''' </summary>
    Public Shared Function WriteBackTempCarOut(ByVal En As Mifare.TempCar, ByRef Msg As String) As Boolean
        Try
            Using Link As New DeviceLink("Devices/MifareReader", "读卡器")
                If GetCardNo(Link) <> En.CardNo Then Throw New Exception("读卡器上不是卡号为" & En.CardNo & "的卡")
                Dim B As Byte() = ReadBlock(Link, TempCarSector * 4, TempCarKey)
                B(14) = StatePaid
                WriteBlock(Link, TempCarSector * 4, TempCarKey, B)
            End Using
            Return True
        Catch ex As Exception
            Msg = ex.Message
            Return False
        End Try
    End Function

    Public Shared Function Write_Floor(ByVal En As Mifare.FloorAccession, ByRef Msg As String) As Boolean
        Try
            Dim Data(175) As Byte
            BitConverter.GetBytes(En.UserID).CopyTo(Data, 0)
            PutText(Data, 4, 10, En.CardNo)
            Data(14) = If(En.CheckExpire, CByte(1), CByte(0))
            Data(15) = CByte(En.CardState)
            PutText(Data, 16, 8, En.CardExpireFrom.ToString(DateFormat, CultureInfo.InvariantCulture))
            PutText(Data, 24, 8, En.CardExpireDate.ToString(DateFormat, CultureInfo.InvariantCulture))
            PutText(Data, 32, 16, En.PersonalPassword)
            Array.Copy(En.FloorData, 0, Data, 48, Math.Min(128, En.FloorData.Length))
            Using Link As New DeviceLink("Devices/MifareReader", "读卡器")
                GetCardNo(Link)
                For i As Integer = 0 To Data.Length \ 16 - 1
                    Dim B(15) As Byte
                    Array.Copy(Data, i * 16, B, 0, 16)
                    WriteBlock(Link, FloorBlock(i), FloorKey, B)
                Next
            End Using
            Return True
        Catch ex As Exception
            Msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills En from the lift card on the reader.
    ''' </summary>
    Public Shared Function Read_Floor(ByVal En As Mifare.FloorAccession, ByRef Msg As String) As Boolean
        Try
            Dim Data(175) As Byte
            Using Link As New DeviceLink("Devices/MifareReader", "读卡器")
                GetCardNo(Link)
                For i As Integer = 0 To Data.Length \ 16 - 1
                    ReadBlock(Link, FloorBlock(i), FloorKey).CopyTo(Data, i * 16)
                Next
            End Using
            Dim From, Till As Date
            If Not Date.TryParseExact(GetText(Data, 16, 8), DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, From) OrElse
               Not Date.TryParseExact(GetText(Data, 24, 8), DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, Till) Then
                Throw New Exception("此卡没有写入电梯权限")
            End If
            En.UserID = BitConverter.ToUInt32(Data, 0)
            En.CardNo = GetText(Data, 4, 10)
            En.CheckExpire = Data(14) <> 0
            En.CardState = Data(15)
            En.CardExpireFrom = From
            En.CardExpireDate = Till
            En.PersonalPassword = GetText(Data, 32, 16)
            En.FloorData = New Byte(127) {}
            Array.Copy(Data, 48, En.FloorData, 0, 128)
            Return True
        Catch ex As Exception
            Msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The I-th data block of the lift card: three in each sector, the trailers left out.
    ''' </summary>
    Private Shared Function FloorBlock(ByVal I As Integer) As Integer
        Return (FloorSector + I \ 3) * 4 + I Mod 3
    End Function

    Private Shared Function GetCardNo(ByVal Link As DeviceLink) As String
        Link.Write("UID" & vbCrLf)
        Return Reply(Link)
    End Function

    Private Shared Function ReadBlock(ByVal Link As DeviceLink, ByVal Block As Integer, ByVal Key As String) As Byte()
        Link.Write(String.Format("READ {0} {1}{2}", Block, Key, vbCrLf))
        Dim Hex As String = Reply(Link)
        Dim B(15) As Byte
        For i As Integer = 0 To 15
            B(i) = Convert.ToByte(Hex.Substring(i * 2, 2), 16)
        Next
        Return B
    End Function

    Private Shared Sub WriteBlock(ByVal Link As DeviceLink, ByVal Block As Integer, ByVal Key As String, ByVal B As Byte())
        Link.Write(String.Format("WRITE {0} {1} {2}{3}", Block, Key, BitConverter.ToString(B).Replace("-", ""), vbCrLf))
        Reply(Link)
    End Sub

    ''' <summary>
    ''' The text after OK; ERR becomes an exception with the reader's text.
    ''' </summary>
    Private Shared Function Reply(ByVal Link As DeviceLink) As String
        Dim Line As String = Link.ReadLine
        If Line.StartsWith("OK") Then Return Line.Substring(2).Trim
        If Line.StartsWith("ERR") Then Throw New Exception("读卡器: " & Line.Substring(3).Trim)
        Throw New Exception("读卡器的应答无效: " & Line)
    End Function

    Private Shared Sub PutText(ByVal Data As Byte(), ByVal Offset As Integer, ByVal Size As Integer, ByVal S As String)
        Dim B As Byte() = Text.Encoding.UTF8.GetBytes(If(S, String.Empty))
        If B.Length > Size Then Throw New Exception(String.Format("""{0}""太长,卡上只能写{1}个字节", S, Size))
        B.CopyTo(Data, Offset)
    End Sub

    Private Shared Function GetText(ByVal Data As Byte(), ByVal Offset As Integer, ByVal Size As Integer) As String
        Return Text.Encoding.UTF8.GetString(Data, Offset, Size).TrimEnd(Chr(0))
    End Function
End Class
