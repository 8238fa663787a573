Imports TaldaLia.Entity
Namespace Request
Public Class AddTimeSetRequest
    Inherits IRequest
    ''' <summary>
    ''' The constructor replaces this initial empty list with the caller's list.
    ''' </summary>
    Private TimeSetList As New List(Of TimeSetEntity)

    Public Sub New(ByVal TerminalID As Integer, ByVal TimeSetItemList As List(Of TimeSetEntity))
        Me.TerminalID = TerminalID
        Me.TimeSetList = TimeSetItemList
    End Sub
    ''' <summary>
    ''' Frame is 12 bytes plus 5 per time set from byte 10, command 32 at byte 8, count at byte 9,
    ''' checksum second-last. Example: 1 time set gives 17 bytes, entry at 10..14, checksum at 15. A
    ''' null list fails on Count.
    ''' </summary>
    Private Function GetByteData() As Byte()
        Dim totalCount As Integer = TimeSetList.Count
        Dim result(0 To 10 + 1 + totalCount * 5) As Byte
        ParentRequest.SetACK_STX_ETX(result)
        ParentRequest.SetLength(result)
        ParentRequest.SetTerminlID(result, CType(Me.TerminalID, UInt16))
        result(8) = 32
        result(9) = CType(totalCount, Byte)
        For index As Integer = 0 To totalCount - 1
            Dim timeSetItem As TimeSetEntity = Me.TimeSetList.Item(index)
            ' Each entry is index, start hour, start minute, end hour, end minute, one byte each;
            ' the index must fit in a byte.
            result(10 + index * 5 + 0) = CType(timeSetItem.Index, Byte)
            result(10 + index * 5 + 1) = timeSetItem.StartHour
            result(10 + index * 5 + 2) = timeSetItem.StartMinute
            result(10 + index * 5 + 3) = timeSetItem.EndHour
            result(10 + index * 5 + 4) = timeSetItem.EndMinute
        Next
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
            Return Define.CommandType.AddTimeSet
        End Get
    End Property

End Class
End Namespace
