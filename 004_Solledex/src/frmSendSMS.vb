' Shows a progress window that sends one message by SMS or by email to many recipients on a
' background thread, logging each attempt and listing it in a grid. Callers set the recipient
' lists or tables before the form loads. Load counts every recipient to size the progress bar,
' then starts DoSend. DoSend walks each source in a fixed order and hands each entry to one of the
' sending routines. Each result is marshalled back through AddMessage to the UI thread, and
' OnFinish or OnError runs there last.
Imports System.Threading

Public Class frmSendSMS
    ''' <summary>
    ''' For callers that fill the public recipient lists after construction. T picks both the
    ''' channel and the header of the address column.
    ''' </summary>
    Sub New(ByVal Message As String, ByVal T As DBData.SMSLog.TypeOfLog)
        InitializeComponent()
        SendT = T
        SMSMessage = Message
        DataGridView1.AutoGenerateColumns = False
        Select Case T
            Case DBData.SMSLog.TypeOfLog.Email
                Phone.HeaderText = "邮箱地址"
            Case DBData.SMSLog.TypeOfLog.SMS
                Phone.HeaderText = "电话号码"
        End Select
    End Sub
    ''' <summary>
    ''' Like the first constructor, but also takes a table of recipients. UserInfoType is passed
    ''' through as the DepType of every row sent from that table.
    ''' </summary>
    Sub New(ByVal UserInfo As DataTable, ByVal UserInfoType As Integer, _
            ByVal Message As String, ByVal T As DBData.SMSLog.TypeOfLog)
        InitializeComponent()
        SendT = T
        Me.UserInfo = UserInfo
        Me.UserInfoType = UserInfoType
        SMSMessage = Message
        DataGridView1.AutoGenerateColumns = False
        Select Case T
            Case DBData.SMSLog.TypeOfLog.Email
                Phone.HeaderText = "邮箱地址"
            Case DBData.SMSLog.TypeOfLog.SMS
                Phone.HeaderText = "电话号码"
        End Select
    End Sub
    ''' <summary>
    ''' Signature used to re-invoke AddMessage on the UI thread with one log entry.
    ''' </summary>
    Public Delegate Sub AddMsg(ByVal En As DBData.SMSLog)
    '发送理由
    Public SendReason As String = "手动批量发送"
    '发送给车辆用户
    Public CarList As List(Of ULong) = Nothing
    '发送给车主
    Public OwnerList As List(Of ULong) = Nothing
    '发送公司
    Public CompanyList As List(Of ULong) = Nothing
    '直接发送制定号码
    Public ManualList As List(Of String) = Nothing
    Private SMSMessage As String = String.Empty
    Private UserInfo As DataTable = Nothing
    Private UserInfoType As Integer = 0
    Public UserInfo2 As DataTable = Nothing
    Public UserInfoType2 As Integer = 0
    ''' <summary>
    ''' Grid source built by ini; it must exist before AddMessage adds rows, which Load guarantees
    ''' by calling ini first.
    ''' </summary>
    Private Tbl As DataTable = Nothing
    Private myThread As Thread = Nothing
    ''' <summary>
    ''' Set by OnFinish on the UI thread; once true, cancelling only closes the form and does not
    ''' touch the worker.
    ''' </summary>
    Private IsDone As Boolean = False
    Private SendT As DBData.SMSLog.TypeOfLog = DBData.SMSLog.TypeOfLog.SMS
    ''' <summary>
    ''' When true, errors go to the log instead of a message box, and the form closes itself after
    ''' sending.
    ''' </summary>
    Public IsBackground As Boolean = False
    ''' <summary>
    ''' When DoSend calls this from the worker, it is re-queued on the UI thread. OnFinish is always
    ''' queued just before it, so IsDone is already true and the worker is not aborted from inside
    ''' itself.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If InvokeRequired Then
            BeginInvoke(New EventHandler(AddressOf btnCancel_Click))
            Return
        End If

        If Not IsDone Then
            Try
                If Not IsNothing(myThread) Then

                    ' Abort followed by Join waits for the worker to actually stop before the form
                    ' closes; any exception from either is ignored so Close still runs.
                    myThread.Abort()


                    myThread.Join()

                    myThread = Nothing

                End If
            Catch ex As Exception

            End Try
        End If
        Me.Close()
    End Sub

    Private Sub frmSendSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ini()

        ' Tot is the number of progress steps, one per list entry or table row. For example, 2
        ' cars and 1 manual address give a maximum of 3.
        Dim Tot As Integer = 0
        If Not IsNothing(CarList) Then
            Tot = CarList.Count
        End If
        If Not IsNothing(OwnerList) Then
            Tot += OwnerList.Count
        End If
        If Not IsNothing(CompanyList) Then
            Tot += CompanyList.Count
        End If
        If Not IsNothing(UserInfo) Then
            Tot += UserInfo.Rows.Count
        End If
        If Not IsNothing(UserInfo2) Then
            Tot += UserInfo2.Rows.Count
        End If
        If Not IsNothing(ManualList) Then
            Tot += ManualList.Count
        End If
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = Tot
        ProgressBar1.Value = 0

        ' The label shows the first item as in progress rather than 0 done; AddMessage rewrites it
        ' after each send.
        lblPercent.Text = "1/" & Tot
        ' With no recipients at all, no thread starts and the form is marked finished at once.
        If ProgressBar1.Maximum = 0 Then
            OnFinish(sender, e)
            Return
        End If
        If Not IsNothing(myThread) Then
            myThread.Abort()
            myThread = Nothing
        End If
        ' Started with no argument, so DoSend receives Nothing in obj.
        myThread = New Thread(AddressOf DoSend)
        ' A background thread does not keep the process alive if the form's owner exits mid-send.
        myThread.IsBackground = True
        myThread.Start()
    End Sub
    ''' <summary>
    ''' Builds the string-typed grid table; the grid does not auto-generate columns, so the designer
    ''' columns bind to these names.
    ''' </summary>
    Private Sub ini()
        Try
            Tbl = New DataTable
            Dim dc As DataColumn
            Dim names() As String = {"Phone", "Message", "Memo", "AddDate", "IsSuccess", "Note"}

            For Each s As String In names
                dc = New System.Data.DataColumn
                With dc
                    .ColumnName = s
                    .DataType = GetType(String)
                End With

                Tbl.Columns.Add(dc)

            Next

            DataGridView1.DataSource = Tbl
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends in a fixed order: owners (DepType 0), companies (1), cars (2), manual addresses, then
    ''' both user tables. Each ID list is matched against a full first page of its source table.
    ''' </summary>
    Private Sub DoSend(ByVal obj As Object)
        Try

            Dim dt As DataTable = Nothing
            If Not IsNothing(OwnerList) Then
                dt = DBStore.LoadHousePage(1, Integer.MaxValue, String.Empty, 0, Nothing)
                Send(OwnerList, dt, 0)
            End If
            If Not IsNothing(CompanyList) Then
                dt = DBStore.LoadCompanyPage(1, Integer.MaxValue, String.Empty, 0, Nothing)
                Send(CompanyList, dt, 1)
            End If
            If Not IsNothing(CarList) Then
                dt = DBStore.LoadCarPlacePage(1, Integer.MaxValue, String.Empty, 0, Nothing)
                Send(CarList, dt, 2)
            End If
            If Not IsNothing(ManualList) Then
                SendDirect(ManualList)
            End If
            If Not IsNothing(UserInfo) Then
                Send(UserInfo, UserInfoType)
            End If
            If Not IsNothing(UserInfo2) Then
                Send(UserInfo2, UserInfoType2)
            End If
            ' OnFinish is queued before the self-close so the cancel handler sees IsDone set.
            BeginInvoke(New EventHandler(AddressOf OnFinish))
            If IsBackground Then
                btnCancel_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ' OnError receives the exception text as sender; EventArgs goes with it, as Mono runs an
            ' EventHandler only when both arguments are given.
            BeginInvoke(New EventHandler(AddressOf OnError), ex.Message, EventArgs.Empty)
            ' On failure in background mode the form is still marked finished and closed, after
            ' OnError has been queued.
            If IsBackground Then
                BeginInvoke(New EventHandler(AddressOf OnFinish))
                btnCancel_Click(Nothing, Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sends to IDs from a list: each ID is matched against the Did column by a linear scan, and
    ''' the first matching row wins. Every ID yields one log entry and one progress step, whether or
    ''' not it was found or sent.
    ''' </summary>
    Private Sub Send(ByVal lst As List(Of ULong), ByVal T As DataTable, ByVal DepType As Integer)
        T.PrimaryKey = {T.Columns("ID")}
        For Each Id As ULong In lst
            Dim En As New DBData.SMSLog
            With En
                .SendReason = SendReason
                .PersonID = Id
                .DepType = DepType
                .Message = SMSMessage
                .LogType = SendT

            End With
            Dim Row As DataRow = Nothing
            For Each r As DataRow In T.Rows
                If r.Item("Did") = Id Then
                    Row = r
                    Exit For
                End If
            Next
            If IsNothing(Row) Then
                En.IsSuccess = False
                En.Note = "未找到相关信息"
            Else
                ' Once a row is found, the logged PersonID is taken from the row's ID column
                ' rather than the list value.
                En.PersonID = CType(Row.Item("ID"), ULong)
                En.Memo = Convert.ToString(Row.Item("Department"))

                ' SMS always reads OwnerPhone. Email reads Email for owners and companies, or
                ' CarUserEmail for cars; any other DepType leaves the address empty.
                Select Case SendT
                    Case DBData.SMSLog.TypeOfLog.SMS
                        En.Phone = Convert.ToString(Row.Item("OwnerPhone"))
                    Case DBData.SMSLog.TypeOfLog.Email
                        Select Case DepType
                            Case 0, 1
                                En.Phone = Convert.ToString(Row.Item("Email"))
                            Case 2
                                En.Phone = Convert.ToString(Row.Item("CarUserEmail"))

                        End Select
                End Select
                ' An empty address is logged as a failure without calling the sender, with a note
                ' naming the missing field.
                If String.IsNullOrEmpty(En.Phone) Then
                    En.IsSuccess = False
                    Select Case SendT
                        Case DBData.SMSLog.TypeOfLog.SMS
                            En.Note = "未设置手机号码"
                        Case DBData.SMSLog.TypeOfLog.Email
                            En.Note = "未设置邮件地址"
                    End Select

                Else

                    Dim Errormessage As String = String.Empty
                    Select Case SendT
                        Case DBData.SMSLog.TypeOfLog.SMS
                            ' The sender reports failure by returning False and filling
                            ' Errormessage, which becomes the log note.
                            If Not Pool.SMSCenter.Send(En.Phone, SMSMessage, Errormessage) Then
                                En.IsSuccess = False
                                En.Note = Errormessage
                            Else
                                En.IsSuccess = True

                            End If
                        Case DBData.SMSLog.TypeOfLog.Email
                            If Not Pool.MailCenter.Send(En.Phone, SMSMessage, Errormessage) Then
                                En.IsSuccess = False
                                En.Note = Errormessage

                            Else
                                En.IsSuccess = True

                            End If
                    End Select

                End If
            End If
            ' The log table follows the channel: SMS entries go to WriteSMSLog and email entries
            ' to WriteEmailLog.
            Select Case SendT
                Case DBData.SMSLog.TypeOfLog.SMS
                    DBStore.WriteSMSLog(En)
                Case DBData.SMSLog.TypeOfLog.Email
                    DBStore.WriteEmailLog(En)
            End Select
            AddMessage(En)
        Next

    End Sub
    ''' <summary>
    ''' Sends to addresses typed in by hand, with PersonID and DepType set to 0.
    ''' </summary>
    Private Sub SendDirect(ByVal lst As List(Of String))
        For Each ApperName As String In lst
            ' Empty entries are skipped with no log, no grid row and no progress step, though Load
            ' counted them in the total.
            If String.IsNullOrEmpty(ApperName) Then
                Continue For
            End If
            Dim En As New DBData.SMSLog
            With En
                .SendReason = SendReason
                .PersonID = 0
                .DepType = 0
                .Message = SMSMessage
                .LogType = SendT
                .Phone = ApperName

            End With
            Dim Errormessage As String = String.Empty
            Select Case SendT
                Case DBData.SMSLog.TypeOfLog.SMS
                    En.Memo = "手动填写的号码"
                    If Not Pool.SMSCenter.Send(En.Phone, SMSMessage, Errormessage) Then
                        En.IsSuccess = False
                        En.Note = Errormessage
                    Else
                        En.IsSuccess = True
                    End If
                Case DBData.SMSLog.TypeOfLog.Email
                    En.Memo = "手动填写的收件人"
                    If Not Pool.MailCenter.Send(En.Phone, SMSMessage, Errormessage) Then
                        En.IsSuccess = False
                        En.Note = Errormessage
                    Else
                        En.IsSuccess = True
                    End If
            End Select
            Select Case SendT
                Case DBData.SMSLog.TypeOfLog.SMS
                    DBStore.WriteSMSLog(En)
                Case DBData.SMSLog.TypeOfLog.Email
                    DBStore.WriteEmailLog(En)
            End Select

            AddMessage(En)
        Next
    End Sub
    ''' <summary>
    ''' Sends to every row of a caller-supplied table, which must have ID, DepartmentName and the
    ''' address column for the chosen channel and DepType.
    ''' </summary>
    Private Sub Send(ByVal T As DataTable, ByVal DepType As Integer)

        For Each Row As DataRow In T.Rows
            Dim En As New DBData.SMSLog
            With En
                .SendReason = SendReason
                .PersonID = CType(Row.Item("ID"), ULong)
                .DepType = DepType
                .Message = SMSMessage
                .LogType = SendT
            End With
            ' A null department leaves Memo unset instead of failing the cast.
            If Row.Item("DepartmentName") IsNot DBNull.Value Then
                En.Memo = CType(Row.Item("DepartmentName"), String)
            End If
            Select Case SendT
                Case DBData.SMSLog.TypeOfLog.SMS
                    En.Phone = Convert.ToString(Row.Item("OwnerPhone"))
                Case DBData.SMSLog.TypeOfLog.Email
                    Select Case DepType
                        Case 0, 1
                            En.Phone = Convert.ToString(Row.Item("Email"))
                        Case 2
                            En.Phone = Convert.ToString(Row.Item("CarUserEmail"))

                    End Select
            End Select
            If String.IsNullOrEmpty(En.Phone) Then
                En.IsSuccess = False
                Select Case SendT
                    Case DBData.SMSLog.TypeOfLog.SMS
                        En.Note = "未设置手机号码"
                    Case DBData.SMSLog.TypeOfLog.Email
                        En.Note = "未设置邮件地址"
                End Select
            Else
                Dim Errormessage As String = String.Empty
                Select Case SendT
                    Case DBData.SMSLog.TypeOfLog.SMS
                        If Not Pool.SMSCenter.Send(En.Phone, SMSMessage, Errormessage) Then
                            En.IsSuccess = False
                            En.Note = Errormessage
                        Else
                            En.IsSuccess = True

                        End If
                    Case DBData.SMSLog.TypeOfLog.Email
                        If Not Pool.MailCenter.Send(En.Phone, SMSMessage, Errormessage) Then
                            En.IsSuccess = False
                            En.Note = Errormessage

                        Else
                            En.IsSuccess = True

                        End If
                End Select

            End If
            ' Unlike the other two routines, this one calls WriteSMSLog for both channels.
            DBStore.WriteSMSLog(En)
            AddMessage(En)
        Next

    End Sub
    ''' <summary>
    ''' Called from the worker; it re-queues itself on the UI thread. If the window handle does not
    ''' exist yet, the entry is dropped from the grid, but it has already been logged.
    ''' </summary>
    Private Sub AddMessage(ByVal En As DBData.SMSLog)
        If Me.InvokeRequired Then
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New AddMsg(AddressOf AddMessage), New Object() {En})
            End If

            Return

        End If
        Dim Row As DataRow = Tbl.NewRow
        With Row
            .Item("IsSuccess") = IIf(En.IsSuccess, "成功", "失败")
            .Item("Phone") = CType(En.Phone, String)
            .Item("Memo") = CType(En.Note, String)
            .Item("AddDate") = Now.ToString
        End With
        Tbl.Rows.Add(Row)

        ' The guard keeps Value from passing Maximum, which would make the progress bar throw.
        If ProgressBar1.Maximum > ProgressBar1.Value Then
            ProgressBar1.Value += 1
            lblPercent.Text = ProgressBar1.Value & "/" & ProgressBar1.Maximum

        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread via BeginInvoke, or directly from Load when there is nothing to send.
    ''' </summary>
    Private Sub OnFinish(ByVal sender As Object, ByVal e As System.EventArgs)
        IsDone = True
        btnCancel.Text = "执行完成"
        Me.Text = btnCancel.Text
    End Sub
    ''' <summary>
    ''' In background mode no dialog is shown; the error text is written to the log under a
    ''' channel-specific heading instead.
    ''' </summary>
    Private Sub OnError(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsBackground Then
            Select Case SendT
                Case DBData.SMSLog.TypeOfLog.SMS
                    Pool.Func.WriteLog("发送短信", sender.ToString)
                Case DBData.SMSLog.TypeOfLog.Email
                    Pool.Func.WriteLog("发送邮件", sender.ToString)
            End Select
            Return
        End If

        MessageBox.Show(sender.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
