Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Threading

''' <summary>
''' Enforces the trial's usage-time limit while this control exists. It first reconciles the elapsed
''' minutes stored in the config file and in the database, then adds 30 minutes every 30 minutes and
''' writes the encrypted total back to both stores. It ends the process once Law's limit is reached.
''' </summary>
Public Class TrialCheckControl

    ''' <summary>
    ''' Shared, so every instance adds into the same total of trial minutes.
    ''' </summary>
    Private Shared CurrentTime As Long = 0
    Private myTimer As System.Threading.Timer = Nothing
    ''' <summary>
    ''' Thirty minutes in milliseconds; DoTimer adds 30 to the minute count on each tick, so these
    ''' two values must change together.
    ''' </summary>
    Private ReadOnly WaitTime As Integer = 1000 * 60 * 30

    Public Sub New()

        '此调用是设计器所必需的。
        InitializeComponent()

        ' Outside trial mode no timer is started and nothing is checked.
        If Not Law.IsInTrial Then
            Exit Sub
        End If

        ' The first tick comes only after WaitTime, so Check supplies the starting count right
        ' away.
        myTimer = New System.Threading.Timer(New TimerCallback(AddressOf DoTimer), Nothing, Me.WaitTime, Me.WaitTime)
        Me.Check()

    End Sub
    ''' <summary>
    ''' Takes the larger of the two stored elapsed counts, so resetting only one store does not
    ''' shorten the trial; for example, config 600 and database 900 give 900. Any failure to read,
    ''' decrypt or parse ends the trial.
    ''' </summary>
    Private Sub Check()
        Try
            If Not Law.IsInTrial Then
                Exit Sub
            End If
            Dim sNow As String
            Dim dNew As ULong
            Dim dSys As ULong
            Dim utValue As String = Pool.Func.GetNodeValue("Application/TagUT")
            If Not String.IsNullOrEmpty(utValue) Then
                sNow = GetElapsedTime(utValue)
                dNew = CType(sNow, ULong)
            End If


            Dim eType As Para.SysParaType = Para.SysParaType.TrialInfo
            Using obj As DataTable = Pool.DBCommon.GetDatatable("select * from sysPara where Flag=" & eType)
                If obj.Rows.Count > 0 Then
                    Dim objRow As DataRow = obj.Rows(0)
                    ' The database row holds the same NUL-padded UTF-8 encrypted string that
                    ' WriteDB stores.
                    Dim rValue As Byte() = CType(objRow("Data"), Byte())
                    Dim s As String = Encoding.UTF8.GetString(rValue)
                    sNow = s.Trim(Chr(0))
                    dSys = GetElapsedTime(sNow)
                End If
            End Using

            If dSys > dNew Then
                dNew = dSys
            End If

            CurrentTime = dNew


            If CurrentTime >= Law.TrialMaxTime Then
                Call Me.InvokeEnd(Nothing, Nothing)
                Exit Sub
            End If
        Catch ex As Exception
            Call Me.InvokeEnd(Nothing, Nothing)
        End Try

    End Sub
    Private Sub DoTimer(ByVal obj As Object)
        Try
            ' Each tick counts as 30 minutes of use, independent of how long the application had
            ' been idle.
            CurrentTime += 30


            If CurrentTime >= Law.TrialMaxTime Then
                myTimer.Dispose()
                Call Me.InvokeEnd(Nothing, Nothing)
                Exit Sub
            End If

            ' The new total goes to both the config file and sysPara, keeping them in step for the
            ' next Check.
            Dim sValue As String = TrialCheckControl.GetEncryptString(CurrentTime)

            Pool.Func.WriteConfig("Application/TagUT", sValue)
            TrialCheckControl.WriteDB(sValue)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Timer callbacks arrive off the UI thread, so the method reposts itself through BeginInvoke
    ''' before touching the UI. It then stops the timer, shows the message and terminates with End.
    ''' </summary>
    Private Sub InvokeEnd(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf InvokeEnd))
        Else
            Try
                If Not IsNothing(myTimer) Then
                    myTimer.Dispose()
                    myTimer = Nothing
                End If
            Catch ex As Exception
            End Try

            MessageBox.Show("试用期已到，谢谢使用！", Pool.PubDefine.ApplicationTitle)

            End
        End If
    End Sub
    ''' <summary>
    ''' Forces an immediate tick, adding 30 minutes and persisting the result.
    ''' </summary>
    Public Sub DoUpdate()
        Me.DoTimer(Nothing)
    End Sub
#Region " -停车收费- "

    ''' <summary>
    ''' Stores the encrypted string as the TrialInfo row, the row Law.ini and Check read back.
    ''' </summary>
    Public Shared Sub WriteDB(ByVal Value As String)
        Try

            Dim dbTmp As New DBData.SysPara
            With dbTmp
                .Flag = Para.SysParaType.TrialInfo
                .Data = Encoding.UTF8.GetBytes(Value)
            End With
            Module1.DBStore.AddSysPara(dbTmp)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Shared Sub WriteReg(ByVal Value As String)

    End Sub
    Public Shared Function ReadReg() As String
    End Function
#End Region

    ''' <summary>
    ''' Persists a given minute count to both stores; Law.ini calls it with 0 to start a fresh
    ''' trial.
    ''' </summary>
    Public Shared Sub WriteAll(ByVal TimeUsed As Long)
        Dim sValue As String = TrialCheckControl.GetEncryptString(TimeUsed)
        Pool.Func.WriteConfig("Application/TagUT", sValue)
        TrialCheckControl.WriteDB(sValue)
    End Sub


    ''' <summary>
    ''' Reverses GetEncryptString: it decrypts, parses and returns the TimeElapsed element, and
    ''' empty input yields 0.
    ''' </summary>
    Private Function GetElapsedTime(ByVal sRe As String) As Long
        If String.IsNullOrEmpty(sRe) Then Return 0

        Dim s As String = Crypto.Decrypt(sRe)

        Dim _doc As New XmlDocument
        _doc.LoadXml(s)
        s = _doc.SelectSingleNode("lists/TimeElapsed").InnerText
        Return CLng(s)
    End Function

    ''' <summary>
    ''' Adds the expiry date in short date format and the minute count to a fresh document, then
    ''' encrypts it. This is the XML layout Law.ini parses for TrialInfo.
    ''' </summary>
    Private Shared Function GetEncryptString(ByVal TimeUsed As Long) As String
        Dim myXmlDoc As XmlDocument = GetDefaultXMLDocument()
        Dim root As XmlElement
        Dim TmpElem As XmlElement
        '============= 生成列表信息

        root = DirectCast(myXmlDoc.SelectSingleNode("lists"), XmlElement)
        TmpElem = myXmlDoc.CreateElement("ExpireDate")
        TmpElem.InnerText = Law.TrialMaxDate.ToString("d")
        root.AppendChild(TmpElem)

        TmpElem = myXmlDoc.CreateElement("TimeElapsed")
        TmpElem.InnerText = TimeUsed.ToString
        root.AppendChild(TmpElem)

        Dim myXmlString As String = GetStringFromXMLDocument(myXmlDoc)
        myXmlString = Crypto.Encrypt(myXmlString)

        Return myXmlString

    End Function

    ''' <summary>
    ''' The returned lists root already holds a DateTime element with the current time, so each
    ''' encrypted payload differs even for the same count.
    ''' </summary>
    Public Shared Function GetDefaultXMLDocument() As XmlDocument
        Dim doc As New XmlDocument

        Dim DefaultXML As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
        DefaultXML &= vbCrLf & "<lists>"
        DefaultXML &= vbCrLf & "</lists>"
        doc.LoadXml(DefaultXML)

        Dim root As XmlElement
        Dim TmpElem As XmlElement

        '============= 生成列表信息

        root = DirectCast(doc.SelectSingleNode("lists"), XmlElement)
        TmpElem = doc.CreateElement("DateTime")
        TmpElem.InnerText = Now.ToString
        root.AppendChild(TmpElem)
        '============

        Return doc
    End Function

    ''' <summary>
    ''' Serializes through an indented XmlTextWriter into memory. Saving leaves the stream at its
    ''' end, so Position is reset to 0 before reading it back as UTF-8.
    ''' </summary>
    Public Shared Function GetStringFromXMLDocument(ByVal Docu As XmlDocument) As String

        Dim strStream As New MemoryStream
        Dim xmlWrt As New XmlTextWriter(strStream, Nothing)

        xmlWrt.Formatting = Formatting.Indented
        Docu.Save(xmlWrt)

        Dim strRead As New StreamReader(strStream, Encoding.UTF8)
        strStream.Position = 0
        Dim rt As String = strRead.ReadToEnd
        strRead.Close()

        xmlWrt.Close()
        strStream.Dispose()

        Return rt

    End Function
End Class

''' <summary>
''' Symmetric TripleDES encryption with a fixed key and IV, exchanging Base64 text for the trial and
''' license payloads.
''' </summary>
Friend Class Crypto
#Region " -加密解密- "

    Private Shared myEncoding As Encoding = Encoding.UTF8

    Public Shared Function Encrypt(ByVal Value As String) As String
        Return EncryptString(Value)
    End Function

    ''' <summary>
    ''' Creates a new provider for each call, configured with the cached key and IV.
    ''' </summary>
    Private Shared Function GetProvider() As System.Security.Cryptography.SymmetricAlgorithm
        Dim dsp As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        dsp.Key = Crypto.Key
        dsp.IV = Crypto.IV
        Return dsp
    End Function

    Public Shared Function Decrypt(ByVal Value As String) As String
        Return DecryptString(Value)
    End Function

    ''' <summary>
    ''' Encrypts the UTF-8 bytes through a CryptoStream. FlushFinalBlock adds the padding, and the
    ''' result comes back as Base64.
    ''' </summary>
    Private Shared Function EncryptString(ByVal Value As String) As String
        Dim provider As System.Security.Cryptography.SymmetricAlgorithm = GetProvider()
        Dim transform As System.Security.Cryptography.ICryptoTransform = provider.CreateEncryptor(provider.Key, provider.IV)
        Dim buffer As Byte() = myEncoding.GetBytes(Value)
        Dim stream As New System.IO.MemoryStream
        Dim stream2 As New System.Security.Cryptography.CryptoStream(stream, transform, System.Security.Cryptography.CryptoStreamMode.Write)
        stream2.Write(buffer, 0, buffer.Length)
        stream2.FlushFinalBlock()
        stream2.Close()
        Return Convert.ToBase64String(stream.ToArray)
    End Function
    ''' <summary>
    ''' Writes the Base64-decoded bytes through a decrypting stream into memory. Malformed Base64 or
    ''' bad padding throws, and callers catch that.
    ''' </summary>
    Private Shared Function DecryptString(ByVal Value As String) As String
        Dim provider As System.Security.Cryptography.SymmetricAlgorithm = GetProvider()
        Dim transform As System.Security.Cryptography.ICryptoTransform = provider.CreateDecryptor(provider.Key, provider.IV)
        Dim buffer As Byte() = Convert.FromBase64String(Value)
        Dim stream As New System.IO.MemoryStream
        Dim stream2 As New System.Security.Cryptography.CryptoStream(stream, transform, System.Security.Cryptography.CryptoStreamMode.Write)
        stream2.Write(buffer, 0, buffer.Length)
        stream2.FlushFinalBlock()
        stream2.Close()
        Return myEncoding.GetString(stream.ToArray)
    End Function

    Private Shared _Key As Byte()
    Private Shared ReadOnly Property Key() As Byte()
        Get
            ' Cached after first use; ReDim Preserve truncates or zero-pads the decoded bytes to
            ' 24, the TripleDES key length.
            If IsNothing(_Key) Then
                _Key = Convert.FromBase64String("BASE64_3DES_KEY_PLACEHOLDER")
                If _Key.Length <> 24 Then
                    ReDim Preserve _Key(23)
                End If
            End If
            Return _Key
        End Get
    End Property

    Private Shared _IV As Byte()
    Private Shared ReadOnly Property IV() As Byte()
        Get
            ' Same caching for the IV, forced to 8 bytes, the TripleDES block size.
            If IsNothing(_IV) Then
                _IV = Convert.FromBase64String("V+neM6xOibdHSF/Ptp1lQw==")
                If _IV.Length <> 8 Then
                    ReDim Preserve _IV(7)
                End If
            End If
            Return _IV
        End Get
    End Property

#End Region

End Class
