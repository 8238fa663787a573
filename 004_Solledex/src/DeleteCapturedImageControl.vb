''' <summary>
''' Deletes captured-door records older than a set number of months: once at construction, then from
''' an hourly timer that only acts during hours 0 and 11. LoadData reads the month count, and DoWork
''' runs the delete and re-arms the timer.
''' </summary>
Public Class DeleteCapturedImageControl
    Public Sub New()
        InitializeComponent()
        LoadData()
        myTimer = New Threading.Timer(New System.Threading.TimerCallback(AddressOf IsTimeCome), Nothing, iInterval, iInterval)
        ' Runs one cleanup at once instead of waiting for the next matching hour.
        System.Threading.ThreadPool.QueueUserWorkItem(New System.Threading.WaitCallback(AddressOf DoWork), Nothing)
    End Sub
    Private myTimer As System.Threading.Timer = Nothing
    Private DeleteMonth As Integer = 6
    Private iInterval As Integer = 1000 * 60 * 60
    Public Sub LoadData()
        Try
            DeleteMonth = frm_CapImageSetting.GetDeleteMonth
        Catch ex As Exception
            Pool.Func.WriteLog("DeleteCapturedImageControl.LoadData", ex.Message)
        End Try
    End Sub
    Public Sub IsTimeCome(ByVal obj As Object)
        Dim tnow As DateTime = Now
        Dim a As Integer = 0
        ' The timer fires about hourly, so a cleanup happens about once in each of these two
        ' hours.
        Select Case tnow.Hour
            Case 0, 11 : a = 1
        End Select
        If a = 0 Then
            Exit Sub
        End If
        DoWork(Nothing)
    End Sub
    Public Sub DoWork(ByVal obj As Object)
        Try
            ' With DeleteMonth 6, the cutoff is six months back, date only. Rows dated on or
            ' before it are deleted.
            Dim dtoday As DateTime = Now.AddMonths(-DeleteMonth)
            Dim sqls As String = "delete from DoorCaptured where DateTime<='" & Pool.Tools.DateTimeToSQLString(dtoday, Pool.Tools.DateType.ONLY_DATE) & "'"
            Pool.DBCommon.ExecuteNonQuery(sqls)
        Catch ex As Exception
            Pool.Func.WriteLog("DeleteCapturedImageControl.DoWork", ex.Message)
        Finally
            myTimer.Change(iInterval, iInterval)
        End Try
    End Sub

End Class
