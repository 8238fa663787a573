Namespace Entity

    ''' <summary>
    ''' One access group, 10 bytes on the wire (AddGroup records and the GetOneGroup reply): [0] index,
    ''' [1] the doors it may open as a bitmask (bit 0 = door 1), [2..9] the time zone of doors 1 to 8.
    ''' </summary>
    Public Class GroupEntity
        Inherits IEntity

        Public Index As Integer
        Public TimeZoneID01, TimeZoneID02, TimeZoneID03, TimeZoneID04 As Integer
        Public Door01Accessible, Door02Accessible, Door03Accessible, Door04Accessible As Boolean

        Public Function ToBytes() As Byte()
            Dim B(9) As Byte
            B(0) = Index
            B(1) = IIf(Door01Accessible, 1, 0) Or IIf(Door02Accessible, 2, 0) Or IIf(Door03Accessible, 4, 0) Or IIf(Door04Accessible, 8, 0)
            B(2) = TimeZoneID01
            B(3) = TimeZoneID02
            B(4) = TimeZoneID03
            B(5) = TimeZoneID04
            Return B
        End Function

    End Class

End Namespace
