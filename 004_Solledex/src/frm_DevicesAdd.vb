' Records one maintenance entry for the device shown in lb_ID. It first looks for an existing row
' with the same device and combined date-time, and inserts only if none is found. On a successful
' insert it closes the form.
Imports Pool.DBCommon
Imports Pool.Func

Public Class frm_DevicesAdd

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

        Dim SqlConditon As String = String.Empty '条件
        Dim mDateSet As DataTable  '结果集
        Dim mValue As String = String.Empty '值
        Dim _datetime As String = String.Empty '时间
        ' The date comes from edt_Date and the time from edt_Time, joined in yyyy-MM-dd HH:mm:ss
        ' form.
        _datetime = edt_Date.Value.ToString("yyyy-MM-dd") + " " + edt_Time.Value.ToString("HH:mm:ss")

        '条件判断
        SqlConditon = "select top 1 1 from DevicesWB where DeviceID='" + lb_ID.Text.Replace("'", "''") + "' and DeviceDate='" + _datetime + "'"
        mDateSet = GetDatatable(SqlConditon)
        ' Any returned row means this device already has an entry at this exact moment, so the
        ' insert is skipped.
        If mDateSet.Rows.Count > 0 Then
            MsgBox("记录已存在")
            Exit Sub
        End If

        ' Single quotes in each text are doubled so the values stay inside their SQL string
        ' literals. The adddate column is filled by the server's getdate().
        SqlConditon = "insert into DevicesWB(DeviceID,DeviceDate,DeviceAddr,DeviceBaoyang,DeviceResult," + _
                      "DeviceBug,DeviceProject,DeviceFactory,DeviceText,adddate,Operator) values (" + _
                      "'" + lb_ID.Text.Replace("'", "''") + "','" + _datetime + "','" + edt_DeviceAddr.Text.Replace("'", "''") + _
                      "','" + edt_DeviceBaoyang.Text.Replace("'", "''") + "','" + edt_DeviceResult.Text.Replace("'", "''") + "','" + edt_DeviceBug.Text.Replace("'", "''") + "','" + edt_DeviceProject.Text.Replace("'", "''") + _
                      "','" + edt_DeviceFactory.Text.Replace("'", "''") + "','" + edt_DeviceText.Text.Replace("'", "''") + "',getdate(),'" + UserName.Replace("'", "''") + "')"
        ' The form reports success and closes only when exactly one row is affected; otherwise it
        ' stays open without a message.
        If ExecuteNonQuery(SqlConditon) = 1 Then
            MsgBox("新增成功")
            Me.Close()
        End If

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' Closes the form without saving anything.
        Me.Close()
    End Sub


End Class
