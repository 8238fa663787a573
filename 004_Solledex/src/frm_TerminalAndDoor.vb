' Holds a form for editing a terminal's parameters and its door settings. The constructor docks a
' department tree in the left panel, wires its selection to TreeView1_AfterSelect and then calls
' ini. ini fills the choice lists, queues the parameter types in cmdList, and loads every TimeZone
' row into the door tab's time-zone combo boxes, keeping the IDs in Zonelst. The Load event then
' fills the tree.
Imports Pool
Imports TaldaLia

Partial Public Class frm_TerminalAndDoor
    Inherits System.Windows.Forms.Form
    Implements IForm

    Private CanDB As Boolean = True
    Private CanTerminal As Boolean = True

    Dim CurrentDep As String = String.Empty
    Dim CurrentDid As String = String.Empty
    Dim CurrentTerminalID As Integer = 0
    Dim cmdList As New List(Of Request.ConfigureSystemParameterRequest.ParameterType)
    Dim CurrentIndex As Integer = 0
    ' The terminal of the running read chain (0 for none); a reply of another, or to another
    ' parameter than the one last asked, is dropped. Replies come on service threads, so both
    ' are checked and changed under ReadLock.
    Dim ReadTid As Integer = 0
    Private ReadOnly ReadLock As New Object

    Dim CurrentTid As Integer = 0
    Dim CurrentChID As String = String.Empty
    Dim CurrentDoorIndex As Integer = 1


    ''' <summary>
    ''' One TimeZoneID per TimeZone row, added in the same order as the entries in each time-zone
    ''' combo box, so SelectedIndex i of such a box maps to Zonelst(i).
    ''' </summary>
    Dim Zonelst As New List(Of Integer)

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Terminal, True)
        With DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
        End With
        ' Tree selections reach TreeView1_AfterSelect only through this handler, because it is
        ' attached here rather than with Handles.
        AddHandler DepCtr.AfterSelect, New DepartmentTreeControl.AfterSelectEventHandler(AddressOf TreeView1_AfterSelect)

        pnlLeft.Controls.Add(DepCtr)
        ' The terminal message label starts hidden.
        lblTerminalMessage.Visible = False

        ' ini runs once, from the constructor; it never clears cmdList or Zonelst, so a second
        ' call would duplicate their entries.
        ini()
    End Sub

    Sub ini()
        ' Item order gives each choice its index: 0 is disabled, 1 is enabled.
        cbo_AntiDuress.Items.Clear()
        cbo_AntiDuress.Items.Add("禁用")
        cbo_AntiDuress.Items.Add("启用")

        cbo_AntiPassBack.Items.Clear()
        cbo_AntiPassBack.Items.Add("禁用")
        cbo_AntiPassBack.Items.Add("启用")

        ' Entries are appended in this order and never cleared here: the terminal parameters
        ' DisplayTerminalPara shows, of which btnUpdateTerminal writes three back.
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress) '读取IP地址
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.DORTAVOSubnetMask) '读取子网掩码
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.DORTAVOGateway) '读取网关
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.SEMACDNSServer) '读取DNS服务器
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.SoftwareIPAddress) '读取软件IP地址
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.ListenPortNumber) '读取监听端口
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.AntiPassBack) '读取反潜回
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.AntiDuress) '读取防胁迫
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.NextSEMACIP) '读取下一台控制器IP
        cmdList.Add(TaldaLia.Request.ConfigureSystemParameterRequest.ParameterType.WebManagementPort) '读取网页管理端口

        ' Lets pending window messages run before the database query blocks the thread.
        System.Windows.Forms.Application.DoEvents()

        Using db As DataTable = DBCommon.GetDatatable("select * from TimeZone")
            For Each row As DataRow In db.Rows
                ' For a row with TimeZoneID 3, the entry text is "[3]:" followed by that row's
                ' Name.
                Dim zone As String = "[" & row("TimeZoneID") & "]:" & row("Name")

                For Each ctrl As Control In TabDoor.Controls
                    ' The exact type name is compared, so ComboBox subclasses are skipped, and
                    ' only direct children of TabDoor are visited.
                    If ctrl.GetType().Name <> "ComboBox" Then
                        Continue For
                    End If

                    Select Case ctrl.Name
                        ' These boxes hold fixed choice lists filled after this loop, so they get
                        ' no time-zone entries.
                        Case "cbo_AccessLogRecord", "cbo_DoorSensorMode", "cbo_MultipleBadgeTimeZoneIndex_Type", "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type", "cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type" _
                            , "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded", "cbo_RemoteGrantNeeded", "cbo_DualInterlockingChecking", "cmbDoorIndex", "cmbDoorType"
                        Case Else
                            Dim cbo As ComboBox = DirectCast(ctrl, ComboBox)
                            cbo.Items.Add(zone)
                    End Select


                Next
                ' The ID is added once per row, after the row's entry has gone into every
                ' time-zone combo box.
                Zonelst.Add(CInt(row("TimeZoneID")))
            Next
        End Using

        ' These lists are appended after the time-zone loop, and their item order sets each
        ' choice's index.
        cbo_DoorSensorMode.Items.Add("N/A")
        cbo_DoorSensorMode.Items.Add("一般模式(开/关)")
        cbo_DoorSensorMode.Items.Add("线路检测(短路/开路)")

        cbo_AccessLogRecord.Items.Add("忽略")
        cbo_AccessLogRecord.Items.Add("记录")
        cbo_AccessLogRecord.Items.Add("TA")

        cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add("双重")
        cbo_MultipleBadgeTimeZoneIndex_Type.Items.Add("三重")

        cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add("双重")
        cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Type.Items.Add("三重")

        cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add("双重")
        cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Items.Add("三重")

        cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add("不需要")
        cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Items.Add("需要")

        cbo_DualInterlockingChecking.Items.Add("关")
        cbo_DualInterlockingChecking.Items.Add("开")

        cbo_RemoteGrantNeeded.Items.Add("关")
        cbo_RemoteGrantNeeded.Items.Add("开")
    End Sub


    ''' <summary>
    ''' The tree's data is loaded only at Load, after the selection handler has been attached in the
    ''' constructor.
    ''' </summary>
    Private Sub frm_HouseAndOwner_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        System.Windows.Forms.Application.DoEvents()
        DepCtr.LoadData()
    End Sub
End Class
