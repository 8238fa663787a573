' Runs the owner fee screen. A house is picked through a search dialog or a card read,
' GetHouseInfo fills the house fields and sets HouseID, and RefreshLatestFee reloads the latest
' property fee, the previous water and power readings, the history grids and the log. HouseID is
' shared state: the property fee, undo and print handlers and the water payment refuse to run
' unless it is above zero, and GetHouseInfo resets it to 0 when no house matches. Property fees
' are worked out live from month count, fee ratio, house size and discount into text boxes, which
' btnFee_Click reads back and saves through DBStore. Water fees take usage from two meter readings
' and are written, undone and printed with direct SQL on DetailFeeOwnerWater, where an undo adds a
' negated row and marks the original instead of deleting it.
Imports TaldaLia
Imports System.Data.SqlClient
Imports Pool
Imports SOLLEDEX.BLL

Partial Public Class frm_Fee_Owner
    Inherits System.Windows.Forms.Form
    Implements IForm

#Region " 缴费信息显示 "

    ''' <summary>
    ''' Shows the newest property fee for HouseID. With none, the start date stays editable;
    ''' otherwise it is set to the last expiry and locked, so a new period continues where the old
    ''' one ended. The amount box also serves as the has-a-record test in btnUnFee_Click and
    ''' btnPrint_Click.
    ''' </summary>
    Private Sub RefreshLatestFee()
        Dim rt As DBData.DetailFeeOwner
        rt = DBStore.GetLatestOwnerFeeDetail(Me.HouseID)
        If IsNothing(rt) Then
            txtHouseLatestFeeAmount.Text = String.Empty
            txtHouseLatestFeeDate.Text = String.Empty
            txtHouseExpireDate.Text = String.Empty
            dtpStartDate.Enabled = True
        Else
            With rt
                txtHouseLatestFeeAmount.Text = .Amount
                txtHouseLatestFeeDate.Text = .AddDate.ToString("d")
                txtHouseExpireDate.Text = .ExpireDate.ToString("d")
                dtpStartDate.Value = .ExpireDate
                dtpStartDate.Enabled = False
            End With
        End If

        '刷新所有信息
        RefreshLog()
        ' Previous readings come from the latest normal water and power rows only. The boxes are
        ' cleared when none exists.
        Dim shuifeidatatable As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerWater where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        ' The edtsc boxes hold the previous reading that edtAmount_TextChanged subtracts from.
        ' Their date decides whether btn_feeWater_Click writes NULL for the previous reading date.
        If shuifeidatatable.Rows.Count > 0 Then
            Me.edtscchaobiaoDate.Text = shuifeidatatable.Rows(0)("chaobiaoDate").ToString
            Me.edtscFeeValue.Text = shuifeidatatable.Rows(0)("FeeValue").ToString
        Else
            Me.edtscchaobiaoDate.Text = String.Empty
            Me.edtscFeeValue.Text = String.Empty
        End If
        ' Power keeps peak (FeeValue) and valley (FeeValueGu) readings apart, so both previous
        ' readings are loaded.
        Dim DianfeiDataTable As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerPower where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        If DianfeiDataTable.Rows.Count > 0 Then
            Me.edtscchaobiaoDatePower.Text = DianfeiDataTable.Rows(0)("chaobiaoDate").ToString
            Me.edtscFeeValuePower.Text = DianfeiDataTable.Rows(0)("FeeValue").ToString
            Me.edtscFeeValueGuPower.Text = DianfeiDataTable.Rows(0)("FeeValueGu").ToString
        Else
            Me.edtscchaobiaoDatePower.Text = String.Empty
            Me.edtscFeeValuePower.Text = String.Empty
            Me.edtscFeeValueGuPower.Text = String.Empty
        End If
        RefreshLatestFeeWater()
        RefreshLatestFeePower()
        RefreshLatestFeeCommon()
        ' Lists the distinct common fee types other than '0' and '1' as choices for cbx_feeStyle.
        ' RefreshLatestFeeCommon shows those two codes as water and power.
        Dim ZongheFeeDataTable As DataTable = DBCommon.GetDatatable("select feeStyle from DetaiFeeCommon where feeStyle not in('0','1') group by feeStyle")

        Me.cbx_feeStyle.DisplayMember = "feeStyle"
        Me.cbx_feeStyle.ValueMember = "feeStyle"
        Me.cbx_feeStyle.DataSource = ZongheFeeDataTable
    End Sub
    ''' <summary>
    ''' Binds the ten newest water rows of every flag, so undone rows and their negative undo rows
    ''' appear beside normal ones. The Chinese aliases become the grid headers, and Flag 0, 1 and 2
    ''' show as normal, undone and undo record.
    ''' </summary>
    Private Sub RefreshLatestFeeWater()
        Dim LatestTable As DataTable = DBCommon.GetDatatable("select top 10 scchaobiaoDate 上次抄表日期,scFeeValue 上次抄表度数,chaobiaoDate 本次抄表日期,FeeValue 本次抄表度数,FeeWaterValue 本次用水量,Amount 单价,AmountTotal 缴费总额,AddDate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员 from DetailFeeOwnerWater where HouseID=" & Me.HouseID & " order by AddDate DESC")
        Me.dgv_waterlist.DataSource = LatestTable
    End Sub
    ''' <summary>
    ''' Works like the water grid, except that previous and current readings, usage and unit price
    ''' are each split into peak and valley columns.
    ''' </summary>
    Private Sub RefreshLatestFeePower()
        Dim LatestTable As DataTable = DBCommon.GetDatatable("select top 10 scchaobiaoDate 上次抄表日期,scFeeValue 上次抄表度数_峰,scFeeValuegu 上次抄表度数_谷,chaobiaoDate 本次抄表日期,FeeValue 本次抄表度数_峰,FeeValuegu 本次抄表度数_谷,FeePowerValue 本次用电量_峰,FeePowerValuegu 本次用电量_谷,Amount 单价_峰,Amountgu 单价_谷,AmountTotal 缴费总额,AddDate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员 from DetailFeeOwnerPower where HouseID=" & Me.HouseID & " order by AddDate DESC")
        Me.dgv_powerlist.DataSource = LatestTable
    End Sub
    ''' <summary>
    ''' Shows the ten newest common fee rows. feeStyle '0' and '1' are shown as water and power, and
    ''' any other code as itself.
    ''' </summary>
    Private Sub RefreshLatestFeeCommon()
        Dim LatestTable As DataTable = DBCommon.GetDatatable("select top 10 fcIndate 起缴日期,fcOutdate 截至日期,fcFee 缴费总额,adddate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员,case feeStyle when '0' then '水费' when '1' then '电费' else feeStyle end as 类型 from DetaiFeeCommon where HouseID=" & Me.HouseID & " order by AddDate DESC")
        Me.dgv_commonlist.DataSource = LatestTable
    End Sub
    ''' <summary>
    ''' Loads the house's log into LogCtr; DoEvents first lets pending paint messages run. A failure
    ''' is only shown, so RefreshLatestFee carries on with the other panels.
    ''' </summary>
    Private Sub RefreshLog()
        Try
            Application.DoEvents()
            LogCtr.LoadDataByHouseID(Me.HouseID)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' FindStr is an extra filter clause handed to DBStore.LoadHousePage. Only the first row of the
    ''' first page of 50 is used, so a filter matching several houses takes whichever comes first.
    ''' </summary>
    Private Sub GetHouseInfo(ByVal FindStr As String)
        Dim resulttbl As DataTable = DBStore.LoadHousePage(1, 50, FindStr, 0, Nothing)
        If resulttbl.Rows.Count > 0 Then
            With resulttbl.Rows(0)
                txtHouseNo.Text = .Item("HNo")
                txtHouseSIze.Text = .Item("HSize")
                txtHouseUsername.Text = .Item("OwnerName")
                txtHousePhone.Text = .Item("OwnerPhone")
                txtHouseStyle.Text = .Item("HStyle")
                txtHouseEmail.Text = .Item("Email")
                txtHouseFamilyPhone.Text = .Item("FamilyPhone")
                If Not .Item("HJFDate") Is DBNull.Value Then
                    txtHouseJFDate.Text = .Item("HJFDate")
                Else
                    txtHouseJFDate.Text = String.Empty
                End If
                txtHouseLife.Text = .Item("HLife")
                ' txtMonthCount_TextChanged and btnFee_Click read the ratio from this combo's
                ' SelectedValue, so it must be set here before any fee is computed.
                cmbHouseFeeRatio.SelectedValue = .Item("HFeeRatio")
                txtHouseFeeRatio.Text = cmbHouseFeeRatio.Text
                txtHouseIsRent.Text = GetHouseRentStatusString(.Item("HRentState"))
                ' HouseID changes only on a match. Clearing the month count then fires
                ' txtMonthCount_TextChanged, which empties the amount computed for the previous
                ' house.
                HouseID = .Item("ID")
                txtMonthCount.Text = String.Empty
            End With
        Else
            ' With 0, the property fee, undo and print handlers and the water payment stop at
            ' their house check until a house is chosen.
            HouseID = 0
            MessageBox.Show("未找到相关信息")
        End If

        ' The refresh runs in both branches, reloading every panel for the current HouseID.
        Application.DoEvents()
        RefreshLatestFee()
    End Sub
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' The dialog is limited to owner houses. Its SelectedHouseID becomes a House.ID filter for
        ' GetHouseInfo.
        Dim fd As New frmFindHouse(TypeOfDepartment.Owner)
        Dim rv As ULong
        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rv = fd.SelectedHouseID
            GetHouseInfo(" AND House.ID=" & rv)
        End If
    End Sub

    Private Sub btnReadCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadCard.Click
        Try
            Dim UnitNumber, sFindStr As String
            UnitNumber = String.Empty
            ' On failure ReadCardNo hands its error text back through sFindStr, which is shown as
            ' is. On success UnitNumber holds the card number.
            Dim rv As Boolean = MifareCenter.ReadCardNo(UnitNumber, sFindStr)
            If False = rv Then
                MessageBox.Show(sFindStr)
                Exit Sub
            End If
            ' The house is found through the department of the first person holding this card with
            ' DepType 0 or 1. Single quotes are doubled so the card number stays inside the string
            ' literal.
            sFindStr = " AND House.Department IN(select top 1 Department from Persons where CardNo='" & Replace(UnitNumber, "'", "''") & "' and DepType IN(0,1))"
            GetHouseInfo(sFindStr)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 缴费方式1 pays what the month calculation left in txtFeeValue1 and txtExpireDate; 缴费方式2 pays
    ''' the amount typed up to the chosen date. The period starts at dtpStartDate, which is locked to
    ''' the last expiry once the house has paid.
    ''' </summary>
    Private Sub btnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFee.Click
        If Not HouseID > 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        Dim VO As New DBData.DetailFeeOwner
        With VO
            .HouseID = HouseID
            .BeginDate = dtpStartDate.Value.Date
            If radFee1.Checked Then
                ' txtFeeValue1 is filled only by a successful month calculation, so an empty box
                ' means there is no valid month count yet; the focus therefore goes to the month
                ' box.
                If String.IsNullOrEmpty(txtFeeValue1.Text) Then
                    MessageBox.Show("请输入缴费月数")
                    txtMonthCount.Focus()
                    Exit Sub
                End If
                .FeeStyle = TypeOfFeeStyle.Monthly
                .FeeID = cmbHouseFeeRatio.SelectedValue
                ' The unit rate stored with the fee is the FValue of the ratio row whose FID
                ' matches the chosen ratio.
                .FeeValue = FeeRatioTbl.Select("FID=" & .FeeID)(0)("FValue")
                ' RawAmount keeps the month count as typed, while Amount is the discounted charge.
                .RawAmount = txtMonthCount.Text
                .Amount = txtFeeValue1.Text
                .ExpireDate = CDate(txtExpireDate.Text)
                If Not String.IsNullOrEmpty(txtDiscountValue.Text.Trim) Then
                    ' 个月 (index 0) is TypeOfDiscount.Months, 金额 (index 1) TypeOfDiscount.Money.
                    .DiscountType = cmbDiscountUnit.SelectedIndex + 1
                    .DiscountAmount = txtDiscountValue.Text
                    .Memo = "折扣" & txtDiscountValue.Text.Trim & cmbDiscountUnit.Text
                End If
            Else
                ' Free payment needs an amount between 0.01 and 99999999 and an end date strictly
                ' after the start, so a zero-length period is refused.
                If Not Verify.IsNumericInRangeInTextBoxAndNotEmpty(txtFeeValue2, 0.01, 99999999) Then Exit Sub
                If dtpExpireDate.Value.Date <= .BeginDate Then
                    MessageBox.Show("截至日期必须晚于起缴日期")
                    Exit Sub
                End If
                .FeeStyle = TypeOfFeeStyle.DirectCash
                .Amount = txtFeeValue2.Text
                .ExpireDate = dtpExpireDate.Value.Date
            End If
            .DepType = TypeOfDepartment.Owner
            .OwnerDep = CurrentDep
            .UserName = txtHouseUsername.Text.Trim
        End With
        ' The confirmation shows CurrentDep, which is also stored as OwnerDep.
        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" & vbNewLine & vbNewLine & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            ' If AddOwnerFee throws, the inputs are kept so the operator can try again.
            DBStore.AddOwnerFee(VO)
            RefreshLatestFee()
            ' Clearing the month count clears the amount and expiry worked out from it.
            txtMonthCount.Text = String.Empty
            txtFeeValue2.Text = String.Empty
            If MessageBox.Show("缴费成功，打印缴费凭条吗?", "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Printing reuses btnPrint_Click, which reloads the newest fee from the database,
                ' so the slip shows the stored record.
                btnPrint_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Undo is handed to DBStore.DeleteOwnerLatestFee with the house and department. The refresh
    ''' afterwards brings the start date and latest-fee boxes in line with whatever record is now
    ''' newest.
    ''' </summary>
    Private Sub btnUnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnFee.Click
        If Not HouseID > 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        ' An empty latest-fee box, as left by RefreshLatestFee, means the house has no property
        ' fee to undo.
        If String.IsNullOrEmpty(txtHouseLatestFeeAmount.Text) Then
            MessageBox.Show("无缴费记录")
            Exit Sub
        End If
        If MessageBox.Show("只能撤销最后一次的缴费记录，确定撤销最后一次缴费吗?" & vbNewLine & vbNewLine & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Try
            DBStore.DeleteOwnerLatestFee(HouseID, CurrentDep)
            RefreshLatestFee()
            MessageBox.Show("撤销成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If Not HouseID > 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtHouseLatestFeeAmount.Text) Then
            MessageBox.Show("无缴费记录")
            Exit Sub
        End If
        Try
            ' The slip is built from the stored record, with the owner name and department taken
            ' from the screen.
            Dim VO As DBData.DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
            With VO
                .UserName = txtHouseUsername.Text.Trim
                .OwnerDep = CurrentDep
            End With
            PrintOwnerFee.Print(VO, "住宅物业缴费凭条")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so it runs twice per switch: once for the button being cleared
    ''' and once for the one being set. Each panel follows its own radio, and the focus moves to the
    ''' first input of the active one.
    ''' </summary>
    Private Sub radFee1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFee1.CheckedChanged, radFee2.CheckedChanged
        pnlFee1.Enabled = radFee1.Checked
        pnlFee2.Enabled = radFee2.Checked
        If pnlFee1.Enabled = True Then
            txtMonthCount.Focus()
            txtMonthCount.SelectAll()
        ElseIf pnlFee2.Enabled = True Then
            txtFeeValue2.Focus()
            txtFeeValue2.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the property fee from scratch. The three derived boxes are cleared first, so any
    ''' early exit leaves them empty and btnFee_Click then refuses payment method 1.
    ''' </summary>
    Private Sub txtMonthCount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonthCount.TextChanged
        Me.txtShouldFee.Text = String.Empty
        Me.txtFeeValue1.Text = String.Empty
        Me.txtExpireDate.Text = String.Empty

        If String.IsNullOrEmpty(txtMonthCount.Text) Then Exit Sub

        If Not HouseID > 0 Then
            MessageBox.Show("请先选择物业")
            ' Clearing the text fires this handler again, which then stops at the empty check.
            txtMonthCount.Text = String.Empty
            Exit Sub
        End If
        If IsNothing(cmbHouseFeeRatio.SelectedValue) Then Exit Sub
        If String.IsNullOrEmpty(txtMonthCount.Text.Trim) Then Exit Sub
        ' The month count must be between 1 and 255.
        If Not Verify.IsNumericInRangeInTextBoxAndNotEmpty(txtMonthCount, 1, 255) Then Exit Sub
        Try
            Dim MonthCount As Integer = txtMonthCount.Text
            If String.IsNullOrEmpty(cmbHouseFeeRatio.SelectedValue) Then
                MessageBox.Show("该物业未设定费率，请选择""缴费方式2(自由缴费)""")
                Exit Sub
            End If
            Dim FeeRatioID As ULong = cmbHouseFeeRatio.SelectedValue
            Dim FeeRatio As Decimal = 0
            ' FeeRatioTbl maps a ratio FID to its FValue, which is multiplied by area and months
            ' below. The first matching row wins.
            For Each fr As DataRow In FeeRatioTbl.Rows
                If fr("FID") = FeeRatioID Then
                    FeeRatio = fr("FValue")
                    Exit For
                End If
            Next
            Dim HouseSize As Decimal = txtHouseSIze.Text
            If HouseSize <= 0 Then
                MessageBox.Show("请设置房屋面积")
                Exit Sub
            End If
            ' For example, a rate of 1.5, a size of 80 and 3 months give 360, shown as 360.00 in
            ' txtShouldFee. CheckDiscount later works from this undiscounted figure.
            Dim val As Double = FeeRatio * HouseSize * MonthCount
            txtShouldFee.Text = Format(val, "0.00")

            If Not String.IsNullOrEmpty(txtDiscountValue.Text.Trim) Then
                Dim DiscountValue As Decimal = txtDiscountValue.Text
                Select Case cmbDiscountUnit.SelectedIndex
                    Case 0
                        ' Discount unit 0 means months off. Fractional months are kept as
                        ' given, so 3 months with 1 off charges 1.5 × 80 × 2 =
                        ' 240.
                        Dim MonthCount2 As Decimal = MonthCount - DiscountValue
                        val = FeeRatio * HouseSize * MonthCount2
                    Case 1
                        ' A money discount is taken off the undiscounted total: 360 with 50 off
                        ' gives 310.
                        val = val - DiscountValue
                    Case Else
                        MessageBox.Show("请选择折扣类型")
                        Exit Sub
                End Select
            End If

            ' Math.Round rounds to one decimal with ties to even by default, so 12.25 becomes
            ' 12.2.
            val = Math.Round(val, 1)
            ' A zero or negative result clears the discount. That change fires CheckDiscount,
            ' which puts the undiscounted total back in txtFeeValue1 while the expiry stays empty.
            If val <= 0 Then
                MessageBox.Show("折扣不正确")
                Me.txtDiscountValue.Text = String.Empty
                Me.txtDiscountValue.Focus()
                Exit Sub
            End If
            txtFeeValue1.Text = val
            Dim StartDate As Date = dtpStartDate.Value
            ' The expiry is the start plus whole months. AddMonths keeps the day of month and
            ' clamps it, so a start on the 31st plus one month ends on the last day of a shorter
            ' month.
            txtExpireDate.Text = StartDate.AddMonths(MonthCount).ToString("d")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub cmbDiscountUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDiscountUnit.SelectedIndexChanged
        CheckDiscount()
    End Sub
    Private Sub txtDiscountValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountValue.TextChanged
        CheckDiscount()
    End Sub
    ''' <summary>
    ''' Reapplies only the discount when its value or unit changes. It works from txtShouldFee, so
    ''' repeated edits never stack. Without a computed fee it clears the payable amount; with no
    ''' discount the payable amount is the undiscounted total.
    ''' </summary>
    Private Sub CheckDiscount()
        Try
            If String.IsNullOrEmpty(Me.txtShouldFee.Text) Then
                txtFeeValue1.Text = String.Empty
                Exit Sub
            End If
            If String.IsNullOrEmpty(Me.txtDiscountValue.Text) Then
                If Not String.IsNullOrEmpty(Me.txtShouldFee.Text) Then txtFeeValue1.Text = txtShouldFee.Text
                Exit Sub
            End If
            Dim val As Decimal = Me.txtShouldFee.Text
            Dim Discount As Decimal = Me.txtDiscountValue.Text
            ' Any other unit index, such as none selected, leaves the total undiscounted.
            Select Case cmbDiscountUnit.SelectedIndex
                ' Months off are priced at the house's rate and size. At rate 1.5 and size 80, 360
                ' with 1 month off gives 360 − 120 = 240, the same as recounting the months.
                Case 0
                    Dim FeeRatioID As Integer = cmbHouseFeeRatio.SelectedValue
                    For Each feertv As DataRow In FeeRatioTbl.Rows
                        If feertv("FID") = FeeRatioID Then
                            Dim FeeRatio As Decimal = feertv("FValue")
                            Dim HouseSize As Decimal = Me.txtHouseSIze.Text
                            val = val - FeeRatio * HouseSize * Discount
                        End If
                    Next
                Case 1
                    val = val - Discount
            End Select
            ' Here val is Decimal, so rounding to one decimal with ties to even turns 123.45 into
            ' 123.4.
            val = Math.Round(val, 1)
            If val <= 0 Then
                MessageBox.Show("折扣不正确")
                ' Clearing the discount re-enters this method through
                ' txtDiscountValue_TextChanged, which restores the undiscounted total.
                Me.txtDiscountValue.Text = String.Empty
                Exit Sub
            End If
            txtFeeValue1.Text = val
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region " ================== 设置权限 ================== "
    ''' <summary>
    ''' Without read access all the listed buttons are disabled. Without write access all but the
    ''' property slip print button are disabled. Print access separately controls that button.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Acc.Read Then
            btnFee.Enabled = False
            btnFind.Enabled = False
            btnUnFee.Enabled = False
            btnReadCard.Enabled = False
            btnPrint.Enabled = False
            btn_feeWater.Enabled = False
            btn_feeWaterUn.Enabled = False
            btn_feePower.Enabled = False
            btn_feePowerUn.Enabled = False
            btn_feeGongtan.Enabled = False
            btn_feeGongtanUn.Enabled = False
            Exit Sub
        End If
        If Not Acc.WriteDatabase Then
            btnFee.Enabled = False
            btnFind.Enabled = False
            btnUnFee.Enabled = False
            btnReadCard.Enabled = False
            btn_feeWater.Enabled = False
            btn_feeWaterUn.Enabled = False
            btn_feePower.Enabled = False
            btn_feePowerUn.Enabled = False
            btn_feeGongtan.Enabled = False
            btn_feeGongtanUn.Enabled = False
        End If
        If Not Acc.Print Then
            btnPrint.Enabled = False
        End If
    End Sub
#End Region

#Region " ------------- 水费 -------------- "
    ''' <summary>
    ''' Handles both the current reading and the unit price, so usage and total follow each edit.
    ''' </summary>
    Private Sub edtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtFeeValue.TextChanged, edtAmount.TextChanged
        Dim errorflag As Integer = 1
        Dim parsed As Double
        ' Usage and total are computed only once both the current reading and the unit price are
        ' filled in with numbers.
        If Double.TryParse(Me.edtAmount.Text, parsed) AndAlso Double.TryParse(Me.edtFeeValue.Text, parsed) Then
            errorflag = 0
        End If
        If errorflag = 0 Then
            If String.IsNullOrEmpty(Me.edtscFeeValue.Text) Then  '没有上次读数的情况，则上次读数为0
                Me.edtscFeeValue.Text = "0"
            End If
            ' A non-numeric previous reading stops the calculation and leaves usage and total as
            ' they were.
            If Not Double.TryParse(Me.edtscFeeValue.Text, parsed) Then Exit Sub
            ' A current reading below the previous one is taken to have passed 10000: previous
            ' 9950 and current 30 give 30 + 10000 − 9950 = 80.
            If Double.Parse(Me.edtFeeValue.Text) < Double.Parse(Me.edtscFeeValue.Text) Then
                Me.edtFeeWaterValue.Text = Double.Parse(Me.edtFeeValue.Text) + 10000 - Double.Parse(Me.edtscFeeValue.Text)
            Else
                Me.edtFeeWaterValue.Text = Double.Parse(Me.edtFeeValue.Text) - Double.Parse(Me.edtscFeeValue.Text)
            End If
            ' The total is usage times price to two decimals: 30 units at 2.5 gives 75.00.
            Dim FeeWarterValuenum As Double = Double.Parse(Me.edtFeeWaterValue.Text)
            Dim Amoutnum As Double = Double.Parse(Me.edtAmount.Text)
            Me.edtAmountTotal.Text = Format((FeeWarterValuenum * Amoutnum), "0.00")
        End If
    End Sub
    ''' <summary>
    ''' Saves a water payment from the edt boxes as a normal row (Flag 0) with the server time and
    ''' the logged-in user. The confirmation is asked before the inputs are checked.
    ''' </summary>
    Private Sub btn_feeWater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeWater.Click
        If Not HouseID > 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" & vbNewLine & vbNewLine & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(Me.edtAmount.Text) OrElse String.IsNullOrEmpty(Me.edtFeeValue.Text) _
            OrElse String.IsNullOrEmpty(Me.edtFeeWaterValue.Text) OrElse String.IsNullOrEmpty(Me.edtAmountTotal.Text) Then
            MsgBox("本次用水量、单价、总额不能为空")
            Exit Sub
        End If
        If Not IsNumeric(Me.edtscFeeValue.Text) OrElse Not IsNumeric(Me.edtFeeValue.Text) OrElse Not IsNumeric(Me.edtFeeWaterValue.Text) _
            OrElse Not IsNumeric(Me.edtAmount.Text) OrElse Not IsNumeric(Me.edtAmountTotal.Text) Then
            MsgBox("读数、用水量、单价、总额必须为数字")
            Exit Sub
        End If
        Dim sql As String = Nothing

        ' With no previous reading date, that column is written as NULL. The previous reading
        ' itself is still written, as 0 when edtAmount_TextChanged defaulted it.
        If String.IsNullOrEmpty(Me.edtscchaobiaoDate.Text) Then
            sql = "insert into DetailFeeOwnerWater(HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal,AddDate,Flag,Operator) values (" & Me.HouseID & _
                     "," & "NULL" & "," & SqlNumber(Me.edtscFeeValue.Text) & ",'" & Replace(Me.edtchaobiaoDate.Text, "'", "''") & "'," & SqlNumber(Me.edtFeeValue.Text) & "," & SqlNumber(Me.edtFeeWaterValue.Text) & _
                     "," & SqlNumber(Me.edtAmount.Text) & "," & SqlNumber(Me.edtAmountTotal.Text) & ",getdate(),0,'" & Replace(Func.UserName, "'", "''") & "')"
        Else
            sql = "insert into DetailFeeOwnerWater(HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal,AddDate,Flag,Operator) values (" & Me.HouseID & _
                     ",'" & Replace(Me.edtscchaobiaoDate.Text, "'", "''") & "'," & SqlNumber(Me.edtscFeeValue.Text) & ",'" & Replace(Me.edtchaobiaoDate.Text, "'", "''") & "'," & SqlNumber(Me.edtFeeValue.Text) & "," & SqlNumber(Me.edtFeeWaterValue.Text) & _
                     "," & SqlNumber(Me.edtAmount.Text) & "," & SqlNumber(Me.edtAmountTotal.Text) & ",getdate(),0,'" & Replace(Func.UserName, "'", "''") & "')"
        End If

        ' Success is reported only when exactly one row was inserted. The refresh runs either way,
        ' so the previous reading boxes move to the newest normal row.
        If 1 = DBCommon.ExecuteNonQuery(sql) Then
            MsgBox("缴费成功")
        End If
        RefreshLatestFee()
    End Sub

    ''' <summary>
    ''' Turns numeric text into a SQL literal. CDbl parses it with the current culture, and the
    ''' invariant round-trip format writes it with a dot and full precision, so a comma-decimal
    ''' culture does not change the statement. Callers check IsNumeric first.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal text As String) As String
        Return CDbl(text).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Works on the newest normal water row. It inserts a copy with AmountTotal negated and Flag 2,
    ''' then sets the original to Flag 1. The pair nets to zero in AmountTotal, and later flag 0
    ''' queries fall back to the previous payment, so a second undo steps one further back.
    ''' </summary>
    Private Sub btn_feeWaterUn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeWaterUn.Click
        Dim sql As String
        Dim shuifeidatatable As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerWater where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        If shuifeidatatable.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
        Else
            If MessageBox.Show("只能撤销最后一次缴费记录，真的撤销缴费吗?" & vbNewLine & vbNewLine & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
            ' Both statements are sent to the server as one batch through ExecuteScalar, keyed on
            ' the id read from the newest normal row.
            sql = "insert into DetailFeeOwnerWater(HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal,AddDate,Flag,Operator) " & _
                 " select HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal*-1,getdate(),2,'" & Replace(Func.UserName, "'", "''") & "' from DetailFeeOwnerWater where id=" & shuifeidatatable.Rows(0)("id").ToString & _
                 " update DetailFeeOwnerWater set flag=1 where id=" & shuifeidatatable.Rows(0)("id").ToString
            DBCommon.ExecuteScalar(sql)
            MsgBox("撤销成功")
            RefreshLatestFee()
        End If
    End Sub

    ''' <summary>
    ''' Prints a slip for the newest normal water row. The total paid goes in Amount and the meter
    ''' reading date in ExpireDate, with the owner name and department taken from the screen.
    ''' </summary>
    Private Sub btnPrintWater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintWater.Click
        Dim shuifeidatatable As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerWater where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        If shuifeidatatable.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
        Else
            Try
                Dim VO As New DBData.DetailFeeOwner
                With VO
                    .AddDate = shuifeidatatable.Rows(0)("AddDate").ToString
                    .Amount = shuifeidatatable.Rows(0)("AmountTotal").ToString
                    .FeeStyle = TypeOfFeeStyle.Water
                    .ExpireDate = shuifeidatatable.Rows(0)("chaobiaoDate").ToString
                    .UserName = txtHouseUsername.Text.Trim
                    .OwnerDep = CurrentDep
                End With

                PrintOwnerFee.Print(VO, "住宅水费缴费凭条")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
#End Region

End Class
