''' <summary>
''' 实时文字监控: the image monitor in the mode its setting chooses (Para.GetCapturedImageMonitorType).
''' </summary>
Public Class frm_Monitor_Text
    Implements Pool.IForm

    Public Sub SetRight(ByVal Smc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        ' The settings write the configuration and the event colours.
        If Not Smc.WriteDatabase Then btn_setting.Enabled = False
    End Sub
End Class
