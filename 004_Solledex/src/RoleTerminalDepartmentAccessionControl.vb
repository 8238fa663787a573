''' <summary>
''' Lets a role be limited to one owner, company and car-place department and to a chosen set of
''' terminals. The constructor calls ini to fill the three department combo boxes and the
''' available-terminal list. SetValue then loads a RoleEntity into the controls by moving that
''' role's terminals into the selected list and setting the checkboxes and combo values. GetValue
''' writes the controls back into a RoleEntity. Terminal items are "ID_Name" strings, and both
''' methods recover the ID from the text before the first underscore.
''' </summary>
Public Class RoleTerminalDepartmentAccessionControl
#Region "拥有的小区列表"

    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ini()
    End Sub


    ''' <summary>
    ''' Builds each terminal item from a row of a copy of Terminal as ID, underscore, name; for
    ''' example, ID 12 named Gate becomes "12_Gate". GetValue and SetValue depend on this text
    ''' format.
    ''' </summary>
    Public Sub ini()
        Dim dt As DataTable
        dt = DBStore.LoadOwnerDepartment
        Me.iniCombox(Me.cmbHouse, dt)
        dt = DBStore.LoadCompanyDepartment
        Me.iniCombox(Me.cmbCompany, dt)
        dt = DBStore.LoadCarDepartment
        Me.iniCombox(Me.cmbCarPlace, dt)
        Me.lst_TerminalAvailable.Items.Clear()
        dt = Terminal.Copy
        Dim dr As DataRow
        For Each dr In dt.Rows
            Me.lst_TerminalAvailable.Items.Add(dr("TerminalID").ToString & "_" & dr("Name"))
        Next

    End Sub

    ''' <summary>
    ''' Drops every row whose Department contains a backslash, then binds the remaining rows so that
    ''' Department is shown and ID is the value. It walks from the last row down so that RemoveAt
    ''' does not shift rows not yet checked. The table passed in is itself changed.
    ''' </summary>
    Private Sub iniCombox(ByVal cmb As ComboBox, ByVal Tbl As DataTable)
        Dim i As Integer
        For i = Tbl.Rows.Count - 1 To 0 Step -1
            If Tbl.Rows(i).Item("Department").ToString.IndexOf("\") >= 0 Then
                Tbl.Rows.RemoveAt(i)
            End If
        Next
        cmb.DisplayMember = "Department"
        cmb.ValueMember = "ID"
        cmb.DataSource = Tbl


    End Sub
#End Region


    Public Sub GetValue(ByVal En As Solledex.DBData.RoleEntity)
        En.IsHouseEnabled = Me.chkHouse.Checked
        ' An unticked option stores 0 rather than the combo box's selected value.
        If Me.chkHouse.Checked Then En.HouseID = CULng(Me.cmbHouse.SelectedValue) Else En.HouseID = 0
        En.IsCompanyEnabled = Me.chkCompany.Checked
        If Me.chkCompany.Checked Then En.CompanyID = CULng(Me.cmbCompany.SelectedValue) Else En.CompanyID = 0
        En.IsCarPlaceEnabled = Me.chkCarPlace.Checked
        If Me.chkCarPlace.Checked Then En.CarPlaceID = CULng(Me.cmbCarPlace.SelectedValue) Else En.CarPlaceID = 0

        En.IsTerminalEnabled = Me.chk_EnableTerminal.Checked
        If Me.chk_EnableTerminal.Checked Then
            En.TerminalList.Clear()
            For Each str As String In Me.lst_TerminalSelected.Items
                ' Splits at the first underscore only, so "12_Gate_B" still yields 12 even though
                ' the name contains underscores too.
                Dim index As Integer = str.IndexOf("_")
                Dim title As String = str.Substring(0, index)
                If IsNumeric(title) Then En.TerminalList.Add(CInt(title))
            Next
            ' When terminals are enabled but no numeric ID was collected, an ArgumentNullException
            ' is thrown, so callers must be ready for it whenever the selected list is empty.
            If En.TerminalList.Count <= 0 Then Throw New ArgumentNullException()
        Else
            En.TerminalList.Clear()
        End If



    End Sub
    Public Sub SetValue(ByVal en As Solledex.DBData.RoleEntity)
        Me.chk_EnableTerminal.Checked = en.IsTerminalEnabled
        If Me.chk_EnableTerminal.Checked Then
            ' Counts down because matching items are removed from the available list inside the
            ' loop. The available list must already have been filled by ini.
            For i As Integer = Me.lst_TerminalAvailable.Items.Count - 1 To 0 Step -1
                'id,name
                Dim str As String = CStr(Me.lst_TerminalAvailable.Items(i))
                Dim index As Integer = str.IndexOf("_")
                Dim title As Integer = CInt(str.Substring(0, index))
                If IsNumeric(title) Then
                    If en.TerminalList.Contains(title) Then
                        Me.lst_TerminalSelected.Items.Add(str)
                        Me.lst_TerminalAvailable.Items.RemoveAt(i)
                    End If
                End If
            Next
        End If
        ' Setting Checked raises the CheckedChanged handlers, so each combo box's Enabled state
        ' follows the loaded role.
        Me.chkHouse.Checked = en.IsHouseEnabled
        Me.cmbHouse.SelectedValue = en.HouseID
        Me.chkCompany.Checked = en.IsCompanyEnabled
        Me.cmbCompany.SelectedValue = en.CompanyID
        Me.chkCarPlace.Checked = en.IsCarPlaceEnabled
        Me.cmbCarPlace.SelectedValue = en.CarPlaceID

    End Sub

    Public Sub LoadValue(ByVal RoleID As Integer)

    End Sub

    Private Sub RoleTerminalDepartmentAccessionControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Not IsNothing(Me.Parent) Then
        End If

    End Sub


    Private Sub chk_EnableDepartment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHouse.CheckedChanged
        Me.cmbHouse.Enabled = Me.chkHouse.Checked
    End Sub

    Private Sub chk_EnableTerminal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EnableTerminal.CheckedChanged
        Me.pnl_TerminalList.Enabled = Me.chk_EnableTerminal.Checked
    End Sub

    Private Sub btn_ToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ToRight.Click
        If Me.lst_TerminalAvailable.SelectedIndex < 0 Then Return
        Me.lst_TerminalSelected.Items.Add(Me.lst_TerminalAvailable.SelectedItem.ToString)
        Me.lst_TerminalAvailable.Items.Remove(Me.lst_TerminalAvailable.SelectedItem)
    End Sub

    Private Sub btn_ToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ToLeft.Click
        If Me.lst_TerminalSelected.SelectedIndex < 0 Then Return
        Me.lst_TerminalAvailable.Items.Add(Me.lst_TerminalSelected.SelectedItem.ToString)
        Me.lst_TerminalSelected.Items.Remove(Me.lst_TerminalSelected.SelectedItem)
    End Sub

    Private Sub pnl_TerminalList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_TerminalList.Resize
        ' Keeps both lists the same height, 25 pixels shorter than the panel; for example, a
        ' 200-pixel panel gives 175-pixel lists.
        Me.lst_TerminalAvailable.Height = Me.pnl_TerminalList.Height - 25
        Me.lst_TerminalSelected.Height = Me.lst_TerminalAvailable.Height
    End Sub

    Private Sub chkCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCompany.CheckedChanged
        Me.cmbCompany.Enabled = Me.chkCompany.Checked
    End Sub

    Private Sub chkCarPlace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCarPlace.CheckedChanged
        Me.cmbCarPlace.Enabled = Me.chkCarPlace.Checked
    End Sub
End Class
