' Runs the shop property-fee counter. A shop is found through the search dialog or a card read;
' GetHouseInfo fills the shop fields and sets HouseID, then RefreshLatestFee reloads the latest
' fee, the last meter values and the history grids. Every payment, undo and print handler works on
' HouseID, so GetHouseInfo must have set it first. Property fees go through DBStore, priced either
' by month count times area and rate or by a typed amount. Water fees are written to
' DetailFeeOwnerWater with direct SQL, and an undo there adds a negated copy flagged 2 and marks
' the original 1, so only Flag 0 rows count as current.
Imports TaldaLia

Partial Public Class frm_Fee_Company
    Inherits System.Windows.Forms.Form
    Implements Pool.IForm

    Private Sub ClearHouse()
        ' Setting HouseID back to 0 makes every handler's HouseID <= 0 guard refuse to pay, undo
        ' or print until another shop is loaded.
        HouseID = 0
        Me.txtHouseNo.Text = String.Empty
        Me.txtHouseSIze.Text = String.Empty
        Me.txtHouseUsername.Text = String.Empty
        Me.txtHousePhone.Text = String.Empty
        Me.txtHouseStyle.Text = String.Empty
        Me.txtHouseLife.Text = String.Empty
        Me.txtHouseFullname.Text = String.Empty
        Me.txtHouseShortname.Text = String.Empty
        Me.txtHouseProduct.Text = String.Empty
        Me.txtBossName.Text = String.Empty
        Me.txtBossPhone.Text = String.Empty
        Me.txtNote.Text = String.Empty
        Me.txtHouseExpireDate.Text = String.Empty
        Me.txtHouseFeeRatio.Text = String.Empty
        Me.txtHouseIsRent.Text = String.Empty
        Me.txtWorkTime.Text = String.Empty

    End Sub
    Private Sub RefreshLatestFee()
        ' When a previous fee exists, the next period must start at its expiry, so the start
        ' picker is set to that date and locked. With no fee yet, the operator picks the start
        ' freely. An empty txtHouseExpireDate is also what btnUnFee_Click and btnPrint_Click read
        ' as "no fee record".
        Dim DetailFee As DBData.DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
        If IsNothing(DetailFee) Then
            Me.txtHouseExpireDate.Text = String.Empty
            Me.dtpStartDate.Enabled = True

        Else
            With DetailFee
                Me.txtHouseExpireDate.Text = .ExpireDate.ToString("d")
                Me.dtpStartDate.Value = .ExpireDate
                Me.dtpStartDate.Enabled = False
            End With
        End If

        Me.RefreshLog()
        ' Only Flag 0 rows are read here, so after an undo the previous normal row shows again.
        ' Its chaobiaoDate and FeeValue go into the edtsc boxes, which the water entry then uses
        ' as the starting values for the next reading.
        Dim datatable As DataTable = Pool.DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerWater where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        If datatable.Rows.Count > 0 Then
            edtscchaobiaoDate.Text = datatable.Rows(0).Item("chaobiaoDate").ToString()
            edtscFeeValue.Text = datatable.Rows(0).Item("FeeValue").ToString()
        Else
            edtscchaobiaoDate.Text = String.Empty
            edtscFeeValue.Text = String.Empty
        End If
        ' Same as the water lookup, for power, with the extra FeeValueGu column.
        Dim datatable2 As DataTable = Pool.DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerPower where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        If datatable2.Rows.Count > 0 Then
            edtscchaobiaoDatePower.Text = datatable2.Rows(0).Item("chaobiaoDate").ToString()
            edtscFeeValuePower.Text = datatable2.Rows(0).Item("FeeValue").ToString()
            edtscFeeValueGuPower.Text = datatable2.Rows(0).Item("FeeValueGu").ToString()
        Else
            edtscchaobiaoDatePower.Text = String.Empty
            edtscFeeValuePower.Text = String.Empty
            edtscFeeValueGuPower.Text = String.Empty
        End If
        RefreshLatestFeeWater()
        RefreshLatestFeePower()
        RefreshLatestFeeCommon()

        ' Fills the fee-style combo from the distinct feeStyle values in DetaiFeeCommon. Codes '0'
        ' and '1' are left out; the common-fee grid shows those two with their own labels.
        Dim DTFeeStyle As DataTable = Pool.DBCommon.GetDatatable("select feeStyle from DetaiFeeCommon where feeStyle not in('0','1') group by feeStyle")
        cbx_feeStyle.DisplayMember = "feeStyle"
        cbx_feeStyle.ValueMember = "feeStyle"
        cbx_feeStyle.DataSource = DTFeeStyle
    End Sub

    Private Sub RefreshLatestFeeWater()
        ' Shows the 10 newest water rows of any Flag. The CASE maps Flag 0, 1 and 2 to status
        ' labels, so reversed rows and their negated copies appear side by side.
        Dim dataTableWater As DataTable = Pool.DBCommon.GetDatatable("select top 10 scchaobiaoDate 上次抄表日期,scFeeValue 上次抄表度数,chaobiaoDate 本次抄表日期,FeeValue 本次抄表度数,FeeWaterValue 本次用水量,Amount 单价,AmountTotal 缴费总额,AddDate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员 from DetailFeeOwnerWater where HouseID=" & HouseID & " order by AddDate DESC")

        dgv_waterlist.DataSource = dataTableWater
    End Sub
    Private Sub RefreshLatestFeePower()
        ' Same layout as the water history, with separate columns for the FeeValue and FeeValuegu
        ' readings, usage and unit price.
        Dim dt As DataTable = Pool.DBCommon.GetDatatable("select top 10 scchaobiaoDate 上次抄表日期,scFeeValue 上次抄表度数_峰,scFeeValuegu 上次抄表度数_谷,chaobiaoDate 本次抄表日期,FeeValue 本次抄表度数_峰,FeeValuegu 本次抄表度数_谷,FeePowerValue 本次用电量_峰,FeePowerValuegu 本次用电量_谷,Amount 单价_峰,Amountgu 单价_谷,AmountTotal 缴费总额,AddDate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员 from DetailFeeOwnerPower where HouseID=" & HouseID & " order by AddDate DESC")
        dgv_powerlist.DataSource = dt
    End Sub
    Private Sub RefreshLatestFeeCommon()
        ' feeStyle codes '0' and '1' get fixed labels; any other value is shown as it is stored.
        Dim dt As DataTable = Pool.DBCommon.GetDatatable("select top 10 fcIndate 起缴日期,fcOutdate 截至日期,fcFee 缴费总额,adddate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员,case feeStyle when '0' then '水费' when '1' then '电费' else feeStyle end as 类型 from DetaiFeeCommon where HouseID=" & HouseID & " order by AddDate DESC")
        dgv_commonlist.DataSource = dt
    End Sub
    Private Sub RefreshLog()
        Try
            ' Lets pending UI messages run before the log loads. Any error is shown and swallowed,
            ' so RefreshLatestFee still goes on to the readings and grids.
            Application.DoEvents()
            LogCtr.LoadDataByHouseID(HouseID)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GetHouseInfo(ByVal FindStr As String)
        ' FindStr is a filter fragment that starts with " AND ". Only the first row of the first
        ' page of 50 is used.
        Dim House As DataTable = DBStore.LoadCompanyPage(1, 50, FindStr, 0, Nothing)


        If House.Rows.Count > 0 Then
            Dim dr As DataRow = House.Rows(0)
            Me.txtHouseNo.Text = dr("HNo")
            Me.txtHouseSIze.Text = dr("HSize")

            Me.txtHouseUsername.Text = dr("OwnerName")
            Me.txtHousePhone.Text = dr("OwnerPhone")
            Me.txtHouseStyle.Text = dr("HStyle")
            If dr("HJFDate") IsNot DBNull.Value Then
                Me.txtHouseJFDate.Text = dr("HJFDate")
            Else
                Me.txtHouseJFDate.Text = String.Empty
            End If
            Me.txtHouseLife.Text = dr("HLife")
            ' The rate combo is positioned by the stored HFeeRatio ID, and its displayed text is
            ' copied into the read-only box. The same SelectedValue later drives the month
            ' calculation and btnFee_Click.
            Me.cmbHouseFeeRatio.SelectedValue = dr("HFeeRatio")
            Me.txtHouseFeeRatio.Text = cmbHouseFeeRatio.Text

            Me.txtHouseIsRent.Text = Para.GetCompanyRentStatusString(dr("HRentState"))

            Me.txtHouseFullname.Text = dr("FullName")
            Me.txtHouseShortname.Text = dr("ShortName")
            Me.txtHouseProduct.Text = dr("Products")

            Me.txtBossName.Text = dr("BossName")
            Me.txtBossPhone.Text = dr("BossPhone")

            Me.txtNote.Text = dr("Note")
            If dr("WorkTimeBegin") IsNot DBNull.Value Then
                ' A missing start or end time is shown as Pool.PubDefine.NullDate formatted as
                ' HH:mm, so the box always holds the form "HH:mm - HH:mm".
                Me.txtWorkTime.Text = CType(dr("WorkTimeBegin"), Date).ToString("HH:mm")
            Else
                Me.txtWorkTime.Text = Pool.PubDefine.NullDate.ToString("HH:mm")
            End If

            Me.txtWorkTime.Text &= " - "
            If dr("WorkTimeEnd") IsNot DBNull.Value Then

                Me.txtWorkTime.Text &= CType(dr("WorkTimeEnd"), Date).ToString("HH:mm")
            Else

                Me.txtWorkTime.Text &= Pool.PubDefine.NullDate.ToString("HH:mm")
            End If

            ' HouseID is set only after every field is filled. Clearing txtMonthCount afterwards
            ' fires its TextChanged handler, which empties the computed amount and expiry and then
            ' stops because the box is empty.
            Me.HouseID = dr("ID")
            Me.txtMonthCount.Text = String.Empty
        Else
            ' No match resets HouseID, but the shop text boxes are not cleared here.
            ' RefreshLatestFee still runs and reloads everything for ID 0.
            HouseID = 0
            MessageBox.Show("未找到相关信息")
        End If

        Application.DoEvents()
        RefreshLatestFee()


    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim frm As New frmFindHouse(Para.TypeOfDepartment.Company)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' This is a local variable. The form's HouseID changes only when GetHouseInfo
                ' finds the row.
                Dim HouseID As ULong = frm.SelectedHouseID
                Me.GetHouseInfo(" AND House.ID=" & HouseID)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub btnReadCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadCard.Click
        Dim cardNo As String = String.Empty, err As String = String.Empty
        If Not Pool.MifareCenter.ReadCardNo(cardNo, err) Then
            MessageBox.Show(err)
            Exit Sub
        End If

        ' Picks the shop whose Department matches the first Persons row with this card number and
        ' DepType 2 or 3. Single quotes in the card number are doubled so it stays inside the SQL
        ' literal.
        Dim WhereStr As String = " AND House.Department IN(select top 1 Department from Persons where CardNo='" & cardNo.Replace("'", "''") & "' and DepType IN(2,3))"
        Me.GetHouseInfo(WhereStr)
    End Sub

    ''' <summary>
    ''' 缴费方式1 pays what the month calculation left in txtFeeValue1 and txtExpireDate; 缴费方式2 pays
    ''' the amount typed up to the chosen date. The period starts at dtpStartDate, which is locked to
    ''' the last expiry once the shop has paid.
    ''' </summary>
    Private Sub btnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFee.Click
        ' No part of FeeDetail is built until a shop is loaded.
        If HouseID <= 0 Then
            MessageBox.Show("请先选择物业")
            Return
        End If
        Dim FeeDetail As New DBData.DetailFeeOwner
        With FeeDetail
            .HouseID = HouseID
            .BeginDate = Me.dtpStartDate.Value.Date
            If Me.radFee1.Checked Then
                ' txtFeeValue1 is filled only by a successful month calculation, so an empty box
                ' means the month count is missing or was rejected.
                If String.IsNullOrEmpty(Me.txtFeeValue1.Text) Then
                    MessageBox.Show("请输入缴费月数")
                    Me.txtMonthCount.Focus()
                    Return
                End If
                .FeeStyle = Para.TypeOfFeeStyle.Monthly
                .FeeID = Me.cmbHouseFeeRatio.SelectedValue
                ' The rate value stored with the fee comes from the FeeRatioTbl row whose FID
                ' equals the combo's selected ID. No matching row makes the (0) index throw, and
                ' that exception is not caught here.
                .FeeValue = FeeRatioTbl.Select("FID=" & .FeeID)(0)("FValue")
                .RawAmount = Me.txtMonthCount.Text
                .Amount = Me.txtFeeValue1.Text
                .ExpireDate = CDate(Me.txtExpireDate.Text)
                If Not String.IsNullOrEmpty(Me.txtDiscountValue.Text.Trim) Then
                    ' 个月 (index 0) is TypeOfDiscount.Months, 金额 (index 1) TypeOfDiscount.Money.
                    .DiscountType = Me.cmbDiscountUnit.SelectedIndex + 1
                    .DiscountAmount = Me.txtDiscountValue.Text
                    ' For example, a discount of 1 with the unit 个月 gives the memo "折扣1个月".
                    .Memo = "折扣" & Me.txtDiscountValue.Text.Trim & Me.cmbDiscountUnit.Text
                End If
            Else
                ' The amount must be numeric and between 0.01 and 99999999.
                If Not Pool.Verify.IsNumericInRangeInTextBoxAndNotEmpty(Me.txtFeeValue2, 0.01, 99999999) Then Return
                ' The typed period must end strictly after the start. With a locked start picker,
                ' that start is the previous expiry.
                If Me.dtpExpireDate.Value.Date <= .BeginDate Then
                    MessageBox.Show("截至日期必须晚于起缴日期")
                    Return
                End If
                .FeeStyle = Para.TypeOfFeeStyle.DirectCash
                .Amount = Me.txtFeeValue2.Text
                .ExpireDate = Me.dtpExpireDate.Value.Date
            End If
            .DepType = Para.TypeOfDepartment.Company
            ' The user name and department go into the record as well as into the confirmation
            ' text below.
            .OwnerDep = CurrentDep
            .UserName = Me.txtHouseUsername.Text.Trim
        End With
        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Try
            DBStore.AddOwnerFee(FeeDetail)
            ' The refresh moves and locks dtpStartDate to the expiry just saved, so a second
            ' payment continues from there.
            Me.RefreshLatestFee()
            ' Clearing the month count clears the amount and expiry worked out from it.
            Me.txtMonthCount.Text = String.Empty
            Me.txtFeeValue2.Text = String.Empty
            If MessageBox.Show("缴费成功，打印缴费凭条吗?", "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The receipt handler reloads the just-saved latest fee from DBStore rather than
                ' printing FeeDetail.
                Me.btnPrint_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnUnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnFee.Click
        If HouseID <= 0 Then
            MessageBox.Show("请先选择物业")
            Return
        End If
        ' txtHouseExpireDate is filled by RefreshLatestFee only when a latest fee exists, so it
        ' stands in for "has at least one fee".
        If String.IsNullOrEmpty(Me.txtHouseExpireDate.Text) Then
            MessageBox.Show("无缴费记录")
            Return
        End If

        If MessageBox.Show("确定撤销最后一次缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If


        Try
            ' DeleteOwnerLatestFee receives the shop and the current department. The refresh then
            ' shows whichever fee is now latest and unlocks the start picker if none is left.
            DBStore.DeleteOwnerLatestFee(HouseID, CurrentDep)
            Me.RefreshLatestFee()
            MessageBox.Show("撤销成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If HouseID <= 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If

        If String.IsNullOrEmpty(Me.txtHouseExpireDate.Text) Then
            MessageBox.Show("无缴费记录")
            Exit Sub
        End If

        Try

            ' The record is reloaded rather than built from form fields. Only the user name and
            ' department are taken from the form for the receipt.
            Dim FeeDetail As DBData.DetailFeeOwner = DBStore.GetLatestOwnerFeeDetail(HouseID)
            With FeeDetail
                .UserName = Me.txtHouseUsername.Text.Trim
                .OwnerDep = CurrentDep
            End With
            PrintOwnerFee.Print(FeeDetail, "商铺物业缴费凭条")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves both radio buttons, so it runs for the button being unchecked and for the
    ''' one being checked. Reading both Checked states each time keeps exactly the active panel
    ''' enabled.
    ''' </summary>
    Private Sub radFee1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFee2.CheckedChanged, radFee1.CheckedChanged
        Me.pnlFee1.Enabled = Me.radFee1.Checked
        Me.pnlFee2.Enabled = Me.radFee2.Checked
        If Me.pnlFee1.Enabled Then
            Me.txtMonthCount.Focus()
            Me.txtMonthCount.SelectAll()
        ElseIf Me.pnlFee2.Enabled Then
            Me.txtFeeValue2.Focus()
            Me.txtFeeValue2.SelectAll()
        End If
    End Sub

    Private Sub txtMonthCount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonthCount.TextChanged


        ' The outputs are cleared before any check, so a rejected input never leaves an old amount
        ' or expiry for btnFee_Click to pay.
        Me.txtShouldFee.Text = String.Empty
        Me.txtFeeValue1.Text = String.Empty
        Me.txtExpireDate.Text = String.Empty

        If String.IsNullOrEmpty(Me.txtMonthCount.Text) Then Exit Sub
        If HouseID <= 0 Then

            MessageBox.Show("请先选择物业")
            txtMonthCount.Text = String.Empty
            Exit Sub
        End If
        If IsNothing(Me.cmbHouseFeeRatio.SelectedValue) Then Exit Sub
        If String.IsNullOrEmpty(Me.txtMonthCount.Text.Trim) Then Exit Sub
        ' The month count must be numeric and between 1 and 255.
        If Not Pool.Verify.IsNumericInRangeInTextBoxAndNotEmpty(Me.txtMonthCount, 1, 255) Then Exit Sub

        Try
            Dim iMonth As Integer = txtMonthCount.Text
            If String.IsNullOrEmpty(Me.cmbHouseFeeRatio.SelectedValue) Then
                MessageBox.Show("该物业未设定费率，请选择""缴费方式2(自由缴费)""")
                Exit Sub
            End If
            Dim FeeRatioID As ULong = Me.cmbHouseFeeRatio.SelectedValue
            Dim FeeRatioDRs As DataRow
            Dim FeeRatio As Decimal = 0
            ' Finds the rate by matching FID to the combo's ID. If no row matches, FeeRatio stays
            ' 0 and the fee later fails the Fee <= 0 check.
            For Each FeeRatioDRs In FeeRatioTbl.Rows
                If FeeRatioDRs("FID") = FeeRatioID Then
                    FeeRatio = FeeRatioDRs("FValue")
                    Exit For
                End If

            Next
            Dim HouseSize As Decimal = CType(Me.txtHouseSIze.Text, Decimal)
            If HouseSize <= 0 Then
                MessageBox.Show("请设置商铺面积")
                Exit Sub
            End If
            ' txtShouldFee keeps this undiscounted total, and CheckDiscount starts from it. For
            ' example, rate 1.2, area 80 and 6 months give 576.00.
            Dim Fee As Double = FeeRatio * HouseSize * iMonth
            txtShouldFee.Text = Format(Fee, "0.00")


            If Not String.IsNullOrEmpty(Me.txtDiscountValue.Text.Trim) Then
                Dim DiscountValue As Decimal = Me.txtDiscountValue.Text
                Select Case cmbDiscountUnit.SelectedIndex
                    Case 0
                        ' Discount unit 0 means months off. Fractional months are kept as given.
                        ' For example, 3 months less 1 gives 2 × 2.5 × 40 = 200.
                        Dim iDiscount As Decimal = iMonth - DiscountValue
                        Fee = FeeRatio * HouseSize * iDiscount
                    Case 1
                        ' A money discount is subtracted directly. For example, 576 less 26.4
                        ' gives 549.6.
                        Fee -= DiscountValue
                    Case Else
                        MessageBox.Show("请选择折扣类型")
                        Exit Sub
                End Select
            End If


            ' Math.Round defaults to rounding half to even, so a midpoint such as 12.25 becomes
            ' 12.2. A zero or negative result rejects the discount and clears it.
            Fee = Math.Round(Fee, 1)
            If Fee <= 0 Then
                MessageBox.Show("折扣不正确")
                Me.txtDiscountValue.Text = String.Empty
                Me.txtDiscountValue.Focus()
                Exit Sub
            Else
                Me.txtFeeValue1.Text = Fee
                Dim dtStart As Date = Me.dtpStartDate.Value
                ' AddMonths clamps to the last day of the target month when the start day does not
                ' exist there. The picker's time of day is kept, but only the short date is shown.
                Dim dtEnd As Date = dtStart.AddMonths(iMonth)
                Me.txtExpireDate.Text = dtEnd.ToString("d")
            End If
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
    Private Sub CheckDiscount()
        Try
            ' Recomputing from txtShouldFee rather than txtFeeValue1 keeps discounts from
            ' compounding when the discount or its unit is edited again.
            If String.IsNullOrEmpty(Me.txtShouldFee.Text) Then
                Me.txtFeeValue1.Text = String.Empty
                Exit Sub
            End If

            If String.IsNullOrEmpty(Me.txtDiscountValue.Text) Then
                If Not String.IsNullOrEmpty(Me.txtShouldFee.Text) Then
                    Me.txtFeeValue1.Text = Me.txtShouldFee.Text
                End If

                Exit Sub
            End If

            Dim fee As Decimal = Me.txtShouldFee.Text
            Dim DiscountValue As Decimal = Me.txtDiscountValue.Text
            Select Case cmbDiscountUnit.SelectedIndex
                ' In months mode, each FeeRatioTbl row whose FID matches subtracts rate times area
                ' times the discount. For example, 600 with rate 3, area 50 and 0.5 month gives
                ' 600 − 75 = 525.
                Case 0
                    Dim FeeRatioID As Integer = Me.cmbHouseFeeRatio.SelectedValue
                    Dim FeeRatioDRs As DataRow
                    Dim FeeRatio As Decimal = 0
                    For Each FeeRatioDRs In FeeRatioTbl.Rows
                        If FeeRatioDRs("FID") = FeeRatioID Then
                            FeeRatio = FeeRatioDRs("FValue")
                            Dim HouseSize As Decimal = CType(Me.txtHouseSIze.Text, Decimal)
                            fee -= FeeRatio * HouseSize * DiscountValue
                        End If

                    Next


                Case 1
                    fee -= DiscountValue
            End Select


            ' Rounded the same way as in the month calculation. A result of zero or less clears
            ' the discount box, which runs this method again and restores the undiscounted amount.
            fee = Math.Round(fee, 1)
            If fee <= 0 Then
                MessageBox.Show("折扣不正确")
                Me.txtDiscountValue.Text = String.Empty
                Exit Sub
            Else
                Me.txtFeeValue1.Text = fee
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read access every action button is disabled, including print.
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
        Else
            ' With read access but no database write, only printing can stay enabled, and even
            ' searching for a shop or reading a card is blocked.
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
        End If
    End Sub

    ''' <summary>
    ''' Runs on changes to either the unit price or the current reading. It works out usage and
    ''' total only when both are present.
    ''' </summary>
    Private Sub edtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtAmount.TextChanged, edtFeeValue.TextChanged
        If String.IsNullOrEmpty(edtAmount.Text) OrElse String.IsNullOrEmpty(edtFeeValue.Text) Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(edtscFeeValue.Text) Then
            ' An empty previous reading is treated as 0 and written back into the box, so the
            ' insert stores 0.
            edtscFeeValue.Text = "0"

        End If
        Dim parsed As Double
        ' The parsed value is thrown away. The TryParse calls only check that all three boxes are
        ' numeric before the Double.Parse calls below.
        If Not Double.TryParse(edtFeeValue.Text, parsed) OrElse Not Double.TryParse(edtscFeeValue.Text, parsed) OrElse Not Double.TryParse(edtAmount.Text, parsed) Then Exit Sub
        If Double.Parse(edtFeeValue.Text) < Double.Parse(edtscFeeValue.Text) Then
            ' A current reading below the previous one gets 10000 added before the subtraction.
            ' For example, previous 9950 and current 30 give 30 + 10000 − 9950 = 80.
            edtFeeWaterValue.Text = Double.Parse(edtFeeValue.Text) + 10000 - Double.Parse(edtscFeeValue.Text)
        Else
            edtFeeWaterValue.Text = Double.Parse(edtFeeValue.Text) - Double.Parse(edtscFeeValue.Text)
        End If

        Dim FeeWaterValue As Double = Double.Parse(edtFeeWaterValue.Text)
        Dim Amount As Double = Double.Parse(edtAmount.Text)
        ' The total is usage times unit price as a two-decimal string. For example, 80 × 3.5 gives
        ' "280.00".
        edtAmountTotal.Text = Format(FeeWaterValue * Amount, "0.00")

    End Sub

    Private Sub btn_feeWater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeWater.Click
        If HouseID <= 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        ' The confirmation is asked before the empty-field check below, so the operator may
        ' confirm and still be stopped.
        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(Me.edtAmount.Text) OrElse String.IsNullOrEmpty(Me.edtFeeValue.Text) OrElse String.IsNullOrEmpty(Me.edtFeeWaterValue.Text) OrElse String.IsNullOrEmpty(Me.edtAmountTotal.Text) Then
            MsgBox("本次用水量、单价、总额不能为空")
            Exit Sub
        End If
        Dim sql As String = Nothing
        ' With no previous normal reading, the previous date is stored as NULL. Numbers go through
        ' Val, which takes the leading numeric part of each box; text values have their quotes
        ' doubled.
        If String.IsNullOrEmpty(edtscchaobiaoDate.Text) Then
            sql = "insert into DetailFeeOwnerWater(HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal,AddDate,Flag,Operator) values (" & HouseID & ",NULL," & Val(edtscFeeValue.Text) & ",'" & edtchaobiaoDate.Text.Replace("'", "''") & "'," & Val(edtFeeValue.Text) & "," & Val(edtFeeWaterValue.Text) & "," & Val(edtAmount.Text) & "," & Val(edtAmountTotal.Text) & ",getdate(),0,'" & Pool.Func.UserName.Replace("'", "''") & "')"

        Else
            sql = "insert into DetailFeeOwnerWater(HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal,AddDate,Flag,Operator) values (" & HouseID & ",'" & edtscchaobiaoDate.Text.Replace("'", "''") & "'," & Val(edtscFeeValue.Text) & ",'" & edtchaobiaoDate.Text.Replace("'", "''") & "'," & Val(edtFeeValue.Text) & "," & Val(edtFeeWaterValue.Text) & "," & Val(edtAmount.Text) & "," & Val(edtAmountTotal.Text) & ",getdate(),0,'" & Pool.Func.UserName.Replace("'", "''") & "')"

        End If
        ' The list is refreshed whether or not exactly one row was inserted, so the new reading
        ' becomes the previous one for the next entry.
        If 1 = Pool.DBCommon.ExecuteNonQuery(sql) Then
            MsgBox("缴费成功")
        End If

        RefreshLatestFee()
    End Sub

    Private Sub btn_feeWaterUn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeWaterUn.Click

        ' The undo targets the newest Flag 0 row, which is the same row RefreshLatestFee shows as
        ' the previous reading.
        Dim dt As DataTable = Pool.DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerWater where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        If dt.Rows.Count <= 0 Then

            MsgBox("无缴费记录")
            Exit Sub
        End If
        If MessageBox.Show("只能撤销最后一次缴费记录，真的撤销缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        ' Both statements run in one batch. The first inserts a copy with the total negated, the
        ' current time and Flag 2. The second marks the original Flag 1, so repeated undos walk
        ' back through earlier normal rows one at a time.
        Dim sql As String = "insert into DetailFeeOwnerWater(HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal,AddDate,Flag,Operator) " & _
                " select HouseID,scchaobiaoDate,scFeeValue,chaobiaoDate,FeeValue,FeeWaterValue,Amount,AmountTotal*-1,getdate(),2,'" & Pool.Func.UserName.Replace("'", "''") & "' from DetailFeeOwnerWater where id=" & dt.Rows(0).Item("id").ToString() & " update DetailFeeOwnerWater set flag=1 where id=" & dt.Rows(0).Item("id").ToString()

        Pool.DBCommon.ExecuteScalar(sql)
        MsgBox("撤销成功")
        RefreshLatestFee()
    End Sub

    Private Sub btnPrintWater_Click(sender As Object, e As EventArgs) Handles btnPrintWater.Click
        Dim datatable As DataTable = Pool.DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerWater where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")
        If datatable.Rows.Count <= 0 Then

            MsgBox("无缴费记录")

            Exit Sub
        End If
        Try


            Dim detailFee As New DBData.DetailFeeOwner
            With detailFee
                ' The receipt reuses the property-fee record type. The water total is carried in
                ' Amount and the reading date in ExpireDate, with FeeStyle set to Water so the
                ' printer can tell them apart.
                .AddDate = CDate(datatable.Rows(0).Item("AddDate").ToString())
                .Amount = CDec(datatable.Rows(0).Item("AmountTotal").ToString())
                .FeeStyle = Para.TypeOfFeeStyle.Water
                .ExpireDate = CDate(datatable.Rows(0).Item("chaobiaoDate").ToString())


                .UserName = Me.txtHouseUsername.Text.Trim
                .OwnerDep = CurrentDep


            End With
            PrintOwnerFee.Print(detailFee, "商铺水费缴费凭条")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
End Class
