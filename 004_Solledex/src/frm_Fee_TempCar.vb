' Charges a temporary car card when it leaves. A card read supplies the card number and entry
' time, and the fee is looked up in the rate table by minutes parked. Charging inserts a fee
' record and then writes back to the card. If the write-back fails, the newest record for that
' card is deleted again. Shared fields link the steps: FeeTbl must be loaded by LoadData before
' ReadCard, CardNo is set only once a fee is computed, and ID holds the newest stored record,
' which undo deletes.
Option Strict On

Public Class frm_Fee_TempCar
    Implements Pool.IForm

    ''' <summary>
    ''' Rate rows; ReadCard reads FStartTime and FEndTime as minute bounds and FValue as the fee.
    ''' </summary>
    Dim FeeTbl As DataTable
    ''' <summary>
    ''' ID of the newest stored fee record for the current card, or 0 when there is none; btnUnFee
    ''' refuses to act on 0.
    ''' </summary>
    Dim ID As ULong = 0
    Dim CardNo As String = String.Empty
    ''' <summary>
    ''' When True, a successful charge closes the form with DialogResult.OK instead of staying open
    ''' for the next card.
    ''' </summary>
    Dim AutoClose As Boolean = False
    Dim LogCtr As TempCarFeeDetailControl
    ''' <summary>
    ''' Card entity passed to ReadTempCarOut and later handed to WriteBackTempCarOut, so the
    ''' write-back goes through the same entity used by the read.
    ''' </summary>
    Dim TempEn As Pool.Mifare.TempCar = Nothing

    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        LoadData()
    End Sub

    ''' <summary>
    ''' Stores the given card entity before loading rates, so a charge made without pressing the
    ''' read button still has an entity for the write-back.
    ''' </summary>
    Public Sub New(ByVal En As Pool.Mifare.TempCar, ByVal AutoClose As Boolean)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.TempEn = En
        LoadData()
        Me.AutoClose = AutoClose
    End Sub

    Private Sub frm_Fee_TempCar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Adds the log control and keeps the read button disabled unless the rate table has rows; with
    ''' an empty table or an exception it stays disabled.
    ''' </summary>
    Public Sub LoadData()
        Try
            LogCtr = New TempCarFeeDetailControl()
            With LogCtr
                .Dock = DockStyle.Fill
            End With

            pnlBottom.Controls.Add(LogCtr)

            Me.btnReadCard.Enabled = False

            FeeTbl = DBStore.LoadFeeRatioTempCar
            If FeeTbl.Rows.Count <= 0 Then
                MessageBox.Show("先先设置临时车辆费率")
                Return
            End If

            Me.btnReadCard.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFee.Click
        Try
            Try
                If String.IsNullOrEmpty(txtCardNo.Text) Then
                    MessageBox.Show("请读卡")
                    Me.btnReadCard.Focus()
                    Return
                End If

                If String.IsNullOrEmpty(txtFee.Text) Then
                    MessageBox.Show("未能计算出金额，请重新读卡")
                    Me.btnReadCard.Focus()
                    Return
                End If

                Me.btnFee.Enabled = False
                Application.DoEvents()
                ' This local shadows the TempEn field; the write-back below uses the field through
                ' Me.TempEn.
                Dim TempEn As New DBData.DetailFeeTempCar
                With TempEn
                    .CardNo = Me.CardNo
                    .Amount = CDec(txtFee.Text)
                    .FeeID = 0
                    .InTime = CDate(txtInTime.Text)
                    .OutTime = CDate(txtOutTime.Text)
                    .Memo = String.Format("临时卡缴费")
                End With

                DBStore.AddTempCarFee(TempEn)
                Dim Err As String = String.Empty
                Dim Sql As String = String.Empty
                ' The record was already inserted, so a failed write-back is undone by deleting
                ' the highest ID for this card number; single quotes are doubled for the SQL
                ' literal.
                If Not Pool.MifareCenter.WriteBackTempCarOut(Me.TempEn, Err) Then
                    Sql = String.Format("delete from DetailFeeTempCar where ID=(select top 1 ID from DetailFeeTempCar where CardNo=N'{0}' order by ID DESC)", Replace(TempEn.CardNo, "'", "''"))
                    Pool.DBCommon.ExecuteNonQuery(Sql)
                    MessageBox.Show(Err)
                    Return
                Else
                    MessageBox.Show("缴费成功!")
                End If

                ClearText()
                If AutoClose Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    Me.btnReadCard.Focus()
                    RefreshLatest()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Finally
            ' Runs on every path, including the early Returns, so the charge button is always
            ' re-enabled.
            Me.btnFee.Enabled = True
        End Try
    End Sub

    Private Sub btnReadCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadCard.Click
        Try
            Try
                Me.btnReadCard.Enabled = False
                CardNo = String.Empty
                ClearText()
                Application.DoEvents()

                Dim Err As String = String.Empty
                If Not Pool.MifareCenter.ReadTempCarOut(TempEn, Err) Then
                    MessageBox.Show(Err)
                    Return
                End If

                ' When the card fails this check the form stays cleared and no fee is computed.
                If Not Law.IsCardNoInLaw(TempEn.CardNo, True) Then
                    Exit Sub
                End If

                ReadCard(TempEn.CardNo, TempEn.InTime)
            Catch ex As Exception
                ID = 0
                MessageBox.Show(ex.Message)
            End Try
        Finally
            Me.btnReadCard.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The first row whose inclusive range holds the minutes sets the fee. If no row matches, stays
    ''' longer than the largest FEndTime pay that row's fee, and other stays pay the fee of the row
    ''' with the smallest FStartTime. For example, with rows 0–30 at 5 and 60–120 at 10, 45 minutes
    ''' matches nothing and is not above 120, so it pays 5. 200 minutes pays 10.
    ''' </summary>
    Public Sub ReadCard(ByVal CardNo As String, ByVal InTime As DateTime)
        Try
            Me.btnReadCard.Enabled = False
            Me.CardNo = String.Empty
            ClearText()
            Application.DoEvents()

            Me.txtCardNo.Text = CardNo
            Dim NowTime As DateTime = DateAndTime.Now
            Me.txtInTime.Text = InTime.ToString
            Me.txtOutTime.Text = NowTime.ToString

            ' DateDiff in minutes counts minute boundaries crossed, not elapsed seconds divided by
            ' 60.
            Dim InAm As Integer = CInt(DateDiff(DateInterval.Minute, InTime, NowTime))

            Dim Fee As Integer = Integer.MinValue
            Dim MaxEndTime As Integer = 0
            Dim MinStartTime As Integer = Integer.MaxValue
            Dim MaxFee As Decimal = 0
            Dim MinFee As Decimal = 0
            For Each r As DataRow In FeeTbl.Rows
                Dim StartTime As Integer = CInt(r("FStartTime"))
                Dim EndTime As Integer = CInt(r("FEndTime"))
                If InAm >= StartTime AndAlso InAm <= EndTime Then
                    Fee = CInt(r("FValue"))
                    Exit For
                End If

                If MinStartTime > StartTime Then
                    MinStartTime = StartTime
                    MinFee = CDec(r("FValue"))
                End If
                If MaxEndTime < EndTime Then
                    MaxEndTime = EndTime
                    MaxFee = CDec(r("FValue"))
                End If
            Next

            ' Integer.MinValue marks that no range matched; FValue is truncated by CInt in both
            ' paths.
            If Fee = Integer.MinValue Then
                If InAm > MaxEndTime Then
                    Fee = CInt(MaxFee)
                Else
                    Fee = CInt(MinFee)
                End If
            End If

            Me.txtFee.Text = CStr(Fee)

            ' Assigned only after the fee is shown, so an exception above leaves CardNo empty and
            ' blocks undo.
            Me.CardNo = CardNo

            RefreshLatest()
        Catch ex As Exception
            ID = 0
            MessageBox.Show(ex.Message)
        Finally
            Me.btnReadCard.Enabled = True
        End Try
    End Sub

    Private Sub RefreshLatest()
        Application.DoEvents()
        ' Loads the newest stored record for the card; its ID becomes the target of undo.
        Dim DE As DBData.DetailFeeTempCar = DBStore.GetLatestTempCarFeeDetail(Me.CardNo)
        If Not IsNothing(DE) Then
            txtLastOutTime.Text = DE.OutTime.ToString("d")
            txtLastInTime.Text = DE.InTime.ToString("d")
            txtLastFee.Text = DE.Amount.ToString
            ID = DE.ID
        Else
            ID = 0
            txtLastOutTime.Text = String.Empty
            txtLastInTime.Text = String.Empty
            txtLastFee.Text = String.Empty
        End If

        RefreshLog()
    End Sub

    Private Sub RefreshLog()
        Try
            Application.DoEvents()
            LogCtr.LoadDataByCardNo(CardNo)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Also resets ID, so undo stays unavailable until RefreshLatest runs again.
    ''' </summary>
    Private Sub ClearText()
        ID = 0
        txtCardNo.Text = String.Empty
        txtFee.Text = String.Empty
        txtInTime.Text = String.Empty
        txtOutTime.Text = String.Empty

        txtLastFee.Text = String.Empty
        txtLastInTime.Text = String.Empty
        txtLastOutTime.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Needs a read card and a known newest record. After confirmation it deletes that record and
    ''' refreshes, so ID moves to the next newest record or to 0.
    ''' </summary>
    Private Sub btnUnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnFee.Click
        If String.IsNullOrEmpty(CardNo) Then
            MessageBox.Show("请读卡")
            Me.btnReadCard.Focus()
            Return
        End If
        If ID <= 0 Then
            MessageBox.Show("无缴费记录")
            Me.btnReadCard.Focus()
            Return
        End If

        Try
            If System.Windows.Forms.MessageBox.Show("确定撤销最近一次缴费吗?", "确认", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                Return
            End If

            DBStore.DeleteTempCarLatestFee(ID, CardNo)
            MessageBox.Show("撤销成功!")
            RefreshLatest()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Missing either the Read or the WriteDatabase right disables all three buttons. Having both
    ''' leaves them as they are, so the read button can remain disabled by LoadData.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Acc.Read Then
            Me.btnFee.Enabled = False
            Me.btnUnFee.Enabled = False
            Me.btnReadCard.Enabled = False
            Return
        End If

        If Not Acc.WriteDatabase Then
            Me.btnFee.Enabled = False
            Me.btnUnFee.Enabled = False
            Me.btnReadCard.Enabled = False
            Return
        End If
    End Sub
End Class
