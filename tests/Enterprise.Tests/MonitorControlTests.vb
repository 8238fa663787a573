Imports Pool
Imports Solledex
Imports TaldaLia.Entity

''' <summary>
''' The monitors' setting dialogs and what the image monitor shows, through the forms.
''' </summary>
<Collection("SqlServer")>
Public Class MonitorControlTests

    ''' <summary>
    ''' Checks every item whose text starts with Prefix, so "6:" matches an item beginning "6:" but
    ''' not one beginning "16:". Items that are already checked stay checked.
    ''' </summary>
    Private Shared Sub Tick(ByVal List As CheckedListBox, ByVal Prefix As String)
        For i As Integer = 0 To List.Items.Count - 1
            If CStr(List.Items(i)).StartsWith(Prefix) Then List.SetItemChecked(i, True)
        Next
    End Sub

    ' The codes are kept as decimal text, which frm_Monitor_Map/frm_Monitor_Image read back with CInt.
    <Fact>
    Public Sub MonitorMapSetting_EventSelectorsKeepTheChosenCodes()
        ' These seeds give the dialog codes 3 and 12 as activated and 17 as an alarm. The saved
        ' list then expected is {3, 6, 12}, so the dialog writes back the codes it loaded plus the
        ' new tick, in ascending order here.
        Func.WriteConfig("MonitorMap/DoorIconAnimationTime", "500")
        Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"a", "3"}, {"b", "12"}}, "MonitorMap/ActivatedEvent")
        Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"a", "17"}}, "MonitorMap/AlarmEvent")
        Using Frm As New frm_Monitor_Map_Setting
            Frm.Show()
            Application.DoEvents()
            Tick(Find(Of CheckedListBox)(Find(Of Control)(Frm, "Tab_ActivatedEvent"), "clb1"), "6:")
            Find(Of Button)(Frm, "btn_OK").PerformClick()
            Assert.Equal(DialogResult.OK, Frm.DialogResult)
        End Using
        ' The alarm list is not touched by the tick, so it keeps its single code, 17.
        Assert.Equal({"3", "6", "12"}, Func.GetNodeChildrenValues("MonitorMap/ActivatedEvent"))
        Assert.Equal({"17"}, Func.GetNodeChildrenValues("MonitorMap/AlarmEvent"))
    End Sub

    ' Job 28: the setting dialog keeps the event colours it loaded; the monitor shows an activated event in its
    ' colour and drops the others.
    <Fact>
    Public Sub MonitorImage_ShowsActivatedEventInItsColour()
        Gate.LogOn()
        ' Red is stored for event 3 in the database, and the activated list is emptied in the
        ' config, so only the tick below chooses code 3.
        Module1.DBStore.UpdateRealtimeImageEventColor(New Dictionary(Of Integer, Integer) From {{3, Color.Red.ToArgb}})
        Func.WriteConfigChildrenValue(New Dictionary(Of String, String), "MonitorImage/ActivatedEvent")
        Using Frm As New frm_Monitor_Image_Setting
            Frm.Show()
            Application.DoEvents()
            Tick(Find(Of CheckedListBox)(Find(Of Control)(Frm, "Tab_ActivatedEvent"), "clb1"), "3:")
            Find(Of Button)(Frm, "btn_OK").PerformClick()
        End Using
        Dim Monitor As New frm_Monitor_Image
        Using Main As Form = Gate.AddForm(Monitor)
            ' Code 4 is not activated and code 3 is. Exactly one non-blank row must remain, which
            ' shows that the capture for code 4 was dropped.
            For Each Code As Integer In {4, 3}
                Monitor.AddIPCameraCapturedInJPEG(New IPCameraCapturedInJPEGEntity With {.EventAlarmCodeInt32 = Code, .UserName = "张三"}, EventArgs.Empty)
            Next
            Dim Rows = Find(Of Control)(Monitor, "pnl_Main").Controls.OfType(Of RealtimeMonitorControl)().Where(Function(r) Not r.IsBlank).ToList()
            Dim Text As Control = Assert.Single(Rows).Controls.Find("txt_DateTime", True)(0)
            Assert.Contains("姓名:张三", Text.Text)
            Assert.Equal(Color.Red.ToArgb, Text.ForeColor.ToArgb)
        End Using
    End Sub
End Class
