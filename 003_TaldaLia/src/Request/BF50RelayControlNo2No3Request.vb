Namespace Request
Public Class BF50RelayControlNo2No3Request
    Inherits IRequest
    ''' <summary>
    ''' Enum values are the raw byte sent at position 10.
    ''' </summary>
    Public Enum RelayNumber
        Number2 = 1
        Number3 = 2
    End Enum
    ''' <summary>
    ''' These public settings are read when ByteData is built, so set them before the frame is
    ''' taken.
    ''' </summary>
    Public DoorList As New List(Of Define.DoorNo)
    Public NumberOfRelay As RelayNumber = RelayNumber.Number2
    Public Action As Define.EnabledDisabledType = Define.EnabledDisabledType.Disabled

    Public Sub New(ByVal TerminalID As Integer)
        Me.TerminalID = TerminalID
    End Sub

    ''' <summary>
    ''' Builds a 14-byte frame: command at 8, door bitmask at 9, relay number at 10, action at 11,
    ''' checksum at 12.
    ''' </summary>
    Private Function GetByteData() As Byte()
        Dim result(0 To 13) As Byte
        ParentRequest.SetACK_STX_ETX(result)
        ParentRequest.SetLength(result)
        ParentRequest.SetTerminlID(result, CType(Me.TerminalID, UInt16))
        result(8) = CByte(Me.CommandType)

        ' A door whose value n is 1..8 adds 2^(n-1); other values are ignored. Example: doors 1
        ' and 3 give 1 + 4 = 5. A door listed twice is added twice, so door 1 twice gives 2, the
        ' same as door 2.
        Dim doorListBytes As Integer = 0
        For Each temp As Define.DoorNo In DoorList
            For index0 As Integer = 1 To 8
                If temp = index0 Then
                    doorListBytes = CInt(doorListBytes + Math.Pow(2, index0 - 1))
                End If
            Next
        Next
        result(9) = CType(doorListBytes, Byte)
        result(10) = CType(NumberOfRelay, Byte)
        result(11) = CType(Me.Action, Byte)
       
        result(result.Length - 2) = CType(ParentRequest.GetCheckSum(result), Byte)
        Return result
    End Function
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.BF50RelayControlNo2No3
        End Get
    End Property
End Class
End Namespace
