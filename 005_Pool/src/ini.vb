''' <summary>
''' Joins Pool to the rest of the program once the user has logged on (MainForm_Load). Calling it
''' again changes nothing.
''' </summary>
Public Class ini
    Public Shared Sub DoIni()
        EventCenter.Hook()
        Tools.UpdateImageSize()
    End Sub
End Class
