Imports Pool
Imports Solledex

''' <summary>
''' The event and terminal pick lists of the monitor and auto-run setting dialogs, through the dialogs.
''' </summary>
Public Class MonitorControlTests

    Private Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub Tick(ByVal List As CheckedListBox, ByVal Prefix As String)
        For i As Integer = 0 To List.Items.Count - 1
            If CStr(List.Items(i)).StartsWith(Prefix) Then List.SetItemChecked(i, True)
        Next
    End Sub

    ' The codes are kept as decimal text, which frm_Monitor_Map/frm_Monitor_Image read back with CInt.
    <Fact>
    Public Sub MonitorMapSetting_EventSelectorsKeepTheChosenCodes()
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
        Assert.Equal({"3", "6", "12"}, Func.GetNodeChildrenValues("MonitorMap/ActivatedEvent"))
        Assert.Equal({"17"}, Func.GetNodeChildrenValues("MonitorMap/AlarmEvent"))
    End Sub
End Class
