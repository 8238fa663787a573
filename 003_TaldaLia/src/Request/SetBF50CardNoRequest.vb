' Builds the 411-byte frame that sends up to 50 card numbers to one terminal, each as an 8-byte
' value starting at byte 9. The list is taken at construction and read again on each build.
Imports TaldaLia.Define
Imports TaldaLia.Request.ParentRequest

Namespace Request
    Public Class SetBF50CardNoRequest
        Inherits IRequest

        ''' <summary>
        ''' CardNoList must not be Nothing, since its Count is read on every build.
        ''' </summary>
        Public Sub New(ByVal TerminalID As Integer, ByVal CardNoList As List(Of String))
            Me.TerminalID = TerminalID
            _CardNoList = CardNoList
        End Sub

        Private _CardNoList As List(Of String)
        Private Function GetByteData() As Byte()
            Dim _byteData As Byte() = New Byte(410) {}
            SetACK_STX_ETX(_byteData)
            SetLength(_byteData)
            SetTerminlID(_byteData, TerminalID)
            _byteData(8) = CommandType

            ' Slot i starts at 9 + 8i, so the 50 slots fill 9 to 408 and the checksum sits at 409.
            ' Entries past the fiftieth are ignored, and empty or Nothing entries are sent as "0".
            For i As Integer = 0 To 49
                Dim _cardNo As String = String.Empty
                If (_CardNoList.Count >= i + 1) Then
                    _cardNo = _CardNoList(i)
                    If String.IsNullOrEmpty(_cardNo) Then _cardNo = "0"
                    SetDoubleIntoHexIntoBytes(_byteData, i * 8 + 9, 8, _cardNo)
                Else
                    ' When the list runs out, every byte from the first unused slot to 408 is
                    ' cleared and the loop stops. With three cards that is 33 to 408.
                    For k As Integer = i * 8 + 9 To _byteData.Length - 3
                        _byteData(k) = 0
                    Next
                    Exit For
                End If
            Next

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
                Return Define.CommandType.SetBF50CardNo
            End Get
        End Property
    End Class
End Namespace
