' Lets the user edit the automatic log download settings under the
' AutoDownloadOldestNonRetrievedLogs config node. LoadData fills an AutoRunSettingControl held in
' ctr. btn_OK_Click reads that control back, writes each value to the same keys, raises the shared
' OnRefreshEvent and closes the form.
Imports Pool

Partial Public Class frm_ControlCenter_AutoDownloadLogSetting

    Public Sub New()
        MyBase.New()

        '该调用是 Windows Form 设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    ''' <summary>
    ''' Only LoadData sets this. btn_OK_Click reads it, so it is Nothing until the form has loaded.
    ''' </summary>
    Dim ctr As AutoRunSettingControl = Nothing

    Private Sub frm_ControlCenter_DownloadSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadData()

    End Sub

    Public Sub LoadData()
        Try
            Application.DoEvents()

            ' Each call adds a new control to Tab_General and points ctr at it.
            ctr = New AutoRunSettingControl
            ctr.Dock = DockStyle.Fill
            Me.Tab_General.Controls.Add(ctr)

            Dim v As String = Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/IsEnabled")
            ' Only the exact text "1" turns the option on. "0", an empty value or any other text
            ' leaves it off.
            If v = "1" Then
                ctr.IsEnabled = True
            Else
                ctr.IsEnabled = False
            End If
            ctr.IsEnabledText = "启用自动下载功能"

            ctr.Interval = Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/Interval")
            ' A missing or empty Interval falls back to 30 minutes, so a blank node shows "30".
            If String.IsNullOrEmpty(ctr.Interval) Then
                ctr.Interval = "30"
            End If
            ctr.IntervalText = "自动下载执行间隔(分钟)"

            v = Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/IsFromSelectedTerminal")
            If v = "1" Then
                ctr.IsFromSelectedTerminal = True
            Else
                ctr.IsFromSelectedTerminal = False
            End If


            ctr.TerminalIDList = Func.GetNodeChildrenValues("AutoDownloadOldestNonRetrievedLogs/TerminalList")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The event is Shared, so handlers attach to the class rather than to one dialog instance.
    ''' </summary>
    Public Shared Event OnRefreshEvent()

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' CInt throws on non-numeric text. Nothing has then been written, and the dialog
            ' stays open.
            Dim intervalValue As Integer = CInt(ctr.Interval)
            Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/IsEnabled", IIf(ctr.IsEnabled, "1", "0"))
            Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/Interval", intervalValue)
            Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/IsFromSelectedTerminal", IIf(ctr.IsFromSelectedTerminal, "1", "0"))
            Func.WriteConfigChildrenValue(ctr.ValueCollection, "AutoDownloadOldestNonRetrievedLogs/TerminalList")


            ' This is reached only after all four config writes have returned without throwing.
            RaiseEvent OnRefreshEvent()

            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
