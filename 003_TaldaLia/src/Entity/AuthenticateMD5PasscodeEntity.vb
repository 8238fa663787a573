Imports System.Security.Cryptography

Namespace Entity

    ''' <summary>
    ''' The terminal's answer to the passcode challenge: MD5 over the UTF-8 passcode followed by the
    ''' 4 challenge bytes.
    ''' </summary>
    Public Class AuthenticateMD5PasscodeEntity
        Inherits IEntity

        Public HashBytes(15) As Byte

        Public Function GetMD5HashBytes(ByVal Key() As Byte) As Byte()
            Dim Pass() As Byte = System.Text.Encoding.UTF8.GetBytes(Settings.TerminalPasscode)
            Dim B(Pass.Length + Key.Length - 1) As Byte
            Pass.CopyTo(B, 0)
            Key.CopyTo(B, Pass.Length)
            Using Hasher As MD5 = MD5.Create()
                Return Hasher.ComputeHash(B)
            End Using
        End Function

        Public Function IsEquel(ByVal RandByte() As Byte) As Boolean
            Return GetMD5HashBytes(RandByte).SequenceEqual(HashBytes)
        End Function

    End Class

End Namespace
