''' <summary>
''' Asks for one line of text; Value holds what was typed when ShowDialog returns OK.
''' </summary>
Public Class InputBox
    Public Sub New(ByVal DefaultValue As String, ByVal Title As String, ByVal Prompt As String)
        InitializeComponent()
        Me.Text = Title
        lblPrompt.Text = Prompt
        txtValue.Text = DefaultValue
    End Sub

    Public ReadOnly Property Value() As String
        Get
            Return txtValue.Text
        End Get
    End Property
End Class
