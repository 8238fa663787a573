''' <summary>
''' Input checks. A TextBox check that fails shows why and puts the cursor in the box, so the
''' caller just returns. The String check is silent.
''' </summary>
Public Class Verify
    ''' <summary>
    ''' Shows the warning, then focuses the box and selects its text so the user can retype at once;
    ''' it returns False so a caller can write Return Fail(...).
    ''' </summary>
    Private Shared Function Fail(ByVal T As TextBox, ByVal Message As String) As Boolean
        MessageBox.Show(Message, PubDefine.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        T.Focus()
        T.SelectAll()
        Return False
    End Function

    Public Shared Function IsNotEmptyInTextBox(ByVal T As TextBox) As Boolean
        ' Trim makes a box holding only spaces count as empty.
        If T.Text.Trim = String.Empty Then Return Fail(T, "此项不能为空!")
        Return True
    End Function

    Public Shared Function IsNumericAndNotEmpty(ByVal T As TextBox) As Boolean
        If Not IsNotEmptyInTextBox(T) Then Return False
        ' IsNumeric also takes forms such as "-3" or "1.5"; only the first failing check shows its
        ' message.
        If Not IsNumeric(T.Text.Trim) Then Return Fail(T, "请输入数字!")
        Return True
    End Function

    Public Shared Function IsNumericInRangeInTextBoxAndNotEmpty(ByVal T As TextBox, ByVal Min As Double, ByVal Max As Double) As Boolean
        If Not IsNumericAndNotEmpty(T) Then Return False
        Dim Value As Double = CDbl(T.Text.Trim)
        If Value < Min OrElse Value > Max Then Return Fail(T, String.Format("请输入{0}至{1}之间的数字!", Min, Max))
        Return True
    End Function

    Public Shared Function IsPureNumberAndNotEmptyInTextBox(ByVal T As TextBox) As Boolean
        If Not IsNotEmptyInTextBox(T) Then Return False
        ' The pattern matches any text with a non-digit, so "12a", "-5" and "1.0" fail while "007"
        ' passes.
        If T.Text.Trim Like "*[!0-9]*" Then Return Fail(T, "只能输入数字!")
        Return True
    End Function

    Public Shared Function IsPureNumberInRangeInTextBoxAndNotEmpty(ByVal T As TextBox, ByVal Min As Double, ByVal Max As Double) As Boolean
        If Not IsPureNumberAndNotEmptyInTextBox(T) Then Return False
        ' The text is already digits only, so this can fail only on range: with Min 1 and Max 12,
        ' "13" fails.
        If Not IsPureNumberInRangeAndNotEmpty(T.Text.Trim, Min, Max) Then Return Fail(T, String.Format("请输入{0}至{1}之间的整数!", Min, Max))
        Return True
    End Function

    Public Shared Function IsPureNumberInRangeAndNotEmpty(ByVal T As TextBox, ByVal Min As Double, ByVal Max As Double) As Boolean
        Return IsPureNumberInRangeInTextBoxAndNotEmpty(T, Min, Max)
    End Function

    ''' <summary>
    ''' Digits only, Min to Max; no message.
    ''' </summary>
    Public Shared Function IsPureNumberInRangeAndNotEmpty(ByVal S As String, ByVal Min As Double, ByVal Max As Double) As Boolean
        ' Empty text and any non-digit return False before CDbl runs.
        If String.IsNullOrEmpty(S) OrElse S Like "*[!0-9]*" Then Return False
        Dim Value As Double = CDbl(S)
        ' Both bounds are inclusive: "5" passes with Min 5.
        Return Value >= Min AndAlso Value <= Max
    End Function

    Public Shared Function IsRowsSelected(ByVal Dgv As DataGridView) As Boolean
        ' Only whole selected rows count, not single selected cells.
        If Dgv.SelectedRows.Count > 0 Then Return True
        MessageBox.Show("请先选择记录!", PubDefine.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function
End Class
