Imports Pool
Partial Class frm_Fee_Company
    Inherits System.Windows.Forms.Form
    Implements Pool.IForm

#Region "功能函数"
    ''' <summary>
    ''' 检查输入变化
    ''' </summary>
    Private Sub edtAmountPower_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtAmountPower.TextChanged, edtAmountGuPower.TextChanged, edtFeeValuePower.TextChanged, edtFeeValueGuPower.TextChanged
        Dim f As Integer
        Dim y As Integer
        If Not String.IsNullOrEmpty(edtAmountPower.Text) AndAlso Not String.IsNullOrEmpty(edtFeeValuePower.Text) Then
            f = 0
        Else
            f = 1
        End If
        If Not String.IsNullOrEmpty(edtAmountGuPower.Text) AndAlso Not String.IsNullOrEmpty(edtFeeValueGuPower.Text) Then
            y = 0
        Else
            y = 1
        End If
        ' Integer And gives 1 only when both flags are 1, so the handler stops only while neither
        ' the peak pair nor the valley pair (峰/谷, as the history grid labels FeeValue and
        ' FeeValueGu) has both usage and reading filled; one complete pair is enough to go on.
        If f And y Then
            Exit Sub
        End If

        ' An empty previous reading becomes 0 and is written back to the box, so the whole current
        ' reading counts as usage and the 0 is what btn_feePower_Click later inserts.
        If String.IsNullOrEmpty(edtscFeeValuePower.Text) Then
            edtscFeeValuePower.Text = "0"
        End If
        If String.IsNullOrEmpty(edtscFeeValueGuPower.Text) Then
            edtscFeeValueGuPower.Text = "0"
        End If
        '处理跳表
        If strToDoubleDef(edtFeeValuePower.Text, 0) < strToDoubleDef(edtscFeeValuePower.Text, 0) Then
            ' A current reading below the previous one is treated as a meter that rolled over at
            ' 10000; for example, a previous reading of 9980 and a current reading of 15 give 15 +
            ' 10000 - 9980 = 35.
            edtFeePowerValue.Text = strToDoubleDef(edtFeeValuePower.Text, 0) + 10000 - strToDoubleDef(edtscFeeValuePower.Text, 0)
        Else
            edtFeePowerValue.Text = strToDoubleDef(edtFeeValuePower.Text, 0) - strToDoubleDef(edtscFeeValuePower.Text, 0)
        End If
        If strToDoubleDef(edtFeeValueGuPower.Text, 0) < strToDoubleDef(edtscFeeValueGuPower.Text, 0) Then
            edtFeePowerValueGu.Text = strToDoubleDef(edtFeeValueGuPower.Text, 0) + 10000 - strToDoubleDef(edtscFeeValueGuPower.Text, 0)
        Else
            edtFeePowerValueGu.Text = strToDoubleDef(edtFeeValueGuPower.Text, 0) - strToDoubleDef(edtscFeeValueGuPower.Text, 0)
        End If

        ' The usage figures are read back from the boxes just filled. The total is peak usage
        ' times peak price plus valley usage times valley price; for example, 35 × 0.8 + 20 × 0.5
        ' gives 38.00.
        Dim v1, v2, v3, v4 As Double
        v1 = strToDoubleDef(edtFeePowerValue.Text, 0)
        v3 = strToDoubleDef(edtAmountPower.Text, 0)
        v2 = strToDoubleDef(edtFeePowerValueGu.Text, 0)
        v4 = strToDoubleDef(edtAmountGuPower.Text, 0)
        edtAmountTotalPower.Text = Format((v1 * v3 + v2 * v4), "0.00")
    End Sub

    ''' <summary>
    ''' Saves one electricity reading as a new Flag 0 row, then reloads the form so the saved
    ''' reading becomes the previous reading for the next bill.
    ''' </summary>
    Private Sub btn_feePower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feePower.Click
        If HouseID <= 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If
        Dim y As Boolean
        Dim _sql As String = Nothing

        ' y is True when the user answers anything but Yes.
        y = Not (MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", _
           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes)

        If y Then Exit Sub

        Dim f As Integer
        Dim f1 As Integer
        If Not String.IsNullOrEmpty(edtAmountPower.Text) AndAlso Not String.IsNullOrEmpty(edtFeeValuePower.Text) Then
            f = 0
        Else
            f = 1
        End If
        If Not String.IsNullOrEmpty(edtAmountGuPower.Text) AndAlso Not String.IsNullOrEmpty(edtFeeValueGuPower.Text) Then
            f1 = 0
        Else
            f1 = 1
        End If
        ' Assigning the Integer result to a Boolean makes y True only when both pairs are
        ' incomplete, which matches the early exit in edtAmountPower_TextChanged.
        y = f And f1

        If y Then MsgBox("本次用电量、单价不能为空") : Exit Sub
        If String.IsNullOrEmpty(edtAmountTotalPower.Text) Then MsgBox("应交总额不能为空") : Exit Sub

        ' An empty previous reading date marks the house's first electricity row, so
        ' scchaobiaoDate is stored as NULL and this SQL text has no @p0 even though the same
        ' argument list is passed.
        If String.IsNullOrEmpty(edtscchaobiaoDatePower.Text) Then
            '第一次
            _sql = "insert into DetailFeeOwnerPower(HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal,AddDate,Flag,Operator) values (" & _
                HouseID & ",NULL,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,getdate(),0,@p11)"
        Else
            _sql = "insert into DetailFeeOwnerPower(HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal,AddDate,Flag,Operator) values (" & _
                HouseID & ",@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,getdate(),0,@p11)"
        End If


        ' The success message appears only when exactly one row was affected; the refresh below
        ' runs either way.
        If 1 = DBCommon.ExecuteNonQuery(_sql, edtscchaobiaoDatePower.Text, edtscFeeValuePower.Text, edtscFeeValueGuPower.Text, edtchaobiaoDatePower.Text, edtFeeValuePower.Text, edtFeeValueGuPower.Text, edtFeePowerValue.Text, edtFeePowerValueGu.Text, edtAmountPower.Text, edtAmountGuPower.Text, edtAmountTotalPower.Text, UserName) Then
            MsgBox("缴费成功")
        End If

        ' RefreshLatestFee reloads the previous date and peak and valley readings from the newest
        ' Flag 0 row, so the boxes now hold the values just saved.
        RefreshLatestFee()

    End Sub

    Private Sub btn_feePowerUn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feePowerUn.Click

        Dim ds As DataTable

        ' Only the newest Flag 0 row can be undone, so repeated undos walk back one payment at a
        ' time.
        ds = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerPower where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")

        If ds.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Exit Sub
        End If

        If MessageBox.Show("只能撤销最后一次缴费记录，真的撤销缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", _
             MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        ' Undo copies the row with AmountTotal negated, Flag 2, the current time and this
        ' operator, then sets the original to Flag 1 so it drops out of the flag=0 lookups.
        Dim _sql As String = "insert into DetailFeeOwnerPower(HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal,AddDate,Flag,Operator)  " + _
        "select HouseID,scchaobiaoDate,scFeeValue,scFeeValueGu,chaobiaoDate,FeeValue,FeeValueGu,FeePowerValue,FeePowerValueGu,Amount,AmountGu,AmountTotal*-1,getdate(),2,'" & UserName & "' from DetailFeeOwnerPower where id=" & ds.Rows(0)("id").ToString + " update DetailFeeOwnerPower set flag=1 where id=" & ds.Rows(0)("id").ToString
        ' The batch result is not checked before the success message.
        DBCommon.ExecuteScalar(_sql)

        MsgBox("撤销成功")

        RefreshLatestFee()
    End Sub

    Private Sub btnPrintPower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPower.Click

        Dim ds As DataTable

        ' The receipt uses the same newest Flag 0 row that undo would target.
        ds = DBCommon.GetDatatable("select top 1 * from DetailFeeOwnerPower where HouseID=" & HouseID & " and flag=0 order by AddDate DESC")

        If ds.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Exit Sub
        End If

        Try


            Dim p As New DBData.DetailFeeOwner
            With p
                ' A NULL column turns into an empty string, which CDate rejects; the catch below
                ' shows that error instead of printing.
                .AddDate = CDate(ds.Rows(0)("AddDate").ToString)
                .Amount = CDec(ds.Rows(0)("AmountTotal").ToString)
                .FeeStyle = 3
                ' The receipt's ExpireDate carries this row's meter reading date.
                .ExpireDate = CDate(ds.Rows(0)("chaobiaoDate").ToString)

                .UserName = txtHouseUsername.Text.Trim
                .OwnerDep = CurrentDep
            End With

            PrintOwnerFee.Print(p, "商铺电费缴费凭条")


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves a period fee for the kind chosen by the radio buttons. Water is stored with feeStyle
    ''' '0', electricity with '1', and any other kind with the text typed or picked in cbx_feeStyle.
    ''' </summary>
    Private Sub btn_feeGongtan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeGongtan.Click
        If HouseID <= 0 Then
            MessageBox.Show("请先选择物业")
            Exit Sub
        End If

        Dim y As Boolean
        Dim _sql As String = Nothing

        y = Not (MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes)


        If y Then Exit Sub

        ' The start date must fall strictly before the end date; equal dates are refused.
        y = edtfcIndate.Value.Date >= edtfcoutdate.Value.Date
        If y Then MsgBox("起缴日期不能大于等于截至日期") : Exit Sub

        ' An amount that strToDoubleDef reads as 0 is refused.
        y = strToDoubleDef(edtfcFee.Text, 0) = 0
        If y Then MsgBox("应交总额不能为0") : Exit Sub

        If rbtn_others.Checked Then
            ' Only this branch uses @p3. The water and electricity branches write a fixed style,
            ' but the same argument list is passed in every branch.
            _sql = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" & _
                HouseID & ",@p0,@p1,@p2,getdate(),0,@p3,@p4)"
        ElseIf rbtn_water.Checked Then
            _sql = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" & _
                HouseID & ",@p0,@p1,@p2,getdate(),0,'0',@p4)"
        Else
            _sql = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" & _
                HouseID & ",@p0,@p1,@p2,getdate(),0,'1',@p4)"
        End If


        ' The dates go in as the pickers' display text.
        If 1 = DBCommon.ExecuteNonQuery(_sql, edtfcIndate.Text, edtfcoutdate.Text, edtfcFee.Text, cbx_feeStyle.Text, UserName) Then
            MsgBox("缴费成功")
        End If

        RefreshLatestFeeCommon()


    End Sub

    ''' <summary>
    ''' The undo lookup is limited to the selected kind, so it reverses the newest Flag 0 row of
    ''' that kind only.
    ''' </summary>
    Private Sub btn_feeGongtanUn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeGongtanUn.Click

        Dim _sql2 As String = String.Empty
        Dim ds As DataTable
        If rbtn_others.Checked Then
            _sql2 = "select top 1 * from DetaiFeeCommon where HouseID=" & HouseID & " and feeStyle=@p0 and flag=0 order by AddDate DESC"
        ElseIf rbtn_water.Checked Then
            _sql2 = "select top 1 * from DetaiFeeCommon where HouseID=" & HouseID & " and feeStyle='" & "0" & "' and flag=0 order by AddDate DESC"
        Else
            _sql2 = "select top 1 * from DetaiFeeCommon where HouseID=" & HouseID & " and feeStyle='" & "1" & "' and flag=0 order by AddDate DESC"
        End If
        ' cbx_feeStyle.Text is passed in every branch, though only the other-kind query refers to
        ' @p0.
        ds = DBCommon.GetDatatable(_sql2, cbx_feeStyle.Text)

        If ds.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Exit Sub
        End If

        If MessageBox.Show("只能撤销最后一次缴费记录，真的撤销缴费吗?" + vbCrLf + vbCrLf + CurrentDep, "确认", _
             MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        ' Same reversal as the electricity undo: fcFee negated, Flag 2, and feeStyle copied so the
        ' reversal stays with its kind.
        Dim _sql As String = "insert into DetaiFeeCommon(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator)  " + _
            "select HouseID,fcIndate,fcOutdate,fcFee*-1,getdate(),2,feeStyle,'" & UserName & "' from DetaiFeeCommon where id=" & ds.Rows(0)("id").ToString + " update DetaiFeeCommon set flag=1 where id=" & ds.Rows(0)("id").ToString
        DBCommon.ExecuteScalar(_sql)

        MsgBox("撤销成功")

        RefreshLatestFeeCommon()

    End Sub

    Private Sub btn_feeGongtanPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_feeGongtanPrint.Click

        Dim _sql2 As String = String.Empty
        Dim ds As DataTable
        If rbtn_others.Checked Then
            _sql2 = "select top 1 * from DetaiFeeCommon where HouseID=" & HouseID & " and feeStyle=@p0 and flag=0 order by AddDate DESC"
        ElseIf rbtn_water.Checked Then
            _sql2 = "select top 1 * from DetaiFeeCommon where HouseID=" & HouseID & " and feeStyle='" & "0" & "' and flag=0 order by AddDate DESC"
        Else
            _sql2 = "select top 1 * from DetaiFeeCommon where HouseID=" & HouseID & " and feeStyle='" & "1" & "' and flag=0 order by AddDate DESC"
        End If
        ' Same kind-filtered lookup as undo, so the receipt shows the row undo would target.
        ds = DBCommon.GetDatatable(_sql2, cbx_feeStyle.Text)

        If ds.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Exit Sub
        End If


        Try

            Dim p As New DBData.DetailFeeOwner
            With p
                .Note = ""
                .AddDate = CDate(ds.Rows(0)("AddDate").ToString)
                .Amount = CDec(ds.Rows(0)("fcFee").ToString)
                ' The receipt's FeeStyle follows the radio button: 7 for another kind, with the
                ' kind name kept in Note, 5 for water and 6 for electricity.
                If rbtn_others.Checked Then
                    .FeeStyle = 7
                    .Note = cbx_feeStyle.Text
                ElseIf rbtn_water.Checked Then
                    .FeeStyle = 5
                Else
                    .FeeStyle = 6
                End If
                ' The receipt's ExpireDate is the period's end date.
                .ExpireDate = CDate(ds.Rows(0)("fcOutdate").ToString)

                .UserName = txtHouseUsername.Text.Trim
                .OwnerDep = CurrentDep
            End With

            PrintOwnerFee.Print(p, "商铺缴费凭条")


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

    Private Sub rbtn_others_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtn_others.CheckedChanged
        ' CheckedChanged also fires when the button loses its check, so picking water or
        ' electricity hides the kind picker and its label again.
        cbx_feeStyle.Visible = rbtn_others.Checked
        lb_feeStyle.Visible = rbtn_others.Checked
    End Sub
End Class
