' Plain data record for one parking place. It groups owner and house details, the car parked there
' and its access card. Every field starts at an empty string, zero, False or DateTime.MinValue, so
' a new instance never holds Nothing.
Namespace DBData
Public Class CarPlace
    Public ID As ULong = 0
    Public OwnerName As String = String.Empty
    Public OwnerPhone As String = String.Empty
    Public Department As String = String.Empty
    Public PlaceNo As String = String.Empty
    Public HouseSize As Double = 0
    Public HouseStyle As String = String.Empty
    ''' <summary>
    ''' DateTime.MinValue is the unset value here.
    ''' </summary>
    Public JFDate As DateTime = DateTime.MinValue
    Public HouseLife As String = String.Empty
    ''' <summary>
    ''' New Integer gives 0, the same default as the other numeric fields.
    ''' </summary>
    Public FeeRatio As New Integer
    Public RentState As Integer = 0
    Public Note As String = String.Empty
    'Car Info
    Public CarNo As String = String.Empty
    Public CarStyle As Integer = 0
    Public CarColor As String = String.Empty
    Public CarUserName As String = String.Empty
    Public CarUserPhone As String = String.Empty
    Public CarUserEmail As String = String.Empty
    'Card Info
    Public CardNo As String = String.Empty
    ''' <summary>
    ''' False until a value is set.
    ''' </summary>
    Public CardState As Boolean = False
    Public CardExpireDate As DateTime = DateTime.MinValue
End Class
End Namespace
