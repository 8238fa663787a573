''' <summary>
''' A note next to a door icon on the map. It closes by itself after a few seconds, or, when popped
''' with AutoClose False, only by its close button.
''' </summary>
Public Class TipBox

    ''' <summary>
    ''' Shared, so a map form hears the closing of every tip through one handler on the class.
    ''' </summary>
    Public Shared Event OnClosedEvent(ByVal ctr As TipBox)

    ''' <summary>
    ''' The tip must already be on the anchor's parent; it is placed to the right of the anchor, or
    ''' to its left where the right side has no room.
    ''' </summary>
    Public Sub Pop(ByVal Detail As String, ByVal Title As String, ByVal Anchor As LightControl, Optional ByVal AutoClose As Boolean = True)
        Try
            lbl_Title.Text = Title
            lbl_Text.Text = Detail
            Location = New Point(Anchor.Right, Anchor.Top)
            If Parent IsNot Nothing AndAlso Right > Parent.ClientSize.Width Then Left = Math.Max(0, Anchor.Left - Width)
            If AutoClose Then Timer1.Start()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the tip off its parent for good and raises OnClosedEvent.
    ''' </summary>
    Public Sub Close()
        Timer1.Stop()
        If Parent IsNot Nothing Then Parent.Controls.Remove(Me)
        RaiseEvent OnClosedEvent(Me)
        Dispose()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Close()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Close()
    End Sub

End Class
