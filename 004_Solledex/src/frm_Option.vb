''' <summary>
''' The program's options in the settings file: the optional menus (lift, visitors, real-time
''' monitoring), the terminal and client listeners, the thread pool and the lift's floor zero.
''' MainForm, the listeners and the logon read them at the next start.
''' </summary>
Public Class frm_Option

    Private Sub frm_Option_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoadData()

    End Sub

    Public Sub LoadData()
        Try
            ' Only "1" is on, as MainForm reads it.
            chkDtgl.Checked = Pool.Func.GetNodeValue("Option/dtgl") = "1"
            chkFkgl.Checked = Pool.Func.GetNodeValue("Option/fkgl") = "1"
            chkSsjk.Checked = Pool.Func.GetNodeValue("Option/ssjk") = "1"
            chkEnableGroundFloor.Checked = Pool.Func.GetNodeValue("Lift/Option/EnableGroundFloor") = "1"

            ' Empty ports show the ports MainForm falls back to.
            txtListenPort.Text = Pool.Func.GetNodeValue("Option/ListenPort")
            If String.IsNullOrEmpty(txtListenPort.Text) Then txtListenPort.Text = "2000"
            txtClientPortSDK.Text = Pool.Func.GetNodeValue("Option/ClientPortSDK")
            If String.IsNullOrEmpty(txtClientPortSDK.Text) Then txtClientPortSDK.Text = "2001"
            chkListenIPMode.Checked = Pool.Func.GetNodeValue("Option/ListenIPMode") = "1"
            txtListenIP.Text = Pool.Func.GetNodeValue("Option/ListenIP")
            txtThreadAmount.Text = Pool.Func.GetNodeValue("Option/ThreadAmount")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try
            ' Every field is checked before any is written, so a rejected entry changes no option.
            If Not Pool.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtListenPort, 1, 65535) Then Return
            If Not Pool.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtClientPortSDK, 1, 65535) Then Return
            ' The address is used only when the listeners bind to it.
            If chkListenIPMode.Checked AndAlso Not Net.IPAddress.TryParse(txtListenIP.Text.Trim, Nothing) Then
                MessageBox.Show("IP地址格式不正确")
                txtListenIP.Focus()
                Return
            End If
            ' An empty amount leaves the thread pool as it is.
            If Not String.IsNullOrEmpty(txtThreadAmount.Text.Trim) AndAlso Not Pool.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtThreadAmount, 1, 1000) Then Return

            Pool.Func.WriteConfig("Option/dtgl", CStr(IIf(chkDtgl.Checked, "1", "0")))
            Pool.Func.WriteConfig("Option/fkgl", CStr(IIf(chkFkgl.Checked, "1", "0")))
            Pool.Func.WriteConfig("Option/ssjk", CStr(IIf(chkSsjk.Checked, "1", "0")))
            Pool.Func.WriteConfig("Option/ListenPort", txtListenPort.Text.Trim())
            Pool.Func.WriteConfig("Option/ClientPortSDK", txtClientPortSDK.Text.Trim())
            Pool.Func.WriteConfig("Option/ListenIPMode", CStr(IIf(chkListenIPMode.Checked, "1", "0")))
            Pool.Func.WriteConfig("Option/ListenIP", txtListenIP.Text.Trim())
            Pool.Func.WriteConfig("Option/ThreadAmount", txtThreadAmount.Text.Trim())
            Pool.Func.WriteConfig("Lift/Option/EnableGroundFloor", CStr(IIf(chkEnableGroundFloor.Checked, "1", "0")))
            Pool.Func.WriteLog("选项", "保存")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chkListenIPMode_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkListenIPMode.CheckedChanged
        txtListenIP.Enabled = chkListenIPMode.Checked
    End Sub
End Class
