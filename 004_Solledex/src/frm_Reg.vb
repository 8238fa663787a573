' Registration dialog that checks an entered registration code against this machine's disk serial
' number and, on a match, records it and ends the trial. On load it shows the serial; the register
' button decrypts the code, reads lists/ApplyCode from the resulting XML and compares it with a
' fresh serial. Only a match saves the code and releases the trial, then closes with OK. Each
' failure shows a message and reselects the code box for another try.
Imports Pool
Imports System.Text
Imports System.Xml
Public Class frm_Reg
    Private Sub frm_Reg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtCode.Text = String.Empty
        txtCode.Focus()
        ' The serial shown here is the apply code that a valid registration code must carry in its
        ' ApplyCode node.
        tbxHard.Text = Para.GetDiskSerialNo()
    End Sub

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click

        If Not Verify.IsNotEmptyInTextBox(txtCode) Then
            Exit Sub
        End If


        Try
            Dim txt As String = txtCode.Text.Trim
            Dim hard As String
            Try
                hard = Crypto.Decrypt(txt)
            Catch ex As Exception
                MessageBox.Show("无法识别的注册码")
                txtCode.Focus()
                txtCode.SelectAll()
                Return
            End Try
            Try
                Dim doc As New XmlDocument
                doc.LoadXml(hard)
                Dim node As XmlElement
                node = DirectCast(doc.SelectSingleNode("lists/ApplyCode"), XmlElement)
                ' If the node is absent, node is Nothing, so InnerText throws and the catch below
                ' reports it.
                hard = node.InnerText
            Catch ex As Exception
                MessageBox.Show("无授权信息,无法注册")
                txtCode.Focus()
                txtCode.SelectAll()
                Return
            End Try

            Dim act As String = Pool.Para.GetDiskSerialNo
            If hard <> act Then
                MessageBox.Show("申请码错误!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCode.Focus()
                txtCode.SelectAll()
                Exit Sub
            End If

            Dim param As New DBData.SysPara
            With param
                .Flag = Para.SysParaType.RegInfo
                ' The still-encrypted trimmed text is stored, not the decrypted XML.
                .Data = Encoding.UTF8.GetBytes(txt)
            End With
            ' Saving comes before ReleaseTrial, so if AddSysPara throws, the trial is not released
            ' and the outer catch shows the error.
            DBStore.AddSysPara(param)

            Law.ReleaseTrial()
            MessageBox.Show("注册成功")
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtCode.Focus()
            txtCode.SelectAll()
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Once the trial has ended, cancelling exits the whole application instead of returning to
        ' it.
        If Not Law.IsInTrialEnd Then
            Me.Close()
        Else
            Application.Exit()
        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.vendor.example/")
    End Sub
End Class
