Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The frame of the cloud link, in both directions (all numbers big-endian):
''' [0] ACK, [1] STX, [2..5] length of the whole frame, [6] flag (Dfn.FlagType), [7] 0, [8] result,
''' [9] command, [10..n-3] body, [n-2] checksum (sum of [0..n-3] mod 256), [n-1] ETX.
''' The body is the UTF-8 XML document with root lists, TripleDES-CBC (PKCS7) ciphertext when the
''' flag says so. A frame without XML is 13 bytes long and has one 0 byte as body.
''' </summary>
Public Class Func
    Public Const ACK As Byte = &H7
    Public Const STX As Byte = &H3
    Public Const ETX As Byte = &H4

    Private Shared ReadOnly Key As Byte() = Convert.FromBase64String("LTXpnUSTQ4hg2qMxemB0vvFuc6fkS7x2")
    Private Shared ReadOnly IV As Byte() = Convert.FromBase64String("IH0QSr2p5H4=")

    Public Shared Function GetCommandType(ByVal B() As Byte) As Dfn.CommandType
        Return B(9)
    End Function

    Public Shared Function GetDefinedLength(ByVal B() As Byte) As Integer
        Return (CInt(B(2)) << 24) Or (CInt(B(3)) << 16) Or (CInt(B(4)) << 8) Or B(5)
    End Function

    Public Shared Sub SetUInt32IntoBytes(ByRef B() As Byte, ByVal Start As Integer, ByVal Value As UInt32)
        For i As Integer = 0 To 3
            B(Start + i) = CByte((Value >> (24 - 8 * i)) And &HFF)
        Next
    End Sub

    Public Shared Sub SetCommand(ByRef B() As Byte, ByVal Cmd As Dfn.CommandType)
        B(9) = Cmd
    End Sub

    Public Shared Sub SetFlag(ByRef B() As Byte)
        B(6) = Settings.Flag
    End Sub

    Public Shared Sub SetResult(ByRef B() As Byte, ByVal Result As Integer)
        B(8) = CByte(Result And &HFF)
    End Sub

    Public Shared Sub SetCheckSum(ByRef B() As Byte)
        B(B.Length - 2) = Sum(B)
    End Sub

    ''' <summary>
    ''' True when the byte before ETX is the sum of all bytes before it, mod 256.
    ''' </summary>
    Public Shared Function CheckSum(ByVal B() As Byte) As Boolean
        If IsNothing(B) OrElse B.Length < 3 Then Return False
        Return B(B.Length - 2) = Sum(B)
    End Function

    Private Shared Function Sum(ByVal B() As Byte) As Byte
        Dim Total As Integer = 0
        For i As Integer = 0 To B.Length - 3
            Total += B(i)
        Next
        Return CByte(Total Mod 256)
    End Function

    ''' <summary>
    ''' A frame around the document, with ACK, STX, length, flag and ETX set. Command, result and
    ''' checksum are the caller's.
    ''' </summary>
    Public Shared Function GenerateBytesByXML(ByVal Doc As System.Xml.XmlDocument) As Byte()
        Dim Body As Byte() = Encoding.UTF8.GetBytes(Doc.OuterXml)
        If Settings.Flag = Dfn.FlagType.TripleDES Then Body = Crypt(Body, True)
        Dim B As Byte() = New Byte(Body.Length + 11) {}
        B(0) = ACK
        B(1) = STX
        SetUInt32IntoBytes(B, 2, CUInt(B.Length))
        SetFlag(B)
        Array.Copy(Body, 0, B, Current.StaticLength, Body.Length)
        B(B.Length - 1) = ETX
        Return B
    End Function

    ''' <summary>
    ''' The XML body of a frame, decrypted when its flag says so; Nothing when there is no body or
    ''' it is no XML.
    ''' </summary>
    Public Shared Function GetXMLDocument(ByVal B() As Byte) As System.Xml.XmlDocument
        Try
            Dim Body As Byte() = New Byte(B.Length - Current.StaticLength - 3) {}
            Array.Copy(B, Current.StaticLength, Body, 0, Body.Length)
            If B(6) = Dfn.FlagType.TripleDES Then Body = Crypt(Body, False)
            Dim Doc As New System.Xml.XmlDocument
            Doc.LoadXml(Encoding.UTF8.GetString(Body))
            Return Doc
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Shared Function Crypt(ByVal B() As Byte, ByVal IsEncrypt As Boolean) As Byte()
        Using Provider As New TripleDESCryptoServiceProvider, Transform As ICryptoTransform = If(IsEncrypt, Provider.CreateEncryptor(Key, IV), Provider.CreateDecryptor(Key, IV))
            Return Transform.TransformFinalBlock(B, 0, B.Length)
        End Using
    End Function

    Public Shared Function GetDefaultXMLDocument() As System.Xml.XmlDocument
        Dim Doc As New System.Xml.XmlDocument
        Doc.LoadXml("<lists/>")
        Return Doc
    End Function

    ''' <summary>
    ''' Upper-case hex without separators; GetBytesFromHexString reads either case.
    ''' </summary>
    Public Shared Function GetHexStringFromBytes(ByVal B() As Byte) As String
        Return BitConverter.ToString(B).Replace("-", String.Empty)
    End Function

    Public Shared Function GetBytesFromHexString(ByVal S As String) As Byte()
        Dim B As Byte() = New Byte(S.Length \ 2 - 1) {}
        For i As Integer = 0 To B.Length - 1
            B(i) = Convert.ToByte(S.Substring(i * 2, 2), 16)
        Next
        Return B
    End Function

    Public Shared Function ToDateString(ByVal D As Date) As String
        Return D.ToString("yyyy/MM/dd")
    End Function

    Public Shared Function ToTimeString(ByVal D As Date) As String
        Return D.ToString("HH:mm:ss")
    End Function

    ''' <summary>
    ''' One line in the day's file under SystemLog beside the program; a failure loses the line.
    ''' </summary>
    Public Shared Sub WriteLog(ByVal Action As String, ByVal Description As String)
        Try
            Dim Folder As String = Application.StartupPath & "\SystemLog\" & Now.ToString("yyyyMM") & "\"
            Directory.CreateDirectory(Folder)
            File.AppendAllText(Folder & Now.ToString("dd") & ".txt", Now.ToString.PadRight(20) & vbTab & Action.PadRight(20) & vbTab & Description & vbCrLf, Encoding.UTF8)
        Catch ex As Exception
        End Try
    End Sub
End Class
