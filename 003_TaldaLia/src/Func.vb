' Reads and writes fields of device packets, and appends lines to text logs. Multi-byte numbers in
' a packet are big-endian: the readers reverse bytes on little-endian hosts, and the writers
' reverse the output of BitConverter.GetBytes. The setters fill bytes 0–1, the length at 2–5, the
' terminal ID at 6–7 and the last byte. The readers take the result from byte 8, the command from
' byte 9 and a MAC from bytes 10–15. SetLength writes the array's current size, so call it once
' the buffer has its final length.
Imports System.Text
Imports System.Globalization
Imports System.IO
Friend Class Func

    Shared _zhCN_cul As New CultureInfo("zh-CN")
    ''' <summary>
    ''' Adds every byte except the last two, keeps the sum modulo 256 and compares it with the
    ''' second-last byte, so {1, 2, 3, 6, 4} sums to 6 and passes. A null or one-byte array throws
    ''' inside the Try, and the error is logged and reported as False.
    ''' </summary>
    Public Shared Function CheckSum(ByVal B() As Byte) As Boolean
        Try
            Dim TempInt As Integer = 0, i As Integer = 0
            For i = 0 To B.Length - 3
                TempInt += B(i)
            Next
            TempInt = TempInt Mod 256
            If TempInt = B(B.Length - 2) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLog("Func.CheckSum", ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Reads Length bytes big-endian. A shorter field is right-aligned in a zero-filled 4-byte
    ''' buffer, so 01 02 with Length 2 becomes 00 00 01 02, which is 258. With Length above 4 only
    ''' the last four source bytes count, and a 4-byte field with its top bit set gives a negative
    ''' number.
    ''' </summary>
    Public Shared Function GetInt32FromBytes(ByVal srcB() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As Integer
        Dim desB() As Byte = New Byte(Length - 1) {}
        If Length < 4 Then desB = New Byte(3) {}
        Dim c1 As Integer
        For c1 = (desB.Length - Length) To desB.Length - 1
            desB(c1) = srcB(startIndex + c1 - (desB.Length - Length))
        Next
        If BitConverter.IsLittleEndian Then Array.Reverse(desB)
        Return BitConverter.ToInt32(desB, 0)

    End Function

    ''' <summary>
    ''' Aligns bytes the same way as GetInt32FromBytes but reads the result unsigned, so FF FF FF FF
    ''' gives 4294967295 instead of -1.
    ''' </summary>
    Public Shared Function GetUInt32FromBytes(ByVal srcB() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As UInt32
        Dim desB() As Byte = New Byte(Length - 1) {}
        If Length < 4 Then desB = New Byte(3) {}
        Dim c1 As Integer
        For c1 = (desB.Length - Length) To desB.Length - 1
            desB(c1) = srcB(startIndex + c1 - (desB.Length - Length))
        Next
        If BitConverter.IsLittleEndian Then Array.Reverse(desB)
        Return BitConverter.ToUInt32(desB, 0)
    End Function

    ''' <summary>
    ''' Always reads exactly two bytes, big-endian, so 12 34 gives 4660.
    ''' </summary>
    Public Shared Function GetUInt16FromBytes(ByVal srcB() As Byte, ByVal startIndex As Integer) As UInt16
        Dim desB() As Byte = New Byte(1) {}
        Dim c1 As Integer
        For c1 = 0 To desB.Length - 1
            desB(c1) = srcB(startIndex + c1)
        Next
        If BitConverter.IsLittleEndian Then Array.Reverse(desB)
        Return BitConverter.ToUInt16(desB, 0)
    End Function


    ''' <summary>
    ''' Returns uppercase hex pairs joined by hyphens, so 0A 1B gives "0A-1B".
    ''' </summary>
    Public Shared Function GetStringFromBytesWith_Gap(ByVal srcB() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As String
        Dim desB() As Byte = New Byte(Length - 1) {}
        Dim C2 As Integer
        For C2 = 0 To Length - 1
            desB(C2) = srcB(startIndex + C2)
        Next

        Return BitConverter.ToString(desB, 0).Trim

    End Function

    ''' <summary>
    ''' Decodes the field as UTF-8 and strips NUL characters from both ends, so a zero-padded
    ''' fixed-width field comes back as just its text. NULs inside the text are kept.
    ''' </summary>
    Public Shared Function GetStringFromBytes(ByVal srcB() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As String
        Dim desB() As Byte = New Byte(Length - 1) {}

        Dim c1 As Integer
        For c1 = 0 To Length - 1
            desB(c1) = srcB(startIndex + c1)
        Next

        Return Encoding.UTF8.GetString(desB).Trim(New Char() {Chr(0)})
    End Function

    ''' <summary>
    ''' Writes each byte as two hex digits and parses the whole string as one 64-bit number,
    ''' returned as decimal text, so 01 00 gives "0100" and then "256". Length 0 returns "". Eight
    ''' bytes with the top bit set read as negative. More than eight bytes make more than 16 digits,
    ''' which Convert.ToInt64 rejects with an exception.
    ''' </summary>
    Public Shared Function GetInt64ofHexFromBytes(ByVal srcB() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As String
        Dim tmpStr As String = ""
        Dim c1 As Integer
        For c1 = 0 To Length - 1
            tmpStr &= Hex(srcB(startIndex + c1)).ToString.PadLeft(2, "0")
        Next

        If tmpStr = "" Then Return ""

        Return Convert.ToInt64(tmpStr, 16)

    End Function

    ''' <summary>
    ''' Returns srcInt high byte first. When BytesLength is 1 to 3 it keeps the first BytesLength
    ''' bytes from GetBytes, which are the low-order bytes on a little-endian host, and then
    ''' reverses them, so 258 with length 2 gives 01 02. A length of 0, or of 4 and above, returns
    ''' all four bytes.
    ''' </summary>
    Public Shared Function GetBytesFromInteger(ByVal srcInt As Integer, Optional ByVal BytesLength As Integer = 0) As Byte()
        Dim TmpByteArr() As Byte = BitConverter.GetBytes(srcInt)
        If BytesLength > 0 And TmpByteArr.Length > BytesLength Then
            Dim TmpByteArr2(BytesLength - 1) As Byte
            Dim c1 As Integer
            For c1 = 0 To BytesLength - 1
                TmpByteArr2(c1) = TmpByteArr(c1)
            Next
            Array.Reverse(TmpByteArr2)
            Return TmpByteArr2
        End If
        Array.Reverse(TmpByteArr)
        Return TmpByteArr
    End Function


    ''' <summary>
    ''' Applies the same rule to a 16-bit value: BytesLength 1 keeps only the low-order byte, and
    ''' any other value returns both bytes, high byte first.
    ''' </summary>
    Public Shared Function GetBytesFromShort(ByVal srcShort As Short, Optional ByVal BytesLength As Integer = 0) As Byte()
        Dim TmpByteArr() As Byte = BitConverter.GetBytes(srcShort)
        If BytesLength > 0 And TmpByteArr.Length > BytesLength Then
            Dim TmpByteArr2(BytesLength - 1) As Byte
            Dim c1 As Integer
            For c1 = 0 To BytesLength - 1
                TmpByteArr2(c1) = TmpByteArr(c1)
            Next
            Array.Reverse(TmpByteArr2)
            Return TmpByteArr2
        End If
        Array.Reverse(TmpByteArr)
        Return TmpByteArr
    End Function


    ''' <summary>
    ''' Set TerminalID of packet
    ''' </summary>
    ''' <param name="sendByte">Byte Array be set</param>
    ''' <param name="TID">TerminalID value</param>
    ''' <remarks></remarks>
    Public Shared Sub SetTerminlID(ByRef sendByte() As Byte, ByVal TID As UInt16)
        ' Stores TID high byte first at bytes 6 and 7, so 258 gives 01 then 02.
        Dim bTmp() As Byte = BitConverter.GetBytes(TID)
        Array.Reverse(bTmp)
        sendByte(6) = bTmp(0)
        sendByte(7) = bTmp(1)
        bTmp = Nothing
    End Sub
    ''' <summary>
    ''' Set Packet Length of packet
    ''' </summary>
    ''' <param name="sendByte">Byte Array be set</param>
    ''' <remarks></remarks>
    Public Shared Sub SetLength(ByRef sendByte() As Byte)
        ' Writes the size of the whole array, header and trailer included, into bytes 2–5, so a
        ' 20-byte packet gets 00 00 00 14.
        Dim bTmp() As Byte = BitConverter.GetBytes(sendByte.Length)
        Array.Reverse(bTmp)
        sendByte(2) = bTmp(0)
        sendByte(3) = bTmp(1)
        sendByte(4) = bTmp(2)
        sendByte(5) = bTmp(3)
        bTmp = Nothing
    End Sub
    ''' <summary>
    ''' Set STX and ETX property of packet
    ''' </summary>
    ''' <param name="sendByte">Byte Array be set</param>
    ''' <remarks></remarks>
    Public Shared Sub SetACK_STX_ETX(ByRef sendByte() As Byte)
        ' Uses only the array length, so it can run before or after the body is filled.
        sendByte(0) = &H7
        sendByte(1) = &H3
        Dim tmp As Integer = sendByte.Length
        sendByte(tmp - 1) = &H4
    End Sub

    ''' <summary>
    ''' Reads bytes 6 and 7 zero-extended, giving a value from 0 to 65535.
    ''' </summary>
    Public Shared Function GetTerminalIDFromBytes(ByVal B() As Byte) As Integer
        Return Func.GetInt32FromBytes(B, 6, 2)
    End Function

    Public Shared Function GetCommandType(ByVal B() As Byte) As TaldaLia.Define.CommandType
        Return B(9)
    End Function

    Public Shared Function GetMacAddressFromBytes(ByVal b() As Byte) As String
        Dim strOutPut As String = String.Empty
        strOutPut = BitConverter.ToString(b, 10, 6)
        Return strOutPut
    End Function

    ''' <summary>
    ''' Appends a UTF-8 line under the startup folder, in SystemLog\ then a
    ''' year-plus-two-digit-month folder, in a file named by the two-digit day. The folder is
    ''' created if missing. Every exception is swallowed, so CheckSum can call this from its own
    ''' Catch without risk of a second throw.
    ''' </summary>
    Public Shared Sub WriteLog(ByVal Action As String, ByVal Description As String)
        Dim sw As StreamWriter = Nothing
        Try
            Dim tmpFolderStr As String = Application.StartupPath & "\SystemLog\" & Now.Year & Now.Month.ToString.PadLeft(2, "0") & "\"
            If Directory.Exists(tmpFolderStr) = False Then Directory.CreateDirectory(tmpFolderStr)
            tmpFolderStr &= Now.Day.ToString.PadLeft(2, "0") & ".txt"

            sw = New StreamWriter(tmpFolderStr, True, System.Text.Encoding.UTF8)
            sw.WriteLine(Now.ToString.PadRight(20, " ") & Chr(9) & Action.PadRight(20, " ") & Chr(9) & Description)
            sw.Flush()
            sw.Close()
            sw = Nothing

        Catch ex As Exception
            Try
                If sw Is Nothing = False Then
                    sw.Close()
                    sw = Nothing
                End If

            Catch ex2 As Exception
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same tab-separated line format as WriteLog, but every entry goes to one
    ''' ErrorLogs.txt.
    ''' </summary>
    Public Shared Sub WriteErrorEntryLog(ByVal Action As String, ByVal Description As String)
        Dim sw As StreamWriter = Nothing
        Try
            Dim tmpFolderStr As String = Application.StartupPath & "\SystemLog\"
            If Directory.Exists(tmpFolderStr) = False Then Directory.CreateDirectory(tmpFolderStr)
            tmpFolderStr &= "ErrorLogs.txt"

            sw = New StreamWriter(tmpFolderStr, True, System.Text.Encoding.UTF8)
            sw.WriteLine(Now.ToString.PadRight(20, " ") & Chr(9) & Action.PadRight(20, " ") & Chr(9) & Description)
            sw.Flush()
            sw.Close()
            sw = Nothing

        Catch ex As Exception
            Try
                If sw Is Nothing = False Then
                    sw.Close()
                    sw = Nothing
                End If

            Catch ex2 As Exception
            End Try
        End Try


    End Sub

    ''' <summary>
    ''' Only a zero in byte 8 counts as success; any other value is a failure.
    ''' </summary>
    Public Shared Function IsSuccess(ByVal B() As Byte) As Boolean
        If B(8) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reinterprets the two's-complement bits: a negative value has 256 added, so -1 gives 255 and
    ''' -128 gives 128.
    ''' </summary>
    Public Shared Function GetByteFromSByte(ByVal Value As SByte) As Byte
        If Value >= 0 Then
            Return CByte(Value)
        End If
        Return CByte(256 + Value)

    End Function
    ''' <summary>
    ''' Reverses GetByteFromSByte: values of 128 and above have 256 subtracted, so 200 gives -56.
    ''' </summary>
    Public Shared Function GetSByteFromByte(ByVal Value As Byte) As SByte
        If Value < 128 Then
            Return Value
        End If
        Return CInt(Value) - 256
    End Function
End Class
