' Builds the 17-byte request that asks a terminal to scan fingerprint templates, with the checksum
' at index 15. It encodes whether duplicate fingers are rejected and whether one or two fingers
' are wanted.
Imports TaldaLia.Define
Imports TaldaLia.Request.ParentRequest

Namespace Request
    Public Class ScanFingerprintTemplateFromTerminalRequest
        Inherits IRequest

        Public Sub New(ByVal TerminalID As Integer)
            Me.TerminalID = TerminalID
        End Sub

        Public FPAmount As Integer = 1
        Public DuplicateFingerAllowed As Boolean = False

        Private Function GetByteData() As Byte()
            Dim _byteData As Byte() = New Byte(16) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType
            ' The flag is inverted: 1 when duplicates are not allowed, 0 when they are.
            If DuplicateFingerAllowed Then _byteData(13) = 0 Else _byteData(13) = 1
            ' FPAmount is clamped to 1 or 2. A value of 0, a negative value or 1 sends 1, and any
            ' value from 2 up sends 2.
            If FPAmount >= 2 Then _byteData(14) = 2 Else _byteData(14) = 1
            _byteData(_byteData.Length - 2) = GetCheckSum(_byteData)
            Return _byteData
        End Function

        Friend Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return GetByteData()
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.ScanFingerprintTemplateFromTerminal
            End Get
        End Property
    End Class
End Namespace
