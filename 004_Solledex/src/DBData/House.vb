Namespace DBData
    ''' <summary>
    ''' A row of House: a home (DepType Owner) or a shop (DepType Company). A date left as Nothing
    ''' is saved as NULL.
    ''' </summary>
    Public Class House
        Public HouseNo As String = String.Empty
        Public Department As String = String.Empty
        Public DepType As Para.TypeOfDepartment = Para.TypeOfDepartment.Owner
        Public HouseSize As Double = 0
        Public OwnerName As String = String.Empty
        Public OwnerPhone As String = String.Empty
        Public HouseStyle As String = String.Empty
        Public JFDate As DateTime
        Public HouseLife As String = String.Empty
        Public FeeRatio As Integer = 0
        Public RentState As Integer = 0
        Public Note As String = String.Empty
        Public FamilyPhone As String = String.Empty
        Public Email As String = String.Empty
        Public FullName As String = String.Empty
        Public ShortName As String = String.Empty
        Public Products As String = String.Empty
        Public WorkTimeBegin As DateTime
        Public WorkTimeEnd As DateTime
        Public BossName As String = String.Empty
        Public BossPhone As String = String.Empty
    End Class
End Namespace
