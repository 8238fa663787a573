Namespace Entity

    ''' <summary>
    ''' One time set, 5 bytes on the wire: index, start hour and minute, end hour and minute.
    ''' </summary>
    Public Class TimeSetEntity
        Inherits IEntity

        Public Index As Integer
        Public StartHour, StartMinute, EndHour, EndMinute As Byte

    End Class

End Namespace
