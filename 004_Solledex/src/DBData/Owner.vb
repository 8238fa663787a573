' Carries one person's record as plain public fields covering identity, contact, card, personal
' details, photo bytes, door access lists and car data. It has no behaviour, so code that fills it
' and the iDBStore members that take or return an Owner set and check the fields themselves.
Namespace DBData
Public Class Owner
    Public ID As ULong
    Public UserID As UInt32
    ''' <summary>
    ''' The only string field given a default; the other strings, Photo and the door lists stay
    ''' Nothing until assigned.
    ''' </summary>
    Public UserName As String = String.Empty
    Public Department As String
    Public DepType As Para.TypeOfPerson
    Public PersonalPassword As String
    Public LiftGroup As Integer
    Public Sex As Integer
    Public PersonalPhone As String
    Public FamilyPhone As String
    Public Email As String

    Public CredentialNo As String '身份证号

    Public CardNo As String
    Public CardType As Integer
    Public CardState As Integer = 1 '正常
    ''' <summary>
    ''' Today is read when each instance is constructed, so both card dates start at midnight of the
    ''' day the object is made.
    ''' </summary>
    Public CardExpireFrom As DateTime = Today
    Public CardExpireDate As DateTime = Today
    Public CheckExpire As Boolean

    Public BirthDate As DateTime
    Public Nation As String
    Public BirthPlace As String
    Public IsOwner As Boolean
    Public IsRenter As Boolean
    Public Note As String
    Public Photo() As Byte
    Public DoorList As List(Of Integer)

    '车
    Public CarNo As String
    Public CarStyle As Integer
    Public CarColor As String
    Public CarPlaceNo As String
    Public CarBrand As String
    Public CarBrandMinor As String
    Public CarFeeRatiobz As Integer
    Public DoorListBlueIn As List(Of Integer)
    Public DoorListBlueOut As List(Of Integer)
End Class

End Namespace
