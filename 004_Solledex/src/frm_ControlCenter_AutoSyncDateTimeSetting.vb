' Edits the automatic terminal clock-sync settings under the AutoSyncTerminalDateTime config node,
' following the same pattern as the download dialog. LoadData fills an AutoRunSettingControl held
' in ctr. btn_OK_Click writes its values back to the same keys, raises the shared OnRefreshEvent
' and closes the form.
Imports Pool

Partial Public Class frm_ControlCenter_AutoSyncDateTimeSetting

    Public Sub New()
        MyBase.New()

        '该调用是 Windows Form 设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    Dim ctr As AutoRunSettingControl = Nothing

    Private Sub frm_ControlCenter_DownloadSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadData()

    End Sub

    Public Sub LoadData()
        Try
            Application.DoEvents()

            ctr = New AutoRunSettingControl
            ctr.Dock = DockStyle.Fill
            Me.Tab_General.Controls.Add(ctr)

            Dim v As String = Func.GetNodeValue("AutoSyncTerminalDateTime/IsEnabled")
            If v = "1" Then
                ctr.IsEnabled = True
            Else
                ctr.IsEnabled = False
            End If
            ctr.IsEnabledText = "启用自动校准功能"

            ctr.Interval = Func.GetNodeValue("AutoSyncTerminalDateTime/Interval")
            If String.IsNullOrEmpty(ctr.Interval) Then
                ' A missing or empty Interval is shown as 60.
                ctr.Interval = "60"
            End If

            v = Func.GetNodeValue("AutoSyncTerminalDateTime/IsFromSelectedTerminal")
            ' Any value other than "1", including an empty one, clears the option.
            If v = "1" Then
                ctr.IsFromSelectedTerminal = True
            Else
                ctr.IsFromSelectedTerminal = False
            End If

            ctr.TerminalIDList = Func.GetNodeChildrenValues("AutoSyncTerminalDateTime/TerminalList")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Shared Event OnRefreshEvent()

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            Func.WriteConfig("AutoSyncTerminalDateTime/IsEnabled", IIf(ctr.IsEnabled, "1", "0"))
            ' The interval is converted here, after the IsEnabled write has already run. If CInt
            ' throws, the catch shows the message, the remaining keys are not written and the
            ' dialog stays open.
            Func.WriteConfig("AutoSyncTerminalDateTime/Interval", CInt(ctr.Interval))
            Func.WriteConfig("AutoSyncTerminalDateTime/IsFromSelectedTerminal", IIf(ctr.IsFromSelectedTerminal, "1", "0"))
            Func.WriteConfigChildrenValue(ctr.ValueCollection, "AutoSyncTerminalDateTime/TerminalList")

            ' This is raised only after all four writes have returned, so handlers run after the
            ' new values have been written.
            RaiseEvent OnRefreshEvent()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
