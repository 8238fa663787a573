Namespace Entity

    ''' <summary>
    ''' One time zone, 129 bytes on the wire: [0] index, then for each day type (0 Sunday .. 6
    ''' Saturday, 7 holiday) 16 time-set IDs, 0 for an unused slot.
    ''' </summary>
    Public Class TimeZoneEntity
        Inherits IEntity

        Public Index As Integer
        Public TimeSetID(7, 15) As Byte

        Public Function ToBytes() As Byte()
            Dim B(128) As Byte
            B(0) = Index
            For DayType As Integer = 0 To 7
                For Slot As Integer = 0 To 15
                    B(1 + DayType * 16 + Slot) = TimeSetID(DayType, Slot)
                Next
            Next
            Return B
        End Function

    End Class

End Namespace
