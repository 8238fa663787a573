' Plain field-only records for departments and for fee charges tied to a house. They carry no
' logic; enum defaults come from Para and date defaults from Pool.PubDefine. String fields start
' empty, so they are never Nothing after construction.
Namespace DBData

    Public Class CommonDepartment : Inherits Object
        Public ID As ULong = 0
        Public Department As String = String.Empty
        ''' <summary>
        ''' Defaults to the Department member of Para.DepartmentLevel.
        ''' </summary>
        Public DType As Para.DepartmentLevel = Para.DepartmentLevel.Department
        Public Did As String = String.Empty
    End Class

    Public Class DetailFeeOwner : Inherits Object
        Public ID As ULong = 0
        Public FeeStyle As Para.TypeOfFeeStyle = Para.TypeOfFeeStyle.Monthly
        Public HouseID As ULong = 0
        Public FeeValue As Decimal = 0
        Public FeeID As Integer = 0
        ''' <summary>
        ''' With TypeOfDiscount.None as the default, DiscountAmount starts at 0.
        ''' </summary>
        Public DiscountType As Para.TypeOfDiscount = Para.TypeOfDiscount.None
        Public DiscountAmount As Double = 0
        Public RawAmount As Integer = 0
        Public Amount As Decimal = 0
        Public AmountLeft As Decimal = 0
        Public AmountShouldPay As Decimal = 0
        ''' <summary>
        ''' BeginDate and ExpireDate default to Pool.PubDefine.NullDate rather than
        ''' DateTime.MinValue.
        ''' </summary>
        Public BeginDate As DateTime = Pool.PubDefine.NullDate
        Public ExpireDate As DateTime = Pool.PubDefine.NullDate
        Public Note As String = String.Empty
        Public Memo As String = String.Empty
        Public DepType As Integer = 0
        Public Flag As Integer = 0
        ''' <summary>
        ''' AddDate has no initializer, so it holds the language default for DateTime, which is
        ''' DateTime.MinValue, not NullDate.
        ''' </summary>
        Public AddDate As DateTime
        Public UserName As String = String.Empty
        Public OwnerDep As String = String.Empty
    End Class


End Namespace
