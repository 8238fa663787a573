' Edits the SMS notification settings that are stored as one XML document in the SMS system
' parameter, and starts a one-off batch send to chosen recipients. The constructor calls INI to
' build the dynamic controls and fill the lists, and only then does Load call LoadData, because
' LoadData sets SelectedIndex values that need those items to exist. GetData reads the stored
' bytes from the database, parses them under the "SMS" root and fills defaults for missing values.
' btnSave_Click writes the whole form into a new XML document, stores it, reads it back through
' GetData to raise SettingChanged, and pushes the COM port to Pool.SMSCenter.
Imports Pool

Public Class frm_SMS
    ''' <summary>
    ''' Holds the trigger-1 event selection; LoadData sets it from EventIDList and save reads its
    ''' ValueCollection into Trigger1/EventIDList.
    ''' </summary>
    Private EventCtr As DortavoEventSelectorControl
    ''' <summary>
    ''' The three trees are created in INI with check boxes; their checked IDs feed frmSendSMS and
    ''' are saved under BatchSend.
    ''' </summary>
    Private DepCar As DepartmentTreeControl = Nothing
    Private DepOwner As DepartmentTreeControl = Nothing
    Private DepCompany As DepartmentTreeControl = Nothing


    Public Delegate Sub SettingChangedEventHandler(ByVal En As DBData.EmailSetting)

    ''' <summary>
    ''' Shared, so handlers attach to the class rather than to one form, and they hear a save made
    ''' from any instance; the argument is the settings as re-read from the database after saving.
    ''' </summary>
    Public Shared Event SettingChanged As SettingChangedEventHandler


    ''' <summary>
    ''' Root element prefix for every path read in GetData and written in btnSave_Click; changing it
    ''' means earlier saved data is no longer found and GetData falls back to defaults.
    ''' </summary>
    Private TStr As String = "SMS"
    Private Flag As Integer = 0

#Region "Initialization"
    ''' <summary>
    ''' INI runs here, before the Load event, so the combo boxes already hold their items when
    ''' LoadData assigns indexes.
    ''' </summary>
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        INI()
    End Sub

    Private Sub frm_SMS_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadData()
    End Sub

    Private Sub INI()
        Try
            EventCtr = New DortavoEventSelectorControl("") : With EventCtr : .Dock = DockStyle.Fill : End With
            pnlEvent1.Controls.Add(EventCtr)

            ' COM1 to COM100 sit at indexes 0 to 99, so a port number n maps to index n - 1; for
            ' example COM3 is index 2, loaded from "3" and saved as SelectedIndex + 1 = 3.
            For i As Integer = 1 To 100
                cmbCOMPort.Items.Add("COM" & i.ToString)
            Next

            cmbCOMPort.SelectedIndex = 0
            ' Index 0 means no repetition and every other index equals its count, so the selected
            ' index is saved directly as the count; a stored count above 30 makes LoadData throw.
            For iii As Integer = 0 To 30
                If iii = 0 Then
                    cmbZQCount1.Items.Add("不重复")
                    cmbZQCount2.Items.Add("不重复")
                Else
                    cmbZQCount1.Items.Add(iii.ToString)
                    cmbZQCount2.Items.Add(iii.ToString)
                End If

            Next
            cmbZQCount1.SelectedIndex = 0
            cmbZQCount2.SelectedIndex = 0

            ' Needs the unit lists to hold at least one item, or setting index 0 throws and the
            ' Catch below reports it.
            cmbZQUnit1.SelectedIndex = 0
            cmbZQUnit2.SelectedIndex = 0

            ' Each tree is tied to one Para.TypeOfDepartment and loads its data at once; check
            ' boxes are on so GetCheckedValueList can return the IDs to send to or save.
            DepCar = New DepartmentTreeControl(Para.TypeOfDepartment.Car, False) : With DepCar : .DefaultExpandAll = False : .Dock = DockStyle.Fill : .CheckBoxs = True : .BorderType = BorderStyle.None : .LoadData() : End With : TabCarPlace.Controls.Add(DepCar)
            DepOwner = New DepartmentTreeControl(Para.TypeOfDepartment.Owner, False) : With DepOwner : .DefaultExpandAll = False : .Dock = DockStyle.Fill : .CheckBoxs = True : .BorderType = BorderStyle.None : .LoadData() : End With : TabHouse.Controls.Add(DepOwner)
            DepCompany = New DepartmentTreeControl(Para.TypeOfDepartment.Company, False) : With DepCompany : .DefaultExpandAll = False : .Dock = DockStyle.Fill : .CheckBoxs = True : .BorderType = BorderStyle.None : .LoadData() : End With : TabCompany.Controls.Add(DepCompany)

        Catch ex As Exception
            ' A failure stops initialization at that step, so controls created after it stay
            ' unset.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub frm_SMS_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Copies the stored settings from GetData into the controls; ToString shows the full
    ''' exception, including its stack trace.
    ''' </summary>
    Private Sub LoadData()
        Try
            Dim En As DBData.EmailSetting = GetData()

            With En
                chkIsSMSEnabled.Checked = .IsEnabled
                txtMachineID.Text = .MachineID
                ' COMPort comes back as text such as "3" and is converted implicitly here; a
                ' non-numeric value or a port above 100 throws.
                cmbCOMPort.SelectedIndex = .COMPort - 1
                EventCtr.Value = .EventIDList
                ListBox1.Items.Clear()
                For Each CurNum As String In .NumberList
                    ListBox1.Items.Add(CurNum)
                Next

                chkEnableOweFee.Checked = .IsEnableOweFeeNotify
                txtOweFeeMessage.Text = .OweFeeMessage
                ' Only hour and minute carry meaning; today's date fills the rest, and an hour
                ' outside 0 to 23 throws.
                dtpZQ1.Value = New Date(Now.Year, Now.Month, Now.Day, .OweFeeSendHour, .OweFeeSendMinute, 0)
                ' Stored count and index coincide, as filled in INI; setting the index also fires
                ' cmbZQCount1_SelectedIndexChanged, which enables or disables the unit box.
                cmbZQCount1.SelectedIndex = .OweFeeEveryCount
                cmbZQUnit1.SelectedIndex = .OweFeeEveryUnit

                chkEnablePreoweFee.Checked = .IsEnablePreOweFeeNotify
                txtPreoweMessage.Text = .PreOweFeeMessage
                ' NumericUpDown accepts only 1 to 30, so GetData reads a missing value as 1. A stored
                ' value outside that range throws.
                numPreoweDay.Value = .PreOweFeeDays
                dtpZQ2.Value = New Date(Now.Year, Now.Month, Now.Day, .PreOweFeeSendHour, .PreOweFeeSendMinute, 0)
                cmbZQCount2.SelectedIndex = .PreOweFeeEveryCount
                cmbZQUnit2.SelectedIndex = .PreOweFeeEveryUnit


                txtSMSMessage.Text = .BatchMessage
            End With

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Always reads the database, not the controls, so after a save it returns exactly what was
    ''' stored.
    ''' </summary>
    Public Function GetData() As DBData.EmailSetting
        Dim En As New DBData.EmailSetting

        Dim FileData As String = String.Empty
        Dim DBPara As DBData.SysPara = DBStore.GetOneSysPara(Para.SysParaType.SMSNotify)
        ' When no SMS parameter is stored, parsing starts from an empty string and the default
        ' branches below apply to the absent nodes.
        If Not IsNothing(DBPara) Then FileData = Tools.GetStringFromBytes(DBPara.Data)
        Dim xml As New XMLFunc(FileData)

        With En
            Dim StrTmp As String

            StrTmp = xml.GetNodeValue(TStr & "/IsEnabled")
            ' Only the exact text "1" turns the flag on; anything else, including a missing node,
            ' leaves it off.
            If StrTmp = "1" Then .IsEnabled = True Else .IsEnabled = False
            .MachineID = xml.GetNodeValue(TStr & "/MachineID")
            ' An empty port falls back to "1", which LoadData shows as COM1.
            .COMPort = xml.GetNodeValue(TStr & "/COMPort") : If String.IsNullOrEmpty(.COMPort) Then .COMPort = "1"
            .EventIDList = xml.GetNodeChildrenValues(TStr & "/Trigger1/EventIDList")
            .NumberList = xml.GetNodeChildrenValues(TStr & "/Trigger1/NumberList")


            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/EnableOweFee")
            If StrTmp = "1" Then .IsEnableOweFeeNotify = True Else .IsEnableOweFeeNotify = False
            .OweFeeMessage = xml.GetNodeValue(TStr & "/Trigger2/OweFeeMessage")
            ' A missing or non-numeric hour takes the current hour, so a new configuration shows
            ' the current time in the picker.
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeSendHour") : If IsNumeric(StrTmp) Then .OweFeeSendHour = StrTmp Else .OweFeeSendHour = Now.Hour
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeSendMinute") : If IsNumeric(StrTmp) Then .OweFeeSendMinute = StrTmp Else .OweFeeSendMinute = Now.Minute
            ' No Else branch here, so a missing count or unit keeps whatever value EmailSetting
            ' starts with.
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeZQCount") : If IsNumeric(StrTmp) Then .OweFeeEveryCount = StrTmp
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeZQUnit") : If IsNumeric(StrTmp) Then .OweFeeEveryUnit = StrTmp

            '这行要注意预欠费通知属于触发条件2
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/EnablePreoweFee")
            If StrTmp = "1" Then .IsEnablePreOweFeeNotify = True Else .IsEnablePreOweFeeNotify = False
            .PreOweFeeMessage = xml.GetNodeValue(TStr & "/Trigger2/PreoweFeeMessage")
            ' A missing day count defaults to 1.
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/PreoweFeeDay") : If IsNumeric(StrTmp) Then .PreOweFeeDays = StrTmp Else .PreOweFeeDays = 1
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/PreoweFeeSendHour") : If IsNumeric(StrTmp) Then .PreOweFeeSendHour = StrTmp Else .PreOweFeeSendHour = Now.Hour
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/PreoweFeeSendMinute") : If IsNumeric(StrTmp) Then .PreOweFeeSendMinute = StrTmp Else .PreOweFeeSendMinute = Now.Minute
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/PreoweFeeZQCount") : If IsNumeric(StrTmp) Then .PreOweFeeEveryCount = StrTmp
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/PreoweFeeZQUnit") : If IsNumeric(StrTmp) Then .PreOweFeeEveryUnit = StrTmp

            .BatchMessage = xml.GetNodeValue(TStr & "/BatchSend/Message")

        End With

        Return En
    End Function

#End Region

    '添加号码片断
    '*****************************************************************************************************************************************
    Private Sub btnAddPhone_Click(sender As Object, e As EventArgs) Handles btnAddPhone.Click
        Try
            ' Returns early when Verify.IsNotEmptyInTextBox reports the box as not filled.
            If Not Verify.IsNotEmptyInTextBox(txtPhone) Then Return
            Dim PhoneNum As String = txtPhone.Text.Trim
            If Not IsNumeric(PhoneNum) Then MessageBox.Show("手机号码格式不正确") : txtPhone.Focus() : txtPhone.Select() : Return

            ' A number already in the list is selected instead of added again, and the text box
            ' keeps it.
            For Each StObj As Object In ListBox1.Items
                Dim St As String = CStr(StObj)
                If St = PhoneNum Then
                    ListBox1.SelectedItem = St
                    Return
                End If
            Next

            ListBox1.Items.Add(PhoneNum)
            txtPhone.Text = String.Empty
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnDeletePhone_Click(sender As Object, e As EventArgs) Handles btnDeletePhone.Click
        ' After removal the same index is reselected, which highlights the next number; for
        ' example, removing index 2 of 3 leaves 2 items, so 2 is not less than the count and
        ' nothing is selected.
        If ListBox1.SelectedIndex < 0 Then MessageBox.Show("请选择列表中要删除的号码", btnDeletePhone.Text) : Return
        Dim index As Integer = ListBox1.SelectedIndex

        ListBox1.Items.RemoveAt(index)
        If ListBox1.Items.Count > index Then ListBox1.SelectedIndex = index
    End Sub
    '***************************************************************************************************************************************

    Private Sub cmbZQCount1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbZQCount1.SelectedIndexChanged
        ' With no selection or "no repeat" the unit has no meaning, so its box is disabled.
        Select Case cmbZQCount1.SelectedIndex
            Case -1, 0
                cmbZQUnit1.Enabled = False
            Case Else
                cmbZQUnit1.Enabled = True
        End Select
    End Sub

    Private Sub cmbZQCount2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbZQCount2.SelectedIndexChanged
        Select Case cmbZQCount2.SelectedIndex
            Case -1, 0
                cmbZQUnit2.Enabled = False
            Case Else
                cmbZQUnit2.Enabled = True
        End Select

    End Sub


    ''' <summary>
    ''' Also fires when LoadData changes Checked, so the panel state follows the loaded value.
    ''' </summary>
    Private Sub chkEnableOweFee_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableOweFee.CheckedChanged
        pnlOwe.Enabled = chkEnableOweFee.Checked
    End Sub

    Private Sub chkEnablePreoweFee_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnablePreoweFee.CheckedChanged
        pnlPreowe.Enabled = chkEnablePreoweFee.Checked
    End Sub

    '发送短信片断
    '**********************************************************************************************************************************************
    Private Sub btnSendSMS_Click(sender As Object, e As EventArgs) Handles btnSendSMS.Click
        Try


            ' A message is required before any recipient check.
            If String.IsNullOrEmpty(txtSMSMessage.Text) Then MessageBox.Show("请输入发送内容!") : txtSMSMessage.Focus() : Return

            Dim CarList As List(Of ULong) = DepCar.GetCheckedValueList
            Dim OwnerList As List(Of ULong) = DepOwner.GetCheckedValueList
            Dim CompanyList As List(Of ULong) = DepCompany.GetCheckedValueList
            Dim ManualList As New List(Of String)

            ' Manual numbers are de-duplicated and empty entries skipped before sending.
            For Each PhoneNumObj As Object In lstPhoneNumberManual.Items
                Dim PhoneNum As String = CStr(PhoneNumObj)
                If String.IsNullOrEmpty(PhoneNum) Then Continue For
                If Not ManualList.Contains(PhoneNum) Then ManualList.Add(PhoneNum)
            Next

            ' At least one tree selection or manual number is required.
            If CarList.Count = 0 AndAlso OwnerList.Count = 0 AndAlso CompanyList.Count = 0 AndAlso ManualList.Count = 0 Then MessageBox.Show("请选择要发送到哪些人员") : Return

            ' The send window gets the trimmed message and the SMS log type; it is shown
            ' modelessly on top, so this form stays open.
            Dim GIFEmailSend1 As New frmSendSMS(txtSMSMessage.Text.Trim, DBData.SMSLog.TypeOfLog.SMS)
            With GIFEmailSend1
                .CarList = CarList
                .CompanyList = CompanyList
                .OwnerList = OwnerList
                .ManualList = ManualList
                .TopMost = True
            End With
            GIFEmailSend1.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '**********************************************************************************************************************************************
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts from an empty XML document, so any setting not written below is dropped from the
    ''' stored parameter.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim xml As New XMLFunc(String.Empty)
            ' One dictionary is reused for every section and cleared after each write so keys do
            ' not carry into the next section.
            Dim Store As Dictionary(Of String, String)

            xml.WriteConfig(TStr & "/IsEnabled", CStr(IIf(chkIsSMSEnabled.Checked, "1", "0")))
            xml.WriteConfig(TStr & "/MachineID", txtMachineID.Text.Trim)
            xml.WriteConfig(TStr & "/COMPort", CStr(cmbCOMPort.SelectedIndex + 1))

            Store = EventCtr.ValueCollection
            xml.WriteConfigChildrenValue(Store, TStr & "/Trigger1/EventIDList") : Store.Clear()

            For i As Integer = 0 To ListBox1.Items.Count - 1
                ' Numbers are stored as Phone0, Phone1 and so on; GetData reads back the child
                ' values of NumberList.
                Store.Add("Phone" & i.ToString, CStr(ListBox1.Items(i)))
            Next
            xml.WriteConfigChildrenValue(Store, TStr & "/Trigger1/NumberList") : Store.Clear()

            ' These key names must match the Trigger2 paths GetData reads; for example
            ' "PreoweFeeDay" comes back as PreOweFeeDays.
            Store.Add("EnableOweFee", CStr(IIf(chkEnableOweFee.Checked, "1", "0")))
            Store.Add("OweFeeMessage", txtOweFeeMessage.Text.Trim)
            Store.Add("OweFeeSendHour", CStr(dtpZQ1.Value.Hour))
            Store.Add("OweFeeSendMinute", CStr(dtpZQ1.Value.Minute))
            ' The selected index is the repeat count, with 0 meaning no repetition.
            Store.Add("OweFeeZQCount", CStr(cmbZQCount1.SelectedIndex))
            Store.Add("OweFeeZQUnit", CStr(cmbZQUnit1.SelectedIndex))
            Store.Add("EnablePreoweFee", CStr(IIf(chkEnablePreoweFee.Checked, "1", "0")))
            Store.Add("PreoweFeeMessage", txtPreoweMessage.Text.Trim)
            Store.Add("PreoweFeeDay", CStr(numPreoweDay.Value))
            Store.Add("PreoweFeeSendHour", CStr(dtpZQ2.Value.Hour))
            Store.Add("PreoweFeeSendMinute", CStr(dtpZQ2.Value.Minute))
            Store.Add("PreoweFeeZQCount", CStr(cmbZQCount2.SelectedIndex))
            Store.Add("PreoweFeeZQUnit", CStr(cmbZQUnit2.SelectedIndex))

            xml.WriteConfig(Store, TStr & "/Trigger2")
            xml.WriteConfig(TStr & "/BatchSend/Message", txtSMSMessage.Text.Trim)
            Store.Clear()

            ' Checked IDs are written as ID0, ID1 and so on, one list per tree.
            Dim IDList As List(Of ULong) = DepOwner.GetCheckedValueList
            For i As Integer = 0 To IDList.Count - 1
                Store.Add("ID" & i.ToString, CStr(IDList(i)))
            Next
            xml.WriteConfigChildrenValue(Store, TStr & "/BatchSend/OwnerIDList") : Store.Clear()

            IDList = DepCompany.GetCheckedValueList
            For i As Integer = 0 To IDList.Count - 1 : Store.Add("ID" & i.ToString, CStr(IDList(i))) : Next
            xml.WriteConfigChildrenValue(Store, TStr & "/BatchSend/CompanyIDList") : Store.Clear()

            IDList = DepCar.GetCheckedValueList
            For i As Integer = 0 To IDList.Count - 1 : Store.Add("ID" & i.ToString, CStr(IDList(i))) : Next
            xml.WriteConfigChildrenValue(Store, TStr & "/BatchSend/CarIDList")

            ' Stored under the SMSNotify type, the same type GetData reads.
            Dim myPara As New DBData.SysPara
            With myPara
                .Flag = Para.SysParaType.SMSNotify
                .Data = xml.ToByteArray
            End With
            DBStore.AddSysPara(myPara)

            ' Reads the settings back from the database so handlers get the stored values, not the
            ' raw control state.
            Dim En As DBData.EmailSetting = GetData()
            RaiseEvent SettingChanged(En)
            ' Applies the chosen port to the shared SMS center at once.
            Pool.SMSCenter.ComPort = cmbCOMPort.SelectedIndex + 1
            MessageBox.Show("保存成功")
            ' The form closes only after every step succeeds; on an exception it stays open with
            ' the message.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSendTest_Click(sender As Object, e As EventArgs) Handles btnSendTest.Click
        Try
            Dim ErrInfo As String = String.Empty
            ' Sends a fixed test text to an empty number; on failure the text shown is ErrInfo as
            ' set by the call.
            If Pool.SMSCenter.Send("", "Solledex 测试", ErrInfo) Then
                MessageBox.Show("发送成功")
            Else
                MessageBox.Show(ErrInfo)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '加入号码片断
    '*****************************************************************************************************************************************
    Private Sub btnAddPhoneManual_Click(sender As Object, e As EventArgs) Handles btnAddPhoneManual.Click
        Try
            If Not Verify.IsNotEmptyInTextBox(txtPhoneNumberManaul) Then Return
            ' Each line of the multi-line box is one number; blank lines are skipped.
            For Each Line As String In txtPhoneNumberManaul.Lines
                Dim PhoneNum As String = Line.Trim
                If String.IsNullOrEmpty(PhoneNum) Then Continue For
                ' The first invalid line stops the loop, but numbers from earlier lines stay in
                ' the list.
                If Not IsNumeric(PhoneNum) Then MessageBox.Show("手机号码格式不正确") : txtPhoneNumberManaul.Focus() : txtPhoneNumberManaul.SelectAll() : Return
                Dim Found As Boolean = False
                For Each StObj As Object In lstPhoneNumberManual.Items
                    Dim St As String = CStr(StObj)
                    If St = PhoneNum Then
                        lstPhoneNumberManual.SelectedItem = St
                        Found = True
                        Exit For
                    End If
                Next

                ' A duplicate is selected in the list instead of being added a second time.
                If Not Found Then lstPhoneNumberManual.Items.Add(PhoneNum)

            Next
            ' The box is cleared only when every line passed the check.
            txtPhoneNumberManaul.Text = String.Empty : txtPhoneNumberManaul.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRemovePhoneManual_Click(sender As Object, e As EventArgs) Handles btnRemovePhoneManual.Click
        ' Removal keeps the same index selected when an item remains there, as in
        ' btnDeletePhone_Click.
        If lstPhoneNumberManual.SelectedIndex < 0 Then MessageBox.Show("请选择列表中要删除的号码") : Return
        Dim index As Integer = lstPhoneNumberManual.SelectedIndex

        lstPhoneNumberManual.Items.RemoveAt(index)
        If lstPhoneNumberManual.Items.Count > index Then lstPhoneNumberManual.SelectedIndex = index
    End Sub
    '***************************************************************************************************************************************

End Class
