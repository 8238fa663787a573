Namespace DBData
    ''' <summary>
    ''' A rate of FeeHouse or FeeCompany (yuan per square metre per month).
    ''' </summary>
    Public Class FeeRatio
        Public FeeID As Integer = 0
        Public FeeName As String = String.Empty
        Public FeeValue As Decimal = 0
        Public Note As String = String.Empty
    End Class

    ''' <summary>
    ''' A rate of FeeCar: FeeValue for every CountNumber units of CountUnit.
    ''' </summary>
    Public Class FeeRatioCar
        ''' <summary>
        ''' Stored as FeeCar.FCountUnit (1, 3 and 12 months).
        ''' </summary>
        Public Enum UnitDefine
            月 = 0
            季度 = 1
            年 = 2
        End Enum

        Public FeeID As Integer = 0
        Public FeeName As String = String.Empty
        Public FeeValue As Decimal = 0
        Public CarType As Integer = 0
        Public CountNumber As Integer = 0
        Public CountUnit As UnitDefine = UnitDefine.月
        Public Note As String = String.Empty
    End Class

    ''' <summary>
    ''' A band of FeeTempCar: the fee for a stay of StartTime to EndTime minutes.
    ''' </summary>
    Public Class FeeRatioTempCar
        Public FeeID As Integer = 0
        Public FeeName As String = String.Empty
        Public FeeValue As Decimal = 0
        Public StartTime As Integer = 0
        Public EndTime As Integer = 0
    End Class

    Public Class DetailFeeTempCar
        Public ID As ULong = 0
        Public CardNo As String = String.Empty
        Public InTime As DateTime
        Public OutTime As DateTime
        Public Amount As Decimal = 0
        Public FeeID As Integer = 0
        Public Memo As String = String.Empty
        Public AddDate As DateTime
    End Class
End Namespace
