' Builds a registration request from company contact fields and the disk serial number, then mails
' it. Sending is gated by a six-digit code shown on the form, which Load generates by reusing the
' refresh handler.
Imports Pool

Public Class frm_SendRegApply
    Private Rand = New Random()

    Private Sub frm_SendRegApply_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnRand_Click(sender, e)
    End Sub

    Private Sub btnRand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRand.Click
        ' Next excludes its upper bound, so codes run from 111111 to 999998 and always have six
        ' digits.
        lblCode.Text = Rand.next(111111, 999999)
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If Not Verify.IsNotEmptyInTextBox(txtCompanyName) Then Exit Sub
        If Not Verify.IsNotEmptyInTextBox(txtUser) Then Exit Sub
        If Not Verify.IsNotEmptyInTextBox(txtPhone) Then Exit Sub
        If Not Verify.IsNotEmptyInTextBox(txtAddress) Then Exit Sub
        ' Exact text match with no trimming, so " 123456" is rejected.
        If txtCode.Text <> lblCode.Text Then
            MessageBox.Show("验证码错误")
            txtCode.Focus()
            Exit Sub
        End If

        Try
            ' Finally re-enables the button on every exit, including the early Exit Sub when no
            ' serial is found.
            btnSend.Enabled = False
            Dim diskNo = Para.GetDiskSerialNo()
            If String.IsNullOrEmpty(diskNo) Then
                MessageBox.Show("获取硬件参数失败")
                Exit Sub
            End If

            ' Fields are joined with <br /> tags, so the body is meant to be read as HTML.
            Dim content = "公司名称:" + txtCompanyName.Text.Trim + "<br />" + _
            "联系人:" + txtUser.Text.Trim + "<br />" + _
            "联系电话:" + txtPhone.Text.Trim + "<br />" + _
            "公司地址:" + txtAddress.Text.Trim + "<br />" + _
            "邮件发送日期:" + Now.ToString + "<br /><br />"
            content += "注册申请码:" + diskNo + "<br />"
            Dim err As String = String.Empty
            ' On failure the form stays open for a retry.
            If Not MailCenter.ApplyForSerialNo(content, err) Then
                MessageBox.Show(err, "发送失败", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("发送成功")
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            btnSend.Enabled = True
        End Try
    End Sub
End Class
