Imports System.IO
Imports System.Xml

Friend Class PatchReader

    ''' <summary>
    ''' Both text decodings in ReadXML read UTF-16, two bytes per character.
    ''' </summary>
    Private myEnCoding As System.Text.Encoding = System.Text.Encoding.Unicode
    ''' <summary>
    ''' FLen bytes are skipped at the start of the file and again at the start of the decrypted
    ''' payload; BLen bytes are dropped from the payload's end.
    ''' </summary>
    Private FLen As Integer = 500
    Private BLen As Integer = 300

    ''' <summary>
    ''' Reads Update.dat beside the executable, skips FLen bytes, decrypts the rest as Base64 Triple
    ''' DES text, then trims FLen and BLen bytes from the decoded payload. Example: a 1000-byte
    ''' payload keeps bytes 500..699, 200 bytes or 100 characters. A missing file returns empty; any
    ''' failure shows the exception in a message box and returns whatever text was held at that
    ''' point.
    ''' </summary>
    Private Function ReadXML() As String
        Dim XMLContent As String = String.Empty
        Try
            Dim strPath As String = Application.StartupPath & "\Update.dat"
            If System.IO.File.Exists(strPath) = False Then Return String.Empty
            Dim Fs As New FileStream(strPath, FileMode.Open)

            Dim br As New BinaryReader(Fs)
            Dim OriginalBytes() As Byte = br.ReadBytes(CType(Fs.Length, Integer))
            br.Close()
            Fs.Close()

            Dim Bts(0 To OriginalBytes.Length - FLen - 1) As Byte
            Array.Copy(OriginalBytes, FLen, Bts, 0, Bts.Length)
            XMLContent = (myEnCoding.GetString(Bts))

            'Decrypte XML's contents by 3DES
            Symmetric.SetKeyString("YOUR_KEY_PHRASE")
            Symmetric.SetIVString("IV")

            ' Symmetric keeps key and IV as shared state, so both must be set before this call;
            ' the decrypted text is itself Base64.
            XMLContent = Symmetric.Decrypt(XMLContent)

            OriginalBytes = Convert.FromBase64String(XMLContent)
            ReDim Bts(0 To OriginalBytes.Length - FLen - BLen - 1)
            Array.Copy(OriginalBytes, FLen, Bts, 0, Bts.Length)
            XMLContent = myEnCoding.GetString(Bts)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return XMLContent
    End Function

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets the passcode settings from the decrypted XML: IsEnabled equal to "1" turns the passcode
    ''' on and copies lists/Passcode/Passcode, or empty text if that node is absent. An empty read,
    ''' a missing node, any other value or an XML error turns it off.
    ''' </summary>
    Public Sub Patch()
        Try
            Dim XMLStr As String = ReadXML()
            If String.IsNullOrEmpty(XMLStr) Then
                Settings.IsTerminalPasscodeEnabled = False
                Exit Sub
            End If
            Dim XMLDoc As New XmlDocument
            XMLDoc.LoadXml(XMLStr)
            Dim myNode As XmlElement = CType(XMLDoc.SelectSingleNode("lists/Passcode/IsEnabled"), XmlElement)
            If Not IsNothing(myNode) Then

                Select Case myNode.InnerText
                    Case "1"
                        Settings.IsTerminalPasscodeEnabled = True
                        myNode = CType(XMLDoc.SelectSingleNode("lists/Passcode/Passcode"), XmlElement)
                        If Not IsNothing(myNode) Then
                            Settings.SetTerminalPasscode(myNode.InnerText)
                        Else
                            Settings.SetTerminalPasscode("")
                        End If
                    Case Else
                        Settings.IsTerminalPasscodeEnabled = False
                End Select

            Else
                Settings.IsTerminalPasscodeEnabled = False
            End If
        Catch ex As Exception
            Settings.IsTerminalPasscodeEnabled = False
        End Try
    End Sub
End Class
