Namespace DBData
    ''' <summary>
    ''' A map of MapPhoto; its doors are MapPointEntity rows (X and Y in image pixels).
    ''' </summary>
    Public Class MapEntity
        Public MapID As Integer = 0
        Public Name As String = String.Empty
        Public Photo As Byte()
        Public Note As String = String.Empty
    End Class

    Public Class MapPointEntity
        Public MapID As Integer = 0
        Public DoorID As Integer = 0
        Public X As Integer = 0
        Public Y As Integer = 0
    End Class
End Namespace
