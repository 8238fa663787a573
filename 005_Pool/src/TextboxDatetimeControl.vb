''' <summary>
''' A date held as text: typed in, or picked from the drop-down calendar. An empty Text means no date.
''' </summary>
Public Class TextboxDatetimeControl
    Public Overrides Property Text() As String
        Get
            Return TextBox1.Text
        End Get
        Set(ByVal value As String)
            TextBox1.Text = value
        End Set
    End Property

    Private Sub DateTimePicker1_CloseUp(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker1.CloseUp
        TextBox1.Text = DateTimePicker1.Value.ToString("yyyy-MM-dd")
    End Sub
End Class
