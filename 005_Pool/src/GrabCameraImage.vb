' A picture for a person's photo from the camera beside the desk. The camera gives a still
' picture over HTTP: a GET of the URL in the settings file's Devices/Camera answers with an image
' file (JPEG, PNG or BMP).
Public Class GrabCameraImage
    ''' <summary>
    ''' The picture taken, once the dialog closed with OK; Nothing before.
    ''' </summary>
    Public Property Image As Image

    Private Sub GrabCameraImage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        btnGrab_Click(sender, e)
    End Sub

    Private Sub btnGrab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGrab.Click
        Try
            Dim Url As String = Func.GetNodeValue("Devices/Camera")
            If Url = String.Empty Then Throw New Exception("设置文件中没有摄像头的地址(Devices/Camera)")
            Using Client As New Net.WebClient
                picImage.Image = Tools.ByteArrayToImage(Client.DownloadData(Url))
            End Using
            btnOK.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Image = picImage.Image
        DialogResult = DialogResult.OK
    End Sub
End Class
