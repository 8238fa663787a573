Imports TaldaLia.Entity

Namespace Request
Public Class AddHolidayRequest
    Inherits IRequest


    Private _HolidayList As List(Of HolidayEntity)
    Public Sub New(ByVal TerminalID As Integer, ByVal HolidayList As List(Of HolidayEntity))
        Me.TerminalID = TerminalID
        Me._HolidayList = HolidayList
    End Sub

    ''' <summary>
    ''' Frame is 12 bytes plus 3 per holiday from byte 10, command 44 at byte 8, count at byte 9,
    ''' checksum second-last. Example: 2 holidays give 18 bytes, entries at 10..12 and 13..15,
    ''' checksum at 16. An empty list gives a 12-byte frame with count 0; a null list fails on
    ''' Count.
    ''' </summary>
    Private Function GetByteData() As Byte()
        Dim holidayCount As Integer = _HolidayList.Count
        Dim result() As Byte
        ReDim result(10 + 1 + holidayCount * 3)
        ParentRequest.SetACK_STX_ETX(result)
        ParentRequest.SetLength(result)
        ParentRequest.SetTerminlID(result, CType(Me.TerminalID, UInt16))
        result(8) = 44
        result(9) = CType(holidayCount, Byte)
        For count As Integer = 0 To holidayCount - 1
            Dim HolidayItem As HolidayEntity = _HolidayList(count)
            ' 9 + count * 3 + 1 equals 10 + 3 * count, the first byte of this entry: index, then
            ' month, then day.
            result(9 + count * 3 + 1) = CType(HolidayItem.Index, Byte)
            result(9 + count * 3 + 2) = HolidayItem.Month
            result(9 + count * 3 + 3) = HolidayItem.Day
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
            Return Define.CommandType.AddHoliday
        End Get
    End Property
End Class
End Namespace
