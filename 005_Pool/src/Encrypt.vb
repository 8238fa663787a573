Imports System.Security.Cryptography

''' <summary>
''' The passwords the program keeps (Users.Password, Connection/Password): TripleDES with Pool's
''' own key, as Base64. The same text always gives the same ciphertext, because logon compares
''' ciphertexts.
''' </summary>
Public Class Encrypt
    Private Shared ReadOnly Key As Byte() = Convert.FromBase64String("rPcsFHaFIxn+F9vU7n2W1Upr/w2mIpnd")
    Private Shared ReadOnly IV As Byte() = Convert.FromBase64String("D4WyrXBkLp8=")

    Public Shared Function EncryptString(ByVal S As String) As String
        Using Provider As New TripleDESCryptoServiceProvider, Transform As ICryptoTransform = Provider.CreateEncryptor(Key, IV)
            Dim Buffer As Byte() = Text.Encoding.UTF8.GetBytes(S)
            Return Convert.ToBase64String(Transform.TransformFinalBlock(Buffer, 0, Buffer.Length))
        End Using
    End Function

    ''' <summary>
    ''' "" for "" or for text that is no ciphertext of EncryptString, such as a missing setting.
    ''' </summary>
    Public Shared Function DeEncryptString(ByVal S As String) As String
        Try
            Using Provider As New TripleDESCryptoServiceProvider, Transform As ICryptoTransform = Provider.CreateDecryptor(Key, IV)
                Dim Buffer As Byte() = Convert.FromBase64String(S)
                Return Text.Encoding.UTF8.GetString(Transform.TransformFinalBlock(Buffer, 0, Buffer.Length))
            End Using
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
End Class
