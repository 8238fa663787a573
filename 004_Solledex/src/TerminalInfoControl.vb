' A user control that shows one terminal's details as ten fixed name/value rows in a ListView. The
' constructor creates every row with a single empty value subitem and adds it to the list. That
' way SetVaue, Clear and IsEmpty can index SubItems(1) on each row. SetVaue copies entity fields
' into those cells, or blanks them all when given Nothing. IsEmpty looks only at the terminal ID
' cell.
Imports TaldaLia.Entity

Public Class TerminalInfoControl
    ''' <summary>
    ''' Each row is kept in a field so its value cell can be updated in place, without searching the
    ''' ListView.
    ''' </summary>
    Dim TerminalIDItem As New ListViewItem("终端机编号")
    Dim MacAddressItem As New ListViewItem("Mac地址")
    Dim ModelNameItem As New ListViewItem("模块名称")
    Dim SerialNumberItem As New ListViewItem("序列号")
    Dim RegisteredUserItem As New ListViewItem("已注册用户")
    Dim MaxUserCapacityItem As New ListViewItem("最大可注册")
    Dim FirmwareVersionItem As New ListViewItem("韧体版本")
    Dim CurrentDefenseStateItem As New ListViewItem("保全状态")
    Dim FireAlarmDetectionItem As New ListViewItem("火警侦测")
    Dim CurrentFireAlarmInputState As New ListViewItem("当前火警输入状态")
    Public Sub New()

        Me.InitializeComponent()
        ' A 1-by-16 image list sets the row height to 16 pixels while using almost no icon space.
        Dim imgl As New ImageList
        imgl.ImageSize = New System.Drawing.Size(1, 16)
        ListView1.SmallImageList = imgl
        ' This creates subitem index 1, the value cell that every other member reads or writes.
        TerminalIDItem.SubItems.Add("")
        ListView1.Items.Add(TerminalIDItem)
        MacAddressItem.SubItems.Add("")
        ListView1.Items.Add(MacAddressItem)
        ModelNameItem.SubItems.Add("")
        ListView1.Items.Add(ModelNameItem)
        SerialNumberItem.SubItems.Add("")
        ListView1.Items.Add(SerialNumberItem)
        RegisteredUserItem.SubItems.Add("")
        ListView1.Items.Add(RegisteredUserItem)
        MaxUserCapacityItem.SubItems.Add("")
        ListView1.Items.Add(MaxUserCapacityItem)
        FirmwareVersionItem.SubItems.Add("")
        ListView1.Items.Add(FirmwareVersionItem)
        CurrentDefenseStateItem.SubItems.Add("")
        ListView1.Items.Add(CurrentDefenseStateItem)
        FireAlarmDetectionItem.SubItems.Add("")
        ListView1.Items.Add(FireAlarmDetectionItem)
        CurrentFireAlarmInputState.SubItems.Add("")
        ListView1.Items.Add(CurrentFireAlarmInputState)
        ListView1.Dock = DockStyle.Fill
        SetLang()
    End Sub

    ''' <summary>
    ''' Accepts Nothing and then clears every value cell. The last three fields are shown through
    ''' ToString, so they display whatever text their types produce.
    ''' </summary>
    Public Sub SetVaue(En As TerminalEntity)
        If Not IsNothing(En) Then
            TerminalIDItem.SubItems(1).Text = En.TerminalID.ToString()
            MacAddressItem.SubItems(1).Text = En.MacAddress
            ModelNameItem.SubItems(1).Text = En.ModelName
            SerialNumberItem.SubItems(1).Text = En.SerialNo
            RegisteredUserItem.SubItems(1).Text = En.RegisteredUserNo.ToString()
            MaxUserCapacityItem.SubItems(1).Text = En.MaxUserCapacity.ToString()
            FirmwareVersionItem.SubItems(1).Text = En.FirmwareVersion
            CurrentDefenseStateItem.SubItems(1).Text = En.CurrentDefenseState.ToString
            FireAlarmDetectionItem.SubItems(1).Text = En.FireAlarmDetection.ToString
            CurrentFireAlarmInputState.SubItems(1).Text = En.CurrentFireAlarmInputState.ToString
        Else
            Clear()
        End If
    End Sub
    ''' <summary>
    ''' Returns True before any SetVaue call, and after SetVaue(Nothing) or Clear, because all three
    ''' leave the terminal ID cell empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            If String.IsNullOrEmpty(TerminalIDItem.SubItems(1).Text) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the header label directly. A later SetLang call overwrites whatever was set
    ''' here.
    ''' </summary>
    Public Property DescriptionTitle As String
        Get
            Return lbl_Description.Text
        End Get
        Set(ByVal value As String)
            lbl_Description.Text = value
        End Set
    End Property
    Private Sub Clear()
        TerminalIDItem.SubItems(1).Text = ""
        MacAddressItem.SubItems(1).Text = ""
        ModelNameItem.SubItems(1).Text = ""
        SerialNumberItem.SubItems(1).Text = ""
        RegisteredUserItem.SubItems(1).Text = ""
        MaxUserCapacityItem.SubItems(1).Text = ""
        FirmwareVersionItem.SubItems(1).Text = ""
        CurrentDefenseStateItem.SubItems(1).Text = ""
        FireAlarmDetectionItem.SubItems(1).Text = ""
        CurrentFireAlarmInputState.SubItems(1).Text = ""
    End Sub

    ''' <summary>
    ''' Keeps the value column filling the rest of the control. For example, a width of 300 with a
    ''' 100-wide name column gives 300 - 100 - 5 = 195.
    ''' </summary>
    Private Sub TerminalInfoControl_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        ValueColumn.Width = Me.Width - NameColumn.Width - 5
    End Sub
    ''' <summary>
    ''' Resets the label and both column headers to their default texts. It is called at the end of
    ''' the constructor, after the rows exist.
    ''' </summary>
    Public Sub SetLang()
        lbl_Description.Text = "终端机信息"
        NameColumn.Text = "项"
        ValueColumn.Text = "值"
    End Sub
End Class
