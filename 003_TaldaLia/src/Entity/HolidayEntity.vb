Namespace Entity

    ''' <summary>
    ''' One holiday, 3 bytes on the wire: index, month, day.
    ''' </summary>
    Public Class HolidayEntity
        Inherits IEntity

        Public Index As Integer
        Public Month As Byte
        Public Day As Byte

    End Class

End Namespace
