Imports Solledex.DBData
Imports Solledex.Para
Imports Pool
Partial Public Class frm_Fee_Owner
    Inherits System.Windows.Forms.Form
    Implements Pool.IForm

    ''' <summary>
    ''' Recomputes power usage and the total whenever a current reading or a unit price changes, for
    ''' both the main and the Gu meter, using the previous readings that RefreshLatestFee put into
    ''' the sc boxes.
    ''' </summary>
    Private Sub edtAmountPower_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtFeeValuePower.TextChanged, edtAmountPower.TextChanged, edtFeeValueGuPower.TextChanged, edtAmountGuPower.TextChanged
        Dim valPower, valGuPower, amntPower, amntGuPower As Double

        ' Calculation stops only when both pairs are incomplete, so one meter with both its price
        ' and its current reading filled in is enough to go on.
        If (String.IsNullOrEmpty(edtAmountPower.Text) OrElse String.IsNullOrEmpty(edtFeeValuePower.Text)) And
            (String.IsNullOrEmpty(edtAmountGuPower.Text) OrElse String.IsNullOrEmpty(edtFeeValueGuPower.Text)) Then Exit Sub
        ' An empty previous reading is written back into its box as "0", so the insert below
        ' stores 0 for it rather than an empty value.
        If String.IsNullOrEmpty(edtscFeeValuePower.Text) Then edtscFeeValuePower.Text = "0"
        If String.IsNullOrEmpty(edtscFeeValueGuPower.Text) Then edtscFeeValueGuPower.Text = "0"
        ' A current reading below the previous one is taken as the meter rolling over at 10000.
        ' For example, previous 9900 and current 50 give 50 + 10000 - 9900 = 150.
        If Func.strToDoubleDef(edtFeeValuePower.Text, 0.0) < Func.strToDoubleDef(edtscFeeValuePower.Text, 0.0) Then
            edtFeePowerValue.Text = Func.strToDoubleDef(edtFeeValuePower.Text, 0.0) + 10000 - Func.strToDoubleDef(edtscFeeValuePower.Text, 0.0)
        Else
            edtFeePowerValue.Text = Func.strToDoubleDef(edtFeeValuePower.Text, 0.0) - Func.strToDoubleDef(edtscFeeValuePower.Text, 0.0)
        End If
        ' The Gu meter uses the same rollover rule at 10000, computed on its own readings.
        If Func.strToDoubleDef(edtFeeValueGuPower.Text, 0.0) < Func.strToDoubleDef(edtscFeeValueGuPower.Text, 0.0) Then
            edtFeePowerValueGu.Text = Func.strToDoubleDef(edtFeeValueGuPower.Text, 0.0) + 10000 - Func.strToDoubleDef(edtscFeeValueGuPower.Text, 0.0)
        Else
            edtFeePowerValueGu.Text = Func.strToDoubleDef(edtFeeValueGuPower.Text, 0.0) - Func.strToDoubleDef(edtscFeeValueGuPower.Text, 0.0)
        End If
        ' Usage is read back from the boxes just filled, with 0.0 passed as the default for text
        ' that is not a number.
        valPower = Func.strToDoubleDef(edtFeePowerValue.Text, 0.0)
        amntPower = Func.strToDoubleDef(edtAmountPower.Text, 0.0)
        valGuPower = Func.strToDoubleDef(edtFeePowerValueGu.Text, 0.0)
        amntGuPower = Func.strToDoubleDef(edtAmountGuPower.Text, 0.0)
        ' The total is each usage times its price, summed, at two decimals. For example, 150 × 0.6
        ' + 40 × 0.3 = 90 + 12 = 102.00.
        edtAmountTotalPower.Text = Format((valPower * amntPower) + (valGuPower * amntGuPower), "0.00")
    End Sub

    Private Sub btn_feePower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feePower.Click
        ' HouseID 0 means no house is selected, so nothing is inserted.
        If Not HouseID > 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        Dim sql As String
        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        ' This is the same pair rule as the calculation: at least one meter needs both its amount
        ' and its current reading.
        If (String.IsNullOrEmpty(edtAmountPower.Text) OrElse String.IsNullOrEmpty(edtFeeValuePower.Text)) And
            (String.IsNullOrEmpty(edtAmountGuPower.Text) OrElse String.IsNullOrEmpty(edtFeeValueGuPower.Text)) Then MsgBox("本次用电量、单价不能为空") : Exit Sub
        If String.IsNullOrEmpty(edtAmountTotalPower.Text) Then MsgBox("应交总额不能为空") : Exit Sub
        sql = Nothing
        ' Without a previous reading date, scchaobiaoDate is written as NULL in the SQL text
        ' instead of taking a value from the list.
        If String.IsNullOrEmpty(edtscchaobiaoDatePower.Text) Then
            sql = "insert into DetailFeeOwnerPower(HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal,AddDate,Flag,Operator) values (" + CStr(HouseID) + _
                ",NULL,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,getdate(),0,@p11)"
        Else
            sql = "insert into DetailFeeOwnerPower(HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal,AddDate,Flag,Operator) values (" + CStr(HouseID) + _
               ",@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,getdate(),0,@p11)"
        End If
        ' Values are passed in the order of the @p names, ending with the operator. The success
        ' message needs exactly one row affected, but the lists are refreshed either way.
        If DBCommon.ExecuteNonQuery(sql, edtscchaobiaoDatePower.Text, edtscFeeValuePower.Text, edtscFeeValueGuPower.Text, edtchaobiaoDatePower.Text, edtFeeValuePower.Text, edtFeeValueGuPower.Text, edtFeePowerValue.Text, edtFeePowerValueGu.Text, edtAmountPower.Text, edtAmountGuPower.Text, edtAmountTotalPower.Text, Func.UserName) = 1 Then
            MsgBox("缴费成功")
        End If
        RefreshLatestFee()
    End Sub

    Private Sub btn_feePowerUn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feePowerUn.Click
        Dim sql As String
        ' Only Flag 0 rows count as payments, so rows already revoked (1) and revocation rows (2)
        ' are never picked again.
        Dim dt As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerPower where HouseID=" + CStr(HouseID) + " and flag=0 order by AddDate DESC")
        If dt.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Exit Sub
        End If
        If MessageBox.Show("只能撤销最后一次缴费记录，真的撤销缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        ' A revocation inserts a copy of the latest normal row with AmountTotal negated and Flag
        ' 2, then marks the original Flag 1, in one batch. Afterwards the previous Flag 0 row
        ' becomes the latest payment.
        sql = "insert into DetailFeeOwnerPower(HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal,AddDate,Flag,Operator) " _
            & " select HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal*-1,getdate(),2,'" _
            & Func.UserName & "' from DetailFeeOwnerPower where id=" & dt.Rows(0)("id").ToString() & " update DetailFeeOwnerPower set flag=1 where id=" & dt.Rows(0)("id").ToString()

        ' The batch runs through ExecuteScalar, and its returned value is not read.
        DBCommon.ExecuteScalar(sql)
        MsgBox("撤销成功")
        RefreshLatestFee()
    End Sub

    Private Sub btnPrintPower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPower.Click
        ' The receipt uses the latest normal power row. AmountTotal is printed as the amount and
        ' the reading date as the expiry date.
        Dim dt As DataTable = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerPower where HouseID=" + CStr(HouseID) + " and flag=0 order by AddDate DESC")
        If dt.Rows.Count <= 0 Then MsgBox("无缴费记录") : Exit Sub
        ' Failures in the date or decimal conversions are shown as a message instead of stopping
        ' the form.
        Try
            Dim t As New DetailFeeOwner
            With t
                .AddDate = CDate(dt.Rows(0)("AddDate").ToString)
                .Amount = CDec(dt.Rows(0)("AmountTotal").ToString)
                .FeeStyle = TypeOfFeeStyle.Electricity
                .ExpireDate = CDate(dt.Rows(0)("chaobiaoDate").ToString)
                .UserName = txtHouseUsername.Text.Trim
                .OwnerDep = CurrentDep
            End With
            PrintOwnerFee.Print(t, "住宅电费缴费凭条")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records a common fee for one of three kinds. Water is stored as feeStyle '0', the last
    ''' branch as '1', and the other kind as the text in cbx_feeStyle.
    ''' </summary>
    Private Sub btn_feeGongtan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeGongtan.Click
        If Not HouseID > 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        Dim sql As String
        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        ' The start date must fall strictly before the end date, compared by date only.
        If edtfcIndate.Value.Date >= edtfcoutdate.Value.Date Then MsgBox("起缴日期不能大于等于截至日期") : Exit Sub
        ' A fee that is zero or not a number, counted as 0.0, is refused.
        If Func.strToDoubleDef(edtfcFee.Text, 0.0) = 0.0 Then MsgBox("应交总额不能为0") : Exit Sub
        sql = Nothing
        ' The three statements differ only in feeStyle. Only the first one takes it from @p3,
        ' while the other two write a fixed code.
        If rbtn_others.Checked = True Then
            sql = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" + CStr(HouseID) + _
              ",@p0,@p1,@p2,getdate(),0,@p3,@p4)"
        ElseIf rbtn_water.Checked = True Then
            sql = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" + CStr(HouseID) + _
              ",@p0,@p1,@p2,getdate(),0,'0',@p4)"
        Else
            sql = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" + CStr(HouseID) + _
              ",@p0,@p1,@p2,getdate(),0,'1',@p4)"
        End If

        ' The same five values are passed for every branch, so the combo text matters only when
        ' the other kind is chosen.
        If DBCommon.ExecuteNonQuery(sql, edtfcIndate.Text, edtfcoutdate.Text, edtfcFee.Text, cbx_feeStyle.Text, Func.UserName) = 1 Then
            MsgBox("缴费成功")
        End If
        RefreshLatestFeeCommon()
    End Sub

    Private Sub btn_feeGongtanUn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeGongtanUn.Click
        Dim sql As String
        Dim sql_common As String = String.Empty
        ' The latest normal row is looked up for the selected kind only, so revoking water never
        ' touches an electricity or other-kind row.
        If rbtn_others.Checked = True Then
            sql_common = "select top 1 * from DetaiFeeCommon where HouseID=" + CStr(HouseID) + " and feeStyle=@p0 and flag=0 order by AddDate DESC"
        ElseIf rbtn_water.Checked = True Then
            sql_common = "select top 1 * from DetaiFeeCommon where HouseID=" + CStr(HouseID) + " and feeStyle='0' and flag=0 order by AddDate DESC"
        Else
            sql_common = "select top 1 * from DetaiFeeCommon where HouseID=" + CStr(HouseID) + " and feeStyle='1' and flag=0 order by AddDate DESC"
        End If

        ' The combo text is passed on every call, and only the query for the other kind refers to
        ' it as @p0.
        Dim dt As DataTable = DBCommon.GetDatatable(sql_common, cbx_feeStyle.Text)
        If dt.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Exit Sub
        End If
        If MessageBox.Show("只能撤销最后一次缴费记录，真的撤销缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        ' As with power, the latest row is copied with fcFee negated, Flag 2 and the same
        ' feeStyle, and the original is marked Flag 1.
        sql = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) " _
            & " select HouseID,fcIndate,fcOutdate,fcFee*-1,getdate(),2,feeStyle,'" _
            & Func.UserName & "' from DetaiFeeCommon where id=" & dt.Rows(0)("id").ToString & " update DetaiFeeCommon set flag=1 where id=" & dt.Rows(0)("id").ToString
        DBCommon.ExecuteScalar(sql)
        MsgBox("撤销成功")
        RefreshLatestFeeCommon()
    End Sub

    ''' <summary>
    ''' Prints the latest normal row of the selected kind, chosen by the same queries as the
    ''' revocation.
    ''' </summary>
    Private Sub btn_feeGongtanPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeGongtanPrint.Click
        Dim sql_common As String = String.Empty
        If rbtn_others.Checked = True Then
            sql_common = "select top 1 * from DetaiFeeCommon where HouseID=" + CStr(HouseID) + " and feeStyle=@p0 and flag=0 order by AddDate DESC"
        ElseIf rbtn_water.Checked = True Then
            sql_common = "select top 1 * from DetaiFeeCommon where HouseID=" + CStr(HouseID) + " and feeStyle='0' and flag=0 order by AddDate DESC"
        Else
            sql_common = "select top 1 * from DetaiFeeCommon where HouseID=" + CStr(HouseID) + " and feeStyle='1' and flag=0 order by AddDate DESC"
        End If

        Dim dt As DataTable = DBCommon.GetDatatable(sql_common, cbx_feeStyle.Text)
        If dt.Rows.Count <= 0 Then MsgBox("无缴费记录") : Exit Sub
        Try
            Dim t As New DetailFeeOwner
            With t
                .Note = ""
                .AddDate = CDate(dt.Rows(0)("AddDate").ToString)
                .Amount = CDec(dt.Rows(0)("fcFee").ToString)
                ' The printed fee style follows the radio buttons, and the custom kind name
                ' travels in Note only for the other kind.
                If rbtn_others.Checked = True Then
                    .FeeStyle = TypeOfFeeStyle.Other
                    .Note = cbx_feeStyle.Text
                Else
                    If rbtn_water.Checked = True Then
                        .FeeStyle = TypeOfFeeStyle.GreenWater
                    Else
                        .FeeStyle = TypeOfFeeStyle.GreenElectricity
                    End If
                End If

                ' fcOutdate, the end of the paid period, is printed as the expiry date.
                .ExpireDate = CDate(dt.Rows(0)("fcOutdate").ToString)
                .UserName = txtHouseUsername.Text.Trim
                .OwnerDep = CurrentDep
            End With
            PrintOwnerFee.Print(t, "住宅缴费凭条")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The kind selector and its label are visible only while the other kind is checked, because
    ''' only that kind uses the typed name.
    ''' </summary>
    Private Sub rbtn_others_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_others.CheckedChanged
        cbx_feeStyle.Visible = rbtn_others.Checked
        lb_feeStyle.Visible = rbtn_others.Checked
    End Sub
End Class
