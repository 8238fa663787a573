Imports Custom.Define
Imports Pool
Imports TaldaLia
Imports CloudServer
''' <summary>
''' Fills the main form's left split panel with grouped shortcut buttons, each wired to a click
''' handler on that form.
''' </summary>
Public Class MainInitialize
    Public Shared Sub DoIni(ByVal Fm As MainForm)
        ' One panel control holds every group. Groups are looked up in Items by their title, so
        ' grp_Device must hold the current group's title while its items are added.
        Dim Pc As New Custom.PanelParentControl(Custom.Define.IconSizeType.Big)
        Dim grp_Device As String = String.Empty
        Dim Condition_Door As String = String.Empty
        grp_Device = "基本设置"
        Pc.Add(grp_Device)
        ' Each entry passes a title, an icon from the resources and a delegate to the form's
        ' handler for that button.
        Pc.Items(grp_Device).Add("车辆批量上传", My.Resources.Shop, AddressOf Fm.mnuInfo_CarUpload_Click)
        Pc.Items(grp_Device).Add("人员批量上传", My.Resources.House, AddressOf Fm.mnuInfo_PersonUpload_Click)
        Pc.Items(grp_Device).Add("选项", My.Resources.Options, AddressOf Fm.mnuSys_Option_Click)
        Pc.Items(grp_Device).Add("同步设置", My.Resources.Sync, AddressOf Fm.mnuSys_Sync_Click)
        Pc.Items(grp_Device).Add("数据库设置", My.Resources.Database, AddressOf Fm.mnuSys_Database_Click)
        Pc.Items(grp_Device).Add("用户管理", My.Resources.Account, AddressOf Fm.mnuSys_Users_Click)
        Pc.Items(grp_Device).Add("权限管理", My.Resources.Role, AddressOf Fm.mnuSys_Roles_Click)
        Pc.Items(grp_Device).Add("系统参数", My.Resources.System, AddressOf Fm.mnuSys_Parameter_Click)
        Pc.Items(grp_Device).Add("邮件通知", My.Resources.Mail, AddressOf Fm.mnuSys_Mail_Click)
        Pc.Items(grp_Device).Add("短信通知", My.Resources.SMS, AddressOf Fm.mnuSys_SMS_Click)
        Pc.Items(grp_Device).Add("抓拍照片设置", My.Resources.Camera, AddressOf Fm.mnuSys_CapImage_Click)
        Pc.Items(grp_Device).Add("门岗设置", My.Resources.DoorLog, AddressOf Fm.mnuSys_Door_Click)
        Pc.Items(grp_Device).Add("终端机及通道", My.Resources.Terminal, AddressOf Fm.mnuSys_Terminal_Click)

        ' Each optional group is added only when its settings node reads exactly "1"; any other
        ' value, empty included, leaves the group out. Condition_Door is reused for every node.
        Condition_Door = Pool.Func.GetNodeValue("Option/dtgl")
        If Condition_Door = "1" Then
            grp_Device = "电梯管理"
            Pc.Add(grp_Device)
            Pc.Items(grp_Device).Add("离线梯控", My.Resources.Users, AddressOf Fm.mnuLift_Person_Click)
        End If

        Condition_Door = Pool.Func.GetNodeValue("Option/fkgl")
        If Condition_Door = "1" Then
            grp_Device = "访客管理"
            Pc.Add(grp_Device)
            Pc.Items(grp_Device).Add("访客记录查询", My.Resources.DoorLog, AddressOf Fm.mnuVisitor_Log_Click)
            Pc.Items(grp_Device).Add("访客离开", My.Resources.Out, AddressOf Fm.mnuVisitor_SignOut_Click)
            Pc.Items(grp_Device).Add("访客登记", My.Resources.FriendIn, AddressOf Fm.mnuVisitor_SignIn_Click)

        End If

        Condition_Door = Pool.Func.GetNodeValue("Option/ssjk")
        If Condition_Door = "1" Then
            grp_Device = "实时监控"
            Pc.Add(grp_Device)
            Pc.Items(grp_Device).Add("数据管理", My.Resources.DataManage, AddressOf Fm.mnuMonitor_Data_Click)
            Pc.Items(grp_Device).Add("文字实时监控", My.Resources.Text, AddressOf Fm.mnuMonitor_Text_Click)
            Pc.Items(grp_Device).Add("电子地图监控", My.Resources.Map, AddressOf Fm.mnuMonitor_Map_Click)
            Pc.Items(grp_Device).Add("门岗监控", My.Resources.Way, AddressOf Fm.mnuMonitor_Image_Click)

        End If
        ' The remaining groups are always added, in this order, after any optional ones.
        grp_Device = "物品设施"
        Pc.Add(grp_Device)
        Pc.Items(grp_Device).Add("广告投放信息", My.Resources.edit, AddressOf Fm.mmGuanggaoWB_Click)
        Pc.Items(grp_Device).Add("广告位信息", My.Resources.DataManage, AddressOf Fm.mmGuanggao_Click)
        Pc.Items(grp_Device).Add("维保记录登记", My.Resources.FriendIn, AddressOf Fm.mmfrm_devicesWB_Click)
        Pc.Items(grp_Device).Add("物品设施登记", My.Resources.NewWindow, AddressOf Fm.mmfrm_devices_Click)
        grp_Device = "充值缴费"
        Pc.Add(grp_Device)
        Pc.Items(grp_Device).Add("固定车辆缴费", My.Resources.Car, AddressOf Fm.mnuFee_OwnerCar_Click)
        Pc.Items(grp_Device).Add("商铺物业缴费", My.Resources.Shop, AddressOf Fm.mnuFee_Company_Click)
        Pc.Items(grp_Device).Add("住宅物业缴费", My.Resources.House, AddressOf Fm.mnuFee_Owner_Click)
        Pc.Items(grp_Device).Add("费率设置", My.Resources.Fee, AddressOf Fm.mnuFee_Ratio_Click)
        grp_Device = "住户信息"
        Pc.Add(grp_Device)
        Pc.Items(grp_Device).Add("车位信息", My.Resources.Parking, AddressOf Fm.mnuInfo_Car_Click)
        Pc.Items(grp_Device).Add("商铺、公司及员工信息", My.Resources.Shop, AddressOf Fm.mnuInfo_Company_Click)
        Pc.Items(grp_Device).Add("住宅及住户信息", My.Resources.House, AddressOf Fm.mnuInfo_HouseAndOwner_Click)
        ' The panel is added to the form and brought to the front so controls already in Panel1 do
        ' not cover it.
        With Fm
            .SplitContainer1.Panel1.Controls.Add(Pc)
            Pc.BringToFront()
            ' Count - 1 is the last group added, which is always the residents' info group because
            ' it is added unconditionally at the end; that group gets the focus and is then
            ' collapsed.
            Pc.Items(Pc.Count - 1).Focus()
            Pc.Items(Pc.Count - 1).Collapsed = True
        End With
    End Sub

End Class
