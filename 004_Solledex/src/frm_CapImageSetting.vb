''' <summary>
''' Edits two captured-image settings: a size limit, allowed from 20 to 10000, and a month count,
''' allowed from 1 to 24. On load the text boxes are filled from GetMaxSize and GetDeleteMonth.
''' These read the CapturedImage/MaxSize and CapturedImage/DeleteMonth config nodes and fall back to
''' 100 and 6 when the stored value is not numeric or is zero or below, so a stored "-5" size shows
''' as 100. OK checks the size first, then the months, and returns at the first rejected value. It
''' then writes both trimmed values, raises OnRefresh, calls Pool.Tools.UpdateImageSize and closes.
''' Any exception is shown in a message box.
''' </summary>
Public Class frm_CapImageSetting

    Private Sub frm_CapImageSetting_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoadData()

    End Sub

    Public Sub LoadData()
        Try

            txtMonth.Text = GetDeleteMonth()
            txtSize.Text = GetMaxSize()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try


            If Not Pool.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtSize, 20, 10000) Then
                Return


            End If

            If Not Pool.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtMonth, 1, 24) Then
                Return

            End If

            Pool.Func.WriteConfig("CapturedImage/MaxSize", txtSize.Text.Trim())
            Pool.Func.WriteConfig("CapturedImage/DeleteMonth", txtMonth.Text.Trim())
            RaiseEvent OnRefresh()
            Pool.Tools.UpdateImageSize()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Shared Event OnRefresh()
    Public Shared Function GetMaxSize() As Integer
        Dim temp As String = Pool.Func.GetNodeValue("CapturedImage/MaxSize")
        If IsNumeric(temp) Then
            Dim value As Integer = temp
            If value <= 0 Then
                Return 100
            Else
                Return value
            End If
        End If
        Return 100
        '抓拍照片限制大小

    End Function

    Public Shared Function GetDeleteMonth() As Integer
        Dim temp As String = Pool.Func.GetNodeValue("CapturedImage/DeleteMonth")
        If IsNumeric(temp) Then
            Dim value As Integer = temp
            If value <= 0 Then
                Return 6
            Else
                Return value
            End If
        End If
        Return 6

    End Function
End Class
