Namespace Mifare
    ''' <summary>
    ''' A temporary car card: its number and the time the car came in, as MifareCenter reads them.
    ''' </summary>
    Public Class TempCar
        Public Property CardNo As String = String.Empty
        Public Property InTime As Date
    End Class

    ''' <summary>
    ''' What a lift card holds for offline lift control: the person, the card's validity and
    ''' password, and one byte a floor (not 0 = the floor is allowed).
    ''' </summary>
    Public Class FloorAccession
        Public Property UserID As UInteger
        Public Property CardNo As String = String.Empty
        Public Property CheckExpire As Boolean
        Public Property CardExpireFrom As Date
        Public Property CardExpireDate As Date
        Public Property CardState As Integer
        Public Property PersonalPassword As String = String.Empty
        Public Property FloorData As Byte() = New Byte(127) {}
    End Class
End Namespace
