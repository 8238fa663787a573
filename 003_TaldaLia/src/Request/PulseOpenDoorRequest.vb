' Builds a 12-byte frame that pulses one or more doors at once by folding the door list into a
' single bitmask byte at index 9. Either constructor can be used; the single-door one wraps its
' door in a new list, so GetByteData always walks a list.
Namespace Request
Public Class PulseOpenDoorRequest
    Inherits IRequest

    Private _DoorList As List(Of Define.DoorNo)

    Public Sub New(ByVal TerminalID As Integer, ByVal DoorList As List(Of Define.DoorNo))
        Me.TerminalID = TerminalID
        ' The list is kept by reference. A Nothing list makes the For Each in GetByteData throw
        ' when ByteData is read.
        _DoorList = DoorList
    End Sub
    Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Define.DoorNo)
        Me.TerminalID = TerminalID
        _DoorList = New List(Of Define.DoorNo)
        _DoorList.Add(DoorNo)
    End Sub

    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        MessageBuffers(8) = Me.CommandType
        Dim DoorNoValue As Integer
        For Each DoorNo As Define.DoorNo In _DoorList
            ' A door value k from 1 to 8 sets bit k - 1. Values outside that range match no index
            ' and are dropped. For example, doors 1 and 3 give 1 Or 4 = 5.
            For Index As Integer = 1 To 8
                If DoorNo = Index Then
                    ' A door listed twice sets its bit only once. An empty list sends 0.
                    DoorNoValue = DoorNoValue Or (1 << (Index - 1))
                    Exit For
                End If
            Next
        Next
        ' The mask is at most 255, so it always fits the byte.
        MessageBuffers(9) = DoorNoValue
        MessageBuffers(10) = ParentRequest.GetCheckSum(MessageBuffers)
        Return MessageBuffers
    End Function

#Region "IRequest"
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.PulseOpenDoor
        End Get
    End Property
#End Region

End Class
End Namespace
