''' <summary>
''' Shows a stored image (e.g. a captured JPEG) in a modal window.
''' </summary>
Public Class Viewer
    Public Shared Sub ViewImage(ByVal Data As Byte(), ByVal Title As String)
        Using v As New Viewer
            v.Text = Title
            v.PictureBox1.Image = Tools.ByteArrayToImage(Data)
            v.ShowDialog()
        End Using
    End Sub
End Class
