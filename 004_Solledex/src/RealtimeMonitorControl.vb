Imports TaldaLia.Entity

''' <summary>
''' One row of the real-time image monitor: the event text, the captured image and the user's
''' stored photo.
''' </summary>
Public Class RealtimeMonitorControl

    ''' <summary>
    ''' Event code to text colour (Color.ToArgb), from the EventColor table. Shared by every row;
    ''' frm_Monitor_Image reloads it when its settings change.
    ''' </summary>
    Public Shared lstColor As New Dictionary(Of Integer, Integer)

    Private _IsBlank As Boolean = True

    ''' <summary>
    ''' True until the row has shown an event.
    ''' </summary>
    Public ReadOnly Property IsBlank() As Boolean
        Get
            Return _IsBlank
        End Get
    End Property

    ''' <summary>
    ''' The caller catches and logs what fails here.
    ''' </summary>
    Public Sub SetValue(ByVal En As IPCameraCapturedInJPEGEntity)
        Dim sb As New System.Text.StringBuilder
        sb.Append("时间:" & En.EntryDate.ToString)
        sb.Append(vbCrLf & "姓名:" & En.UserName)
        sb.Append(vbCrLf & "部门:" & Pool.Func.GetDepartmentHouseName(Val(En.Department)))
        sb.Append(vbCrLf & "用户编号:" & IIf(En.UserID = 0, String.Empty, En.UserID.ToString))
        sb.Append(vbCrLf & "卡号:" & En.CardNo)
        sb.Append(vbCrLf & "门名称:" & En.DoorName)
        sb.Append(vbCrLf & "进出:" & En.InOutIndication)
        sb.Append(vbCrLf & "事件描述:" & En.EventAlarmCode)
        txt_DateTime.Text = sb.ToString
        txt_DateTime.ForeColor = If(lstColor.ContainsKey(En.EventAlarmCodeInt32), Color.FromArgb(lstColor(En.EventAlarmCodeInt32)), SystemColors.WindowText)
        pic_Realtime.Image = En.CapturedImage
        pic_FromFile.Image = En.Photo
        _IsBlank = False
    End Sub

    ''' <summary>
    ''' The text is as tall as the images; frm_Monitor_Image calls this after it sizes them.
    ''' </summary>
    Public Sub RealtimeMonitorControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        txt_DateTime.Height = pic_Realtime.Height
    End Sub

End Class
