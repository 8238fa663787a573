''' <summary>
''' Picks an image file (jpg, bmp, png, gif); FileName holds the choice when ShowDialog returns OK.
''' </summary>
Public Class BrowseImageBox
    Private ReadOnly dlg As New OpenFileDialog

    Public Function ShowDialog() As DialogResult
        dlg.Title = "选择图片"
        dlg.Filter = "图片文件(*.jpg;*.jpeg;*.bmp;*.png;*.gif)|*.jpg;*.jpeg;*.bmp;*.png;*.gif"
        Return dlg.ShowDialog()
    End Function

    Public ReadOnly Property FileName() As String
        Get
            Return dlg.FileName
        End Get
    End Property
End Class
