''' <summary>
''' 实时文字监控: the image monitor in its text mode, listing the terminals' real-time door logs.
''' </summary>
Public Class frm_Monitor_Text
    Implements Pool.IForm

    Protected Overrides Function MonitorType() As Para.CapturedImageMonitorType
        Return Para.CapturedImageMonitorType.Text
    End Function

    Public Sub SetRight(ByVal Smc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        ' The settings write the configuration and the event colours.
        If Not Smc.WriteDatabase Then btn_setting.Enabled = False
    End Sub
End Class
