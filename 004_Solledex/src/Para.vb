' Holds application-wide settings, enum codes and small lookups as shared members. Most values
' load lazily: the first read fetches from the database through DBStore or from config nodes
' through Pool.Func.GetNodeValue. The result is cached in a shared field, with a sentinel
' (Nothing, Integer.MinValue, -1 or an empty string) marking "not yet loaded". Setters only
' overwrite the cache and write nothing back. GetAccession needs LogonUser to be assigned first.
' The remaining helpers turn stored integer codes into Chinese display labels.
Imports Solledex.DBData
Imports TaldaLia

Public Class Para
    Public Shared ReadOnly MaxUserID As UInteger = 95000

    Public Shared ReadOnly MaxFloorNo As Integer = 128


    Public Enum TypeOfPerson
        House = 0
        HouseCar = 1
        Company = 2
        CompanyCar = 3
    End Enum

    Public Enum TypeOfDoor
        UserWay = 0
        CarWay = 1
    End Enum

    Public Enum TerminalDisplayType
        None = 0
        Elevator = 1
        ExceptElevator = 2
        Camera = 3
    End Enum

    Public Enum SysParaType
        SysSettings = 0
        TrialInfo = 1
        RegInfo = 2
        CardNo = 3
        TerminalMacAddress = 4
        EmailNotify = 5
        SMSNotify = 6
        TempCardInfo = 7
        DiskSerialNoForThisApplySoftware_Teacher = 8
        DiskSerialNoForThisApplySoftware_Student = 9
    End Enum

    Public Enum DepartmentLevel
        Department = 0
        Level1 = 1
        Level2 = 2
        Level3 = 3
        Level4 = 4
        Top = 65535
        '住宅树:区域、房屋; 商铺树:区域、商铺
        Rooms = 5
        Owner = 6
        Company = 7
        House = 8
        '控制器树:区域、控制器、门
        Zone = 9
        Item = 10
        ReaderAndDoor = 11
        '通道树:中心、节点、控制器、门
        CenterLevel = 12
        NodeLevel = 13
        TermianlLevel = 14
        DoorLevel = 15
    End Enum


    ''' <summary>
    ''' Must be set before GetAccession runs, since its RoleID selects which permission rows are
    ''' loaded and looked up.
    ''' </summary>
    Public Shared LogonUser As UserEntity = Nothing

    ''' <summary>
    ''' Loaded once for the RoleID of LogonUser at that moment; assigning a different LogonUser
    ''' later does not reload it.
    ''' </summary>
    Private Shared _UserAccessionTable As DataTable = Nothing
    ''' <summary>
    ''' Per-module cache. Modules without a permission row are cached too, so each ModuleID reaches
    ''' the table at most once.
    ''' </summary>
    Private Shared _AccessionDic As New Dictionary(Of Integer, Pool.AppAccession)

    Public Shared IsBuse As Boolean = False

    Public Shared Function GetAccession(ByVal ModuleID As Integer) As Pool.AppAccession
        If _AccessionDic.ContainsKey(ModuleID) Then Return _AccessionDic(ModuleID)

        If IsNothing(_UserAccessionTable) Then
            _UserAccessionTable = DBStore.LoadRolesAccessionByRoleID(LogonUser.RoleID)
            ' The composite key on RoleID and ModuleID is what lets Rows.Find match both values;
            ' Find throws when a table has no primary key.
            _UserAccessionTable.PrimaryKey = New DataColumn() {_UserAccessionTable.Columns("RoleID"), _UserAccessionTable.Columns("ModuleID")}
        End If
        Dim Dr As DataRow = _UserAccessionTable.Rows.Find(New Object() {LogonUser.RoleID, ModuleID})
        Dim Acc As Pool.AppAccession = Nothing
        If Not IsNothing(Dr) Then
            Acc = Pool.AppAccession.GetInstance(CInt(Dr("Accession")))
        Else
            ' A module with no row for the role gets Pool.AppAccession.GetEmptyOne instead of a
            ' row-based instance.
            Acc = Pool.AppAccession.GetEmptyOne
        End If
        If Not _AccessionDic.ContainsKey(ModuleID) Then _AccessionDic.Add(ModuleID, Acc)
        Return Acc
    End Function

    Public Delegate Sub EmptyHandler()
    Public Delegate Sub ExecuteArgzHandler(ByVal Ea As Service.ExecuteArgz)

    Public Enum ModelType
        DortavoS1 = 1
        DortavoS2 = 2
        DortavoS3 = 3
    End Enum


    Public Enum SexType
        None = 0
        Male = 1
        Female = 2
    End Enum

    Public Enum TypeOfFeeStyle
        Monthly = 1
        DirectCash = 2
        Electricity = 3
        Water = 4
        GreenWater = 5
        GreenElectricity = 6
        Other = 7
    End Enum

    ''' <summary>
    ''' 缴费明细: None 物业费(DetailFeeOwner), Car 固定车辆(DetailFeeStaticCar)
    ''' </summary>
    Public Enum TypeOfFeeKind
        None = 0
        Car = 1
    End Enum

    Public Enum TypeOfDepartment
        Owner = 0
        Company = 1
        Car = 2
        Terminal = 3
        Device = 4
        Guanggao = 5
    End Enum

    Public Enum GroupMode
        [Standard] = 0
        [Extended] = 1
    End Enum


    Public Enum TypeOfDiscount
        None = 0
        Months = 1
        Money = 2
    End Enum


    Public Enum TypeOfCredential
        None = 0
        IDCard = 1
        DriverCard = 2
        LivingCard = 3
        Others = 9
    End Enum

    ''' <summary>
    ''' Built on first read with the four log-retrieval commands; the same list instance is returned
    ''' afterwards, so changes made by one caller are seen by all.
    ''' </summary>
    Public Shared ReadOnly Property DownloadCommandList() As List(Of TaldaLia.Define.CommandType)
        Get
            If IsNothing(_DownloadCommandList) Then
                _DownloadCommandList = New List(Of Define.CommandType)
                _DownloadCommandList.Add(Define.CommandType.RetrievingAllEntryExitLog)
                _DownloadCommandList.Add(Define.CommandType.RetrievingAllLatestLogsOnTheDORTAVO)
                _DownloadCommandList.Add(Define.CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO)
                _DownloadCommandList.Add(Define.CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO)

            End If
            Return _DownloadCommandList
        End Get
    End Property

    Private Shared _DownloadCommandList As List(Of Define.CommandType) = Nothing
    ''' <summary>
    ''' Integer.MinValue means "not loaded"; a stored start floor equal to that value would be
    ''' fetched again on every read.
    ''' </summary>
    Private Shared _StartFloorNumber As Integer = Integer.MinValue

    Public Shared Property StartFloorNumber() As Integer
        Get
            If _StartFloorNumber = Integer.MinValue Then
                _StartFloorNumber = DBStore.GetElevatorStartFloor()
            End If
            Return _StartFloorNumber
        End Get
        Set(ByVal value As Integer)
            _StartFloorNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Tri-state flag: -1 not yet read, 0 false, 1 true.
    ''' </summary>
    Private Shared _FloorNoDisplayZero As Integer = -1
    Public Shared Property FloorNoDisplayZero() As Boolean
        Get
            If _FloorNoDisplayZero = -1 Then
                ' Only the exact text "1" turns the option on; any other value, such as "true" or
                ' " 1", counts as off.
                Dim Rs As String = Pool.Func.GetNodeValue("Lift/Option/EnableGroundFloor")
                Select Case Rs
                    Case "1"
                        _FloorNoDisplayZero = 1
                    Case Else
                        _FloorNoDisplayZero = 0
                End Select
            End If

            If _FloorNoDisplayZero = 1 Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _FloorNoDisplayZero = 1
            Else
                _FloorNoDisplayZero = 0
            End If
        End Set
    End Property

#Region "监控图片"

    Public Enum CapturedImageMonitorType
        Text = 0
        CapturedImage = 1
    End Enum

    ''' <summary>
    ''' Read from config on every call. "0" or no setting selects text; any other value (the
    ''' setting dialog writes "1") selects captured images.
    ''' </summary>
    Public Shared Function GetCapturedImageMonitorType() As CapturedImageMonitorType
        Dim Rs As String = Pool.Func.GetNodeValue("MonitorImage/MonitorType")
        Select Case Rs
            Case "0", ""
                Return CapturedImageMonitorType.Text
            Case Else
                Return CapturedImageMonitorType.CapturedImage
        End Select
    End Function
#End Region

#Region "加分组的判断"
    ''' <summary>
    ''' Returns Extended regardless of any setting.
    ''' </summary>
    Public Shared Function GetGroupMode() As GroupMode
        Return GroupMode.Extended
    End Function
#End Region

#Region "抓拍图片目录设置"
    Public Enum SysSettingType
        CapturedImageFolder = 1
    End Enum

    Private Shared _CapturedImageFolder As String
    ''' <summary>
    ''' NewFolder must not be Nothing, because it is trimmed first. Blank input falls back to the
    ''' database setting and then to the startup folder. The result always ends in a backslash, e.g.
    ''' "D:\Img" becomes "D:\Img\".
    ''' </summary>
    Public Shared Sub UpdateCapturedImageFolder(ByVal NewFolder As String)
        _CapturedImageFolder = NewFolder.Trim()
        If String.IsNullOrEmpty(_CapturedImageFolder) Then
            _CapturedImageFolder = DBStore.GetSysSettingByPara(SysSettingType.CapturedImageFolder)
            If String.IsNullOrEmpty(_CapturedImageFolder) Then
                _CapturedImageFolder = Application.StartupPath & "\"
            End If
        End If
        ' Example: "C:\pics" has its last backslash at index 2 but length − 1 is 6, so a backslash
        ' is appended.
        If _CapturedImageFolder.LastIndexOf("\") <> _CapturedImageFolder.Length - 1 Then
            _CapturedImageFolder = _CapturedImageFolder & "\"
        End If
    End Sub

    Public Shared ReadOnly Property CapturedImageFolder() As String
        Get
            ' Same fallback chain as UpdateCapturedImageFolder; once the field is non-empty, the
            ' database is not read again.
            If String.IsNullOrEmpty(_CapturedImageFolder) Then
                _CapturedImageFolder = DBStore.GetSysSettingByPara(SysSettingType.CapturedImageFolder)
                If String.IsNullOrEmpty(_CapturedImageFolder) Then
                    _CapturedImageFolder = Application.StartupPath & "\"
                End If
                If _CapturedImageFolder.LastIndexOf("\") <> _CapturedImageFolder.Length - 1 Then
                    _CapturedImageFolder = _CapturedImageFolder & "\"
                End If
            End If
            Return _CapturedImageFolder
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Concatenates the first processor's ProcessorId with the first disk drive's SerialNumber.
    ''' Each WMI query's exceptions are swallowed separately, so the result can hold either part
    ''' alone.
    ''' </summary>
    Public Shared Function GetDiskSerialNo() As String
        Dim Rs As String = String.Empty
        Try
            Dim Mcs As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_Processor")
            For Each Mo As System.Management.ManagementObject In Mcs.Get()
                'get the serial no here
                Rs = Mo("ProcessorId").ToString.Trim()
                ' Only the first object returned by the query is used.
                Exit For
            Next
        Catch ex As Exception

        End Try
        Try
            Dim MCS As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            For Each MO As System.Management.ManagementObject In MCS.Get
                'get the serial no here
                Rs &= MO("SerialNumber").ToString.Trim()
                Exit For
            Next
        Catch ex As Exception

        End Try
        ' When both queries produce nothing, a fixed literal is returned instead of an empty
        ' string.
        If String.IsNullOrEmpty(Rs.Trim) Then Return "BIDSIEFLISDFJIEGLSOPWIWIEFNUOWETJAEIFJ" Else Return Rs.Trim
    End Function


    ''' <summary>
    ''' Style IDs 0–4 map to small, medium, large, electric and motorcycle labels; any other ID
    ''' gives an empty string.
    ''' </summary>
    Public Shared Function GetCarStyleNameByStyleID(ByVal ID As Integer) As String
        Dim Rs As String = String.Empty
        Select Case ID
            Case 0
                Rs = "小型车"
            Case 1
                Rs = "中型车"
            Case 2
                Rs = "大型车"
            Case 3
                Rs = "电动车"
            Case 4
                Rs = "摩托车"
        End Select
        Return Rs
    End Function

    ''' <summary>
    ''' 1 gives the "rented" label; every other value, including 0 and negatives, gives
    ''' "owner-occupied".
    ''' </summary>
    Public Shared Function GetHouseRentStatusString(ByVal I As Integer) As String
        Select Case I
            Case 1
                Return "出租"
            Case Else
                Return "自住"
        End Select
    End Function

    ''' <summary>
    ''' 1 gives the "rented" label; any other value gives "self-operated".
    ''' </summary>
    Public Shared Function GetCompanyRentStatusString(ByVal I As Integer) As String
        Select Case I
            Case 1
                Return "出租"
            Case Else
                Return "自营"
        End Select
    End Function


    ''' <summary>
    ''' 1 gives the "enabled" label; any other value gives "disabled".
    ''' </summary>
    Public Shared Function GetCardStatusString(ByVal I As Integer) As String
        Select Case I
            Case 1
                Return "启用"
            Case Else
                Return "禁用"
        End Select
    End Function
End Class
