Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Convert

Friend Class Symmetric

    Shared myEncoding As Encoding = Encoding.UTF8
    ''' <summary>
    ''' Key and IV are shared by all callers; the last SetKeyString or SetIVString call wins.
    ''' </summary>
    Shared _Key() As Byte = Nothing
    Shared _IV() As Byte = Nothing

    ''' <summary>
    ''' Builds a fresh Triple DES provider on each call from the current shared key and IV, so they
    ''' must be set before Decrypt.
    ''' </summary>
    Private Shared Function GetProvider() As SymmetricAlgorithm
        Dim result As SymmetricAlgorithm = New TripleDESCryptoServiceProvider
        result.Key = Key
        result.IV = IV
        Return result
    End Function

    Public Shared Function Decrypt(ByVal Value As String) As String
        Return DecryptString(Value)
    End Function

    ''' <summary>
    ''' Base64-decodes the input, writes it through a decrypting CryptoStream into memory, and
    ''' decodes the result as UTF-8. FlushFinalBlock processes the last block and strips padding;
    ''' bad Base64 or bad padding throws.
    ''' </summary>
    Private Shared Function DecryptString(ByVal Value As String) As String
        'This will return a decrypted string
        Dim EncryptedBits() As Byte
        Dim Stream As CryptoStream
        Dim oProvider As SymmetricAlgorithm
        Dim oTransform As ICryptoTransform
        Dim BackingStore As MemoryStream
        oProvider = GetProvider()

        oTransform = oProvider.CreateDecryptor(oProvider.Key, oProvider.IV)

        EncryptedBits = Convert.FromBase64String(Value)
        BackingStore = New MemoryStream
        Stream = New CryptoStream(BackingStore, oTransform, CryptoStreamMode.Write)
        Stream.Write(EncryptedBits, 0, EncryptedBits.Length)
        Stream.FlushFinalBlock()
        Stream.Close()
        Return myEncoding.GetString(BackingStore.ToArray)
    End Function

    Public Shared Sub SetKeyString(ByVal NewKey As String)
        ' The 71-character suffix always makes the bytes longer than 24, so ReKey keeps the first
        ' 24. Example: a 5-character ASCII phrase gives 76 bytes, and the key is the phrase plus
        ' the first 19 suffix bytes.
        NewKey &= "abcdefghijklmnopqrstuvwsyz1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ987654321"
        _Key = myEncoding.GetBytes(NewKey)
        ReKey()
    End Sub
    Public Shared Sub SetIVString(ByVal NewIV As String)
        ' The 40-character suffix ensures at least 8 bytes; ReIV keeps the first 8, so an ASCII
        ' phrase of 8 or more characters alone decides the IV.
        NewIV &= "789abcdefghijklmnopqrstuvwsyz1234567890A"
        _IV = myEncoding.GetBytes(NewIV)
        ReIV()
    End Sub
    Private Shared ReadOnly Property Key() As Byte()
        Get
            If IsNothing(_Key) Then
                _Key = Convert.FromBase64String("YOUR_BASE64_KEY")
                ReKey()
            End If
            Return _Key
        End Get
    End Property
    Private Shared ReadOnly Property IV() As Byte()
        Get
            If IsNothing(_IV) Then
                _IV = Convert.FromBase64String("YOUR_BASE64_IV")
                ReIV()
            End If
            Return _IV
        End Get
    End Property
    ''' <summary>
    ''' Triple DES here gets a 24-byte key: ReDim Preserve truncates longer arrays and pads shorter
    ''' ones with zeros.
    ''' </summary>
    Private Shared Sub ReKey()
        If _Key.Length <> 24 Then
            ReDim Preserve _Key(0 To 23)
        End If
    End Sub
    Private Shared Sub ReIV()
        If _IV.Length <> 8 Then
            ReDim Preserve _IV(0 To 7)
        End If
    End Sub
End Class
