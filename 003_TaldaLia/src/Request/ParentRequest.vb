' Builds command frames inside a byte array that the caller has already sized. Byte 0 holds ACK,
' byte 1 STX, bytes 2–5 the total length, bytes 6–7 the terminal ID and byte 8 the command. The
' checksum goes at Length-2 and ETX at Length-1. Multi-byte numbers are written most significant
' byte first. SetLength and the end markers work from the array's Length, so the array must be at
' its final size before they run. SetChecksum sums every earlier byte, so it has to be the last
' write.
Namespace Request
Class ParentRequest
    ''' <summary>
    ''' These Integer values are narrowed to Byte when stored in the frame. They are Shared and not
    ''' read-only, so any change affects every frame built afterwards.
    ''' </summary>
    Shared intACK As Integer = 7
    Shared intSTX As Integer = 3
    Shared intETX As Integer = 4

    ''' <summary>
    ''' On a little-endian host the reversal gives big-endian order. Terminal ID 258 (0x0102) writes
    ''' 0x01 to byte 6 and 0x02 to byte 7.
    ''' </summary>
    Public Shared Sub SetTerminlID(ByRef sendByte() As Byte, ByVal TID As UInt16)
        Dim terminalIDByte() As Byte = BitConverter.GetBytes(TID)
        System.Array.Reverse(terminalIDByte)
        sendByte(6) = terminalIDByte(0)
        sendByte(7) = terminalIDByte(1)
        terminalIDByte = Nothing
    End Sub
    ''' <summary>
    ''' Stores the whole frame size, markers and checksum included, as a 4-byte big-endian number. A
    ''' 20-byte array writes 00 00 00 14 into bytes 2–5.
    ''' </summary>
    Public Shared Sub SetLength(ByRef sendByte() As Byte)
        Dim DataLengthByte() As Byte = BitConverter.GetBytes(sendByte.Length)
        System.Array.Reverse(DataLengthByte)
        sendByte(2) = DataLengthByte(0)
        sendByte(3) = DataLengthByte(1)
        sendByte(4) = DataLengthByte(2)
        sendByte(5) = DataLengthByte(3)
        DataLengthByte = Nothing
    End Sub

    ''' <summary>
    ''' ETX takes the last byte, which the checksum loop leaves out.
    ''' </summary>
    Public Shared Sub SetACK_STX_ETX(ByRef sendByte() As Byte)
        sendByte(0) = intACK
        sendByte(1) = intSTX
        sendByte(sendByte.Length - 1) = intETX
    End Sub

    ''' <summary>
    ''' Writes four bytes with the most significant first. 1000 writes 00 00 03 E8, and -1 writes FF
    ''' FF FF FF.
    ''' </summary>
    Public Shared Sub SetIntegerIntoBytes(ByRef sendByte() As Byte, ByVal startIndex As Integer, ByVal intValue As Integer)
        Dim doorPasswordBytes() As Byte = BitConverter.GetBytes(intValue)
        System.Array.Reverse(doorPasswordBytes)
        For i As Integer = 0 To 3
            sendByte(i + startIndex) = doorPasswordBytes(i)
        Next
        doorPasswordBytes = Nothing
    End Sub
    Public Shared Sub SetUIntegerIntoBytes(ByRef sendByte() As Byte, ByVal startIndex As Integer, ByVal intValue As UInt32)
        Dim doorPasswordBytes() As Byte = BitConverter.GetBytes(intValue)
        System.Array.Reverse(doorPasswordBytes)
        For i As Integer = 0 To 3
            sendByte(i + startIndex) = doorPasswordBytes(i)
        Next
        doorPasswordBytes = Nothing
    End Sub
    ''' <summary>
    ''' Writes two bytes with the most significant first. 258 writes 01 02.
    ''' </summary>
    Public Shared Sub SetUShortIntoBytes(ByRef sendByte() As Byte, ByVal startIndex As Integer, ByVal intValue As UInt16)
        Dim doorPasswordBytes() As Byte = BitConverter.GetBytes(intValue)
        System.Array.Reverse(doorPasswordBytes)
        For i As Integer = 0 To 1
            sendByte(i + startIndex) = doorPasswordBytes(i)
        Next
        doorPasswordBytes = Nothing
    End Sub

    ''' <summary>
    ''' Negative values come out in two's complement, so -2 writes FF FE.
    ''' </summary>
    Public Shared Sub SetShortIntoBytes(ByRef sendByte() As Byte, ByVal startIndex As Integer, ByVal intValue As Short)
        Dim doorPasswordBytes() As Byte = BitConverter.GetBytes(intValue)
        System.Array.Reverse(doorPasswordBytes)
        For i As Integer = 0 To 1
            sendByte(i + startIndex) = doorPasswordBytes(i)
        Next
        doorPasswordBytes = Nothing
    End Sub


    ''' <summary>
    ''' Writes the 8-byte IEEE 754 form of the value, reversed to most-significant-byte-first order.
    ''' </summary>
    Public Shared Sub SetDoubleIntoBytes(ByRef sendByte() As Byte, ByVal startIndex As Integer, ByVal intValue As Double)
        Dim doorPasswordBytes() As Byte = BitConverter.GetBytes(intValue)
        System.Array.Reverse(doorPasswordBytes)
        For i As Integer = 0 To 7
            sendByte(i + startIndex) = doorPasswordBytes(i)
        Next
        doorPasswordBytes = Nothing
    End Sub

    ''' <summary>
    ''' UTF-8 encodes the string into exactly Length bytes. Longer output is cut off at Length, and
    ''' shorter output is padded with zero bytes by ReDim Preserve. "AB" with Length 4 writes 41 42
    ''' 00 00.
    ''' </summary>
    Public Shared Sub SetStringIntoBytes(ByRef sendByte() As Byte, ByVal startIndex As Integer, ByVal Length As Integer, ByVal strValue As String)
        Dim tempByre() As Byte
        tempByre = System.Text.Encoding.UTF8.GetBytes(strValue)

        If tempByre.Length > Length Then
            ReDim Preserve tempByre(Length - 1)
        ElseIf tempByre.Length < Length Then
            ReDim Preserve tempByre(Length - 1)
        End If

        For i As Integer = 0 To Length - 1
            sendByte(i + startIndex) = tempByre(i)
        Next

        tempByre = Nothing

    End Sub


    ''' <summary>
    ''' Writes the decimal digits of the value as character codes, left-aligned and zero-filled.
    ''' 1234 with Length 6 writes the codes of '1','2','3','4' and then 0, 0. Digits beyond Length
    ''' are dropped, and a negative value includes '-'.
    ''' </summary>
    Public Shared Sub SetAsciiIntoBytes(ByRef sendbyte() As Byte, ByVal startIndex As Integer, ByVal Length As Integer, ByVal intValue As Long)
        Dim unLockCodeString As String

        unLockCodeString = intValue.ToString

        For i As Integer = 0 To Length - 1
            If unLockCodeString.Length - 1 >= i Then
                sendbyte(i + startIndex) = CType(Asc(unLockCodeString.Chars(i)), Byte)
            Else
                sendbyte(i + startIndex) = 0
            End If
        Next

    End Sub

    ''' <summary>
    ''' Works like the Long overload on the given text. Characters past Length are dropped, and the
    ''' remaining slots are filled with zero. A Nothing value throws when its Length is read.
    ''' </summary>
    Public Shared Sub SetAsciiIntoBytes(ByRef sendbyte() As Byte, ByVal startIndex As Integer, ByVal Length As Integer, ByVal Value As String)
        Dim unLockCodeString As String

        unLockCodeString = Value

        For i As Integer = 0 To Length - 1
            If unLockCodeString.Length - 1 >= i Then
                sendbyte(i + startIndex) = CType(Asc(unLockCodeString.Chars(i)), Byte)
            Else
                sendbyte(i + startIndex) = 0
            End If
        Next

    End Sub

    ''' <summary>
    ''' Hex rounds the Double to a whole number and the result is left-padded to Length*2 digits.
    ''' Each pair of digits becomes one byte, so 300 with Length 2 gives "012C", which writes 01 2C.
    ''' If there are more than Length*2 digits, only the leftmost pairs are written: 0x12345 with
    ''' Length 2 writes 12 34.
    ''' </summary>
    Public Shared Sub SetDoubleIntoHexIntoBytes(ByRef sendbyte() As Byte, ByVal startIndex As Integer, ByVal Length As Integer, ByVal intValue As Double)
        Dim ValueString As String

        ValueString = Hex(intValue).ToString().PadLeft(Length * 2, "0"c)

        For i As Integer = 0 To Length - 1
            sendbyte(i + startIndex) = Convert.ToByte(ValueString.Substring(i * 2, 2), 16)
        Next

    End Sub

    ''' <summary>
    ''' Length 0 writes nothing.
    ''' </summary>
    Public Shared Sub SetZeroIntoBytes(ByRef sendbyte() As Byte, ByVal startIndex As Integer, ByVal Length As Integer)
        Dim i As Integer
        For i = 0 To Length - 1
            sendbyte(i + startIndex) = 0
        Next
    End Sub

    ''' <summary>
    ''' The command code goes into byte 8. A code above 255 makes the Byte conversion throw
    ''' OverflowException.
    ''' </summary>
    Public Shared Sub SetCommand(ByRef B() As Byte, ByVal cmd As Define.CommandType)
        B(8) = CType(cmd, Byte)
    End Sub

    Public Shared Sub SetChecksum(ByRef B() As Byte)
        B(B.Length - 2) = CType(GetCheckSum(B), Byte)
    End Sub
    ''' <summary>
    ''' Sums bytes 0 through Length-3 and keeps the low 8 bits. The checksum slot and ETX are left
    ''' out of the sum. Bytes 07 03 and then 05 give 15.
    ''' </summary>
    Public Shared Function GetCheckSum(ByVal B() As Byte) As Integer
        Dim sum As Integer = 0
        For i As Integer = 0 To B.Length - 3
            sum += B(i)
        Next
        sum = sum Mod 256
        Return sum
    End Function

    ''' <summary>
    ''' Doors 1–8 map to a single bit, 1 shifted left by (door-1), so door 3 gives 4 and door 8
    ''' gives 128. Any other number is returned as its own byte value, so 0 gives 0. A value outside
    ''' 0–255 makes CByte throw OverflowException.
    ''' </summary>
    Public Shared Function GetOneDoorNoOfBit(ByVal DoorNo As Integer) As Byte
        Dim a As Byte
        Select Case DoorNo
            Case 1
                a = 1
            Case 2
                a = 2
            Case 3
                a = 4
            Case 4
                a = 8
            Case 5
                a = 16
            Case 6
                a = 32
            Case 7
                a = 64
            Case 8
                a = 128
            Case Else
                Return CByte(DoorNo)
        End Select
        Return a

    End Function
End Class
End Namespace
