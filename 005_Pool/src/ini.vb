''' <summary>
''' Joins Pool to the rest of the program once the user has logged on (MainForm_Load). Calling it
''' again changes nothing.
''' </summary>
Public Class ini
    Public Shared Sub DoIni()
        EventCenter.Hook()
        Tools.UpdateImageSize()
        Try
            SMSCenter.UpdateSetting()
            MailCenter.UpdateSetting()
        Catch ex As Exception
            Func.WriteLog("ini.DoIni", ex.Message)
        End Try
    End Sub
End Class
