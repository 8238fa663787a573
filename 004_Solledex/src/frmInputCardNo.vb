''' <summary>
''' Prompts for a card number, which the user can type or fill from a card reader through
''' Pool.MifareCenter.ReadCardNo; a failed read shows the returned message and leaves the box
''' unchanged. OK closes with DialogResult.OK only once Pool.Verify accepts the text as a number
''' from 1 to 4294967295, the unsigned 32-bit maximum. Callers must set Title and Description before
''' showing the form, since Load applies them, and read the trimmed entry through Value.
''' </summary>
Public Class frmInputCardNo
    Public Title As String = "输入卡号"
    Public Description As String = "请输入或读取卡号"

    Private Sub frmInputCardNo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = Title
        Me.Label1.Text = Description
    End Sub

    Private Sub btnReadCardNo_Click(sender As System.Object, e As System.EventArgs) Handles btnReadCardNo.Click
        Dim message As String = String.Empty
        Dim currentCardNo As String = String.Empty

        If Not Pool.MifareCenter.ReadCardNo(currentCardNo, message, True) Then
            MessageBox.Show(message)
            Return
        End If

        txtCardNo.Text = currentCardNo
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If Not Pool.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtCardNo, 1, 4294967295.0) Then
            Return
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Property Value() As String
        Get
            Return Me.txtCardNo.Text.Trim()
        End Get
        Set(value As String)
            Me.txtCardNo.Text = value
        End Set
    End Property
End Class
