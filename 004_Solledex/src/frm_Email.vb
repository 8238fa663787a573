''' <summary>
''' Settings dialog for mail alerts, the twin of frm_SMS. Settings are kept as one XML record under
''' the EmailNotify system parameter, in the layout Pool.MailCenter reads (root Email: the SMTP
''' server and account, then the same triggers as the SMS record).
''' </summary>
Public Class frm_Email
    ''' <summary>
    ''' Event picker for Trigger1. Its Value is filled from EventIDList on load, and its
    ''' ValueCollection is written back on save.
    ''' </summary>
    Private EventCtr As DortavoEventSelectorControl
    ''' <summary>
    ''' Three check-box trees choose batch-send recipients. Their checked ids are also stored under
    ''' BatchSend on save.
    ''' </summary>
    Private DepCar As DepartmentTreeControl = Nothing
    Private DepOwner As DepartmentTreeControl = Nothing
    Private DepCompany As DepartmentTreeControl = Nothing


    Public Delegate Sub SettingChangedEventHandler(ByVal En As DBData.EmailSetting)

    ''' <summary>
    ''' The event is Shared, so handlers receive every save's re-read settings no matter which form
    ''' instance raised it.
    ''' </summary>
    Public Shared Event SettingChanged As SettingChangedEventHandler


    ''' <summary>
    ''' Root element for every key this form reads and writes.
    ''' </summary>
    Private TStr As String = "Email"

#Region "Initialization"
    ''' <summary>
    ''' INI runs after InitializeComponent because it fills designer panels, combos and tabs.
    ''' </summary>
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        INI()
    End Sub

    Private Sub frm_Email_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs after INI has built the controls, so stored values overwrite the defaults INI set.
        LoadData()
    End Sub

    Private Sub INI()
        Try
            EventCtr = New DortavoEventSelectorControl("") : With EventCtr : .Dock = DockStyle.Fill : End With
            pnlEvent1.Controls.Add(EventCtr)

            ' Builds 31 entries: index 0 is "不重复" and index n is the text n for 1 to 30. The
            ' selected index therefore equals the repeat count, and that index is what is saved
            ' and restored.
            For iii As Integer = 0 To 30
                If iii = 0 Then
                    cmbZQCount1.Items.Add("不重复")
                    cmbZQCount2.Items.Add("不重复")
                Else
                    cmbZQCount1.Items.Add(iii.ToString)
                    cmbZQCount2.Items.Add(iii.ToString)
                End If

            Next
            ' Selecting index 0 raises SelectedIndexChanged, which disables the matching unit
            ' combo.
            cmbZQCount1.SelectedIndex = 0
            cmbZQCount2.SelectedIndex = 0

            cmbZQUnit1.SelectedIndex = 0
            cmbZQUnit2.SelectedIndex = 0

            ' Each tree shows check boxes, loads immediately and is hosted in its own tab. btnSend
            ' and btnSave read their checked value lists.
            DepCar = New DepartmentTreeControl(Para.TypeOfDepartment.Car, False) : With DepCar : .DefaultExpandAll = False : .Dock = DockStyle.Fill : .CheckBoxs = True : .BorderType = BorderStyle.None : .LoadData() : End With : TabCarPlace.Controls.Add(DepCar)
            DepOwner = New DepartmentTreeControl(Para.TypeOfDepartment.Owner, False) : With DepOwner : .DefaultExpandAll = False : .Dock = DockStyle.Fill : .CheckBoxs = True : .BorderType = BorderStyle.None : .LoadData() : End With : TabHouse.Controls.Add(DepOwner)
            DepCompany = New DepartmentTreeControl(Para.TypeOfDepartment.Company, False) : With DepCompany : .DefaultExpandAll = False : .Dock = DockStyle.Fill : .CheckBoxs = True : .BorderType = BorderStyle.None : .LoadData() : End With : TabCompany.Controls.Add(DepCompany)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub LoadData()
        Try
            Dim En As DBData.EmailSetting = GetData()
            ' SMTP fields are read straight from the XML, while the trigger settings come from the
            ' parsed object returned by GetData.
            Dim xml As XMLFunc = GetXml()

            txtSmtpServer.Text = xml.GetNodeValue(TStr & "/SmtpServer")
            ' A missing port shows 25, the standard SMTP port.
            txtSmtpPort.Text = xml.GetNodeValue(TStr & "/SmtpPort") : If String.IsNullOrEmpty(txtSmtpPort.Text) Then txtSmtpPort.Text = "25"
            ' Flags are stored as "1" or "0"; any other text leaves the box unchecked.
            chkEnableSSL.Checked = xml.GetNodeValue(TStr & "/EnableSSL") = "1"
            txtAccount.Text = xml.GetNodeValue(TStr & "/Account")
            ' The password is stored by Encrypt.EncryptString in btnSave_Click and reversed here
            ' for display.
            txtPassword.Text = Encrypt.DeEncryptString(xml.GetNodeValue(TStr & "/Password"))
            txtFrom.Text = xml.GetNodeValue(TStr & "/From")

            With En
                chkIsEnabled.Checked = .IsEnabled
                EventCtr.Value = .EventIDList
                ListBox1.Items.Clear()
                For Each CurAddress As String In .NumberList
                    ListBox1.Items.Add(CurAddress)
                Next

                chkEnableOweFee.Checked = .IsEnableOweFeeNotify
                txtOweFeeMessage.Text = .OweFeeMessage
                ' Only the hour and minute are stored; today's date completes the picker value.
                ' For example, a stored 8 and 30 shows today at 08:30.
                dtpZQ1.Value = New Date(Now.Year, Now.Month, Now.Day, .OweFeeSendHour, .OweFeeSendMinute, 0)
                ' Indexes are restored directly. A stored count outside 0 to 30, or a unit index
                ' outside the designer list, throws, and the Catch below reports it.
                cmbZQCount1.SelectedIndex = .OweFeeEveryCount
                cmbZQUnit1.SelectedIndex = .OweFeeEveryUnit

                chkEnablePreoweFee.Checked = .IsEnablePreOweFeeNotify
                txtPreoweMessage.Text = .PreOweFeeMessage
                numPreoweDay.Value = .PreOweFeeDays
                dtpZQ2.Value = New Date(Now.Year, Now.Month, Now.Day, .PreOweFeeSendHour, .PreOweFeeSendMinute, 0)
                cmbZQCount2.SelectedIndex = .PreOweFeeEveryCount
                cmbZQUnit2.SelectedIndex = .PreOweFeeEveryUnit


                txtMessage.Text = .BatchMessage
            End With

        Catch ex As Exception
            ' ToString includes the stack trace, not only the message.
            MessageBox.Show(ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' The stored EmailNotify record; an empty document when none is saved.
    ''' </summary>
    Private Function GetXml() As XMLFunc
        Dim FileData As String = String.Empty
        ' With no stored record, FileData stays empty and an empty XMLFunc is returned, so every
        ' lookup yields no value.
        Dim DBPara As DBData.SysPara = DBStore.GetOneSysPara(Para.SysParaType.EmailNotify)
        If Not IsNothing(DBPara) Then FileData = Tools.GetStringFromBytes(DBPara.Data)
        Return New XMLFunc(FileData)
    End Function

    ''' <summary>
    ''' Reads the stored EmailNotify XML into a settings object, filling defaults for missing nodes.
    ''' NumberList holds the mail addresses.
    ''' </summary>
    Public Function GetData() As DBData.EmailSetting
        ' Each missing or non-numeric node gets a default. Flags become False, hours and minutes
        ' take the current time, and PreOweFeeDays becomes 1. Counts and units keep whatever
        ' EmailSetting starts with.
        Dim En As New DBData.EmailSetting
        Dim xml As XMLFunc = GetXml()

        With En
            Dim StrTmp As String

            StrTmp = xml.GetNodeValue(TStr & "/IsEnabled")
            If StrTmp = "1" Then .IsEnabled = True Else .IsEnabled = False
            ' Both lists are the child values written by btnSave_Click, for example Address0,
            ' Address1 and so on for NumberList.
            .EventIDList = xml.GetNodeChildrenValues(TStr & "/Trigger1/EventIDList")
            .NumberList = xml.GetNodeChildrenValues(TStr & "/Trigger1/NumberList")


            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/EnableOweFee")
            If StrTmp = "1" Then .IsEnableOweFeeNotify = True Else .IsEnableOweFeeNotify = False
            .OweFeeMessage = xml.GetNodeValue(TStr & "/Trigger2/OweFeeMessage")
            ' IsNumeric guards the implicit conversion of the string into the numeric property.
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeSendHour") : If IsNumeric(StrTmp) Then .OweFeeSendHour = StrTmp Else .OweFeeSendHour = Now.Hour
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeSendMinute") : If IsNumeric(StrTmp) Then .OweFeeSendMinute = StrTmp Else .OweFeeSendMinute = Now.Minute
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeZQCount") : If IsNumeric(StrTmp) Then .OweFeeEveryCount = StrTmp
            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/OweFeeZQUnit") : If IsNumeric(StrTmp) Then .OweFeeEveryUnit = StrTmp

            StrTmp = xml.GetNodeValue(TStr & "/Trigger2/EnablePreoweFee")
            If StrTmp = "1" Then .IsEnablePreOweFeeNotify = True Else .IsEnablePreOweFeeNotify = False
            .PreOweFeeMessage = xml.GetNodeValue(TStr & "/Trigger2/PreoweFeeMessage")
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

    '添加邮件地址片断
    '*****************************************************************************************************************************************
    Private Sub btnAddAddress_Click(sender As Object, e As EventArgs) Handles btnAddAddress.Click
        Try
            If Not Verify.IsNotEmptyInTextBox(txtAddress) Then Return
            Dim Address As String = txtAddress.Text.Trim
            ' The only format test is the presence of "@", so "a@" is accepted.
            If Not Address.Contains("@") Then MessageBox.Show("邮件地址格式不正确") : txtAddress.Focus() : txtAddress.Select() : Return

            ' A duplicate is not added again; the existing entry is selected and the typed text
            ' stays in the box.
            For Each StObj As Object In ListBox1.Items
                Dim St As String = CStr(StObj)
                If St = Address Then
                    ListBox1.SelectedItem = St
                    Return
                End If
            Next

            ListBox1.Items.Add(Address)
            txtAddress.Text = String.Empty
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnDeleteAddress_Click(sender As Object, e As EventArgs) Handles btnDeleteAddress.Click
        If ListBox1.SelectedIndex < 0 Then MessageBox.Show("请选择列表中要删除的地址", btnDeleteAddress.Text) : Return
        Dim index As Integer = ListBox1.SelectedIndex

        ListBox1.Items.RemoveAt(index)
        ' The item that moved up into the removed slot becomes selected, so repeated clicks delete
        ' items one after another. Removing the last item selects nothing.
        If ListBox1.Items.Count > index Then ListBox1.SelectedIndex = index
    End Sub
    '***************************************************************************************************************************************

    Private Sub cmbZQCount1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbZQCount1.SelectedIndexChanged
        ' Index 0 means no repeat and -1 means nothing is chosen; in both cases the unit has no
        ' meaning and is disabled.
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


    Private Sub chkEnableOweFee_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableOweFee.CheckedChanged
        ' Also fires when LoadData sets Checked, so the panel state follows the stored flag.
        pnlOwe.Enabled = chkEnableOweFee.Checked
    End Sub

    Private Sub chkEnablePreoweFee_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnablePreoweFee.CheckedChanged
        pnlPreowe.Enabled = chkEnablePreoweFee.Checked
    End Sub

    '群发邮件片断
    '**********************************************************************************************************************************************
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Try


            ' The check is on the raw text, so spaces pass. The trimmed text is what gets sent.
            If String.IsNullOrEmpty(txtMessage.Text) Then MessageBox.Show("请输入发送内容!") : txtMessage.Focus() : Return

            Dim CarList As List(Of ULong) = DepCar.GetCheckedValueList
            Dim OwnerList As List(Of ULong) = DepOwner.GetCheckedValueList
            Dim CompanyList As List(Of ULong) = DepCompany.GetCheckedValueList
            Dim ManualList As New List(Of String)

            ' Manual addresses are deduplicated and blank entries skipped before sending.
            For Each AddressObj As Object In lstAddressManual.Items
                Dim Address As String = CStr(AddressObj)
                If String.IsNullOrEmpty(Address) Then Continue For
                If Not ManualList.Contains(Address) Then ManualList.Add(Address)
            Next

            ' At least one tree selection or manual address is required.
            If CarList.Count = 0 AndAlso OwnerList.Count = 0 AndAlso CompanyList.Count = 0 AndAlso ManualList.Count = 0 Then MessageBox.Show("请选择要发送到哪些人员") : Return

            ' Sending is handed to frmSendSMS with the Email log type. It is shown modelessly and
            ' TopMost, so this dialog stays open and usable.
            Dim GIFEmailSend1 As New frmSendSMS(txtMessage.Text.Trim, DBData.SMSLog.TypeOfLog.Email)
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

    Private Sub btnSave_Click(sender As System.Object, e As EventArgs) Handles btnSave.Click
        Try
            ' The port must be 1 to 65535 before anything is written.
            If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txtSmtpPort, 1, 65535) Then Return

            ' The record is rebuilt from an empty document on every save, so any node not written
            ' below is dropped from it.
            Dim xml As New XMLFunc(String.Empty)
            Dim Store As Dictionary(Of String, String)

            ' IIf returns Object, hence the CStr.
            xml.WriteConfig(TStr & "/IsEnabled", CStr(IIf(chkIsEnabled.Checked, "1", "0")))
            xml.WriteConfig(TStr & "/SmtpServer", txtSmtpServer.Text.Trim)
            xml.WriteConfig(TStr & "/SmtpPort", txtSmtpPort.Text.Trim)
            xml.WriteConfig(TStr & "/EnableSSL", CStr(IIf(chkEnableSSL.Checked, "1", "0")))
            xml.WriteConfig(TStr & "/Account", txtAccount.Text.Trim)
            xml.WriteConfig(TStr & "/Password", Encrypt.EncryptString(txtPassword.Text))
            xml.WriteConfig(TStr & "/From", txtFrom.Text.Trim)

            Store = EventCtr.ValueCollection
            ' One dictionary is reused for each section and cleared after each write, so keys from
            ' one section never reach the next.
            xml.WriteConfigChildrenValue(Store, TStr & "/Trigger1/EventIDList") : Store.Clear()

            ' Addresses are keyed Address0, Address1 and so on in list order. GetData reads them
            ' back as NumberList children.
            For i As Integer = 0 To ListBox1.Items.Count - 1
                Store.Add("Address" & i.ToString, CStr(ListBox1.Items(i)))
            Next
            xml.WriteConfigChildrenValue(Store, TStr & "/Trigger1/NumberList") : Store.Clear()

            ' These keys match the Trigger2 paths GetData reads. ZQCount holds the combo index,
            ' which equals the repeat count.
            Store.Add("EnableOweFee", CStr(IIf(chkEnableOweFee.Checked, "1", "0")))
            Store.Add("OweFeeMessage", txtOweFeeMessage.Text.Trim)
            Store.Add("OweFeeSendHour", CStr(dtpZQ1.Value.Hour))
            Store.Add("OweFeeSendMinute", CStr(dtpZQ1.Value.Minute))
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
            xml.WriteConfig(TStr & "/BatchSend/Message", txtMessage.Text.Trim)
            Store.Clear()

            ' Checked ids are keyed ID0, ID1 and so on, one list per tree.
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

            ' The whole XML is stored as bytes under the EmailNotify flag, the same record GetXml
            ' reads.
            Dim myPara As New DBData.SysPara
            With myPara
                .Flag = Para.SysParaType.EmailNotify
                .Data = xml.ToByteArray
            End With
            DBStore.AddSysPara(myPara)

            ' Settings are re-read through GetData, so subscribers get exactly what a later load
            ' would parse from the stored record.
            Dim En As DBData.EmailSetting = GetData()
            RaiseEvent SettingChanged(En)
            ' The mail sender takes the new server and account without a restart.
            Pool.MailCenter.UpdateSetting()
            MessageBox.Show("保存成功")
            ' The form closes only after a full save; an exception keeps it open and shows the
            ' message.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '加入邮件地址片断
    '*****************************************************************************************************************************************
    Private Sub btnAddAddressManual_Click(sender As Object, e As EventArgs) Handles btnAddAddressManual.Click
        Try
            If Not Verify.IsNotEmptyInTextBox(txtAddressManual) Then Return
            ' Each non-blank line is one address. The first line without "@" stops the loop with a
            ' message, and addresses from earlier lines remain in the list.
            For Each Line As String In txtAddressManual.Lines
                Dim Address As String = Line.Trim
                If String.IsNullOrEmpty(Address) Then Continue For
                If Not Address.Contains("@") Then MessageBox.Show("邮件地址格式不正确") : txtAddressManual.Focus() : txtAddressManual.SelectAll() : Return
                Dim Found As Boolean = False
                For Each StObj As Object In lstAddressManual.Items
                    Dim St As String = CStr(StObj)
                    If St = Address Then
                        lstAddressManual.SelectedItem = St
                        Found = True
                        Exit For
                    End If
                Next

                ' A duplicate only selects the existing entry.
                If Not Found Then lstAddressManual.Items.Add(Address)

            Next
            ' Cleared only when every line passed the check.
            txtAddressManual.Text = String.Empty : txtAddressManual.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRemoveAddressManual_Click(sender As Object, e As EventArgs) Handles btnRemoveAddressManual.Click
        If lstAddressManual.SelectedIndex < 0 Then MessageBox.Show("请选择列表中要删除的地址") : Return
        Dim index As Integer = lstAddressManual.SelectedIndex

        lstAddressManual.Items.RemoveAt(index)
        ' Same reselection rule as btnDeleteAddress_Click.
        If lstAddressManual.Items.Count > index Then lstAddressManual.SelectedIndex = index
    End Sub
    '***************************************************************************************************************************************

End Class
