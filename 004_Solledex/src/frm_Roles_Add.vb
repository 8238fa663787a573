' Runs a two-step wizard dialog that creates or edits a role. Both step controls are docked in the
' same panel and switched by visibility. A shared RoleEntity gathers values from both controls. On
' finish, the ID, name and note are checked and copied in, and the role is then added or updated
' through DBStore. In edit mode the caller must set IsAdd to False and fill txt_RoleID before the
' form loads, because Load reads that box.
Imports Solledex.DBData
Imports Pool

Public Class frm_Roles_Add

#Region "Member"
    ''' <summary>
    ''' Read only in Load and on finish, so it has to be set before the form is shown.
    ''' </summary>
    Public IsAdd As Boolean = True
    Private En As New RoleEntity

    ''' <summary>
    ''' Next and Previous add or subtract 1 from this value, so the enum values must stay
    ''' consecutive. The button enabling in GetControl keeps the value within 1 to 2.
    ''' </summary>
    Private CurrentStep As Steps = Steps.ModuleAccession
    Private CtrM As RolesModuleAccessionControl = Nothing
    Private CtrT As RoleTerminalDepartmentAccessionControl = Nothing

    Public Enum Steps
        ModuleAccession = 1
        TerminalDapartment = 2
    End Enum
#End Region

#Region "Init"
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.btnPrevious.Enabled = False
    End Sub
#End Region

#Region ""

    Private Sub frm_Roles_Add2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.IsAdd Then
            Me.Text = "新增"
        Else
            Me.txt_RoleID.Enabled = False
            Me.Text = "修改"
        End If

        Me.GetControl()

        If Not Me.IsAdd Then

            ' CInt throws if txt_RoleID is empty or not numeric, so edit mode depends on the
            ' caller having filled it in.
            Dim r As RoleEntity = DBStore.Get_RoleEntityByID(CInt(Me.txt_RoleID.Text))
            Me.En.IsTerminalEnabled = r.IsTerminalEnabled
            Me.En.IsHouseEnabled = r.IsHouseEnabled
            Me.En.TerminalList = r.TerminalList
            Me.En.HouseID = r.HouseID
            Me.En.IsCompanyEnabled = r.IsCompanyEnabled
            Me.En.CompanyID = r.CompanyID
            Me.En.IsCarPlaceEnabled = r.IsCarPlaceEnabled
            Me.En.CarPlaceID = r.CarPlaceID

            ' The module control is loaded from the role ID, while the terminal control is loaded
            ' from the entity that was just populated.
            Me.CtrM.SetValue(CInt(Me.txt_RoleID.Text))
            Me.CtrT.SetValue(Me.En)
        End If
    End Sub

    ''' <summary>
    ''' Creates each control only once and adds it to the panel, then shows the one for CurrentStep
    ''' and enables the buttons to match.
    ''' </summary>
    Public Sub GetControl()
        If IsNothing(Me.CtrM) Then
            Me.CtrM = New RolesModuleAccessionControl
            Me.CtrM.Dock = DockStyle.Fill
            Me.pnlMain.Controls.Add(Me.CtrM)
        End If
        If IsNothing(Me.CtrT) Then
            Me.CtrT = New RoleTerminalDepartmentAccessionControl
            Me.CtrT.Dock = DockStyle.Fill
            Me.pnlMain.Controls.Add(Me.CtrT)
        End If

        Select Case CurrentStep
            Case Steps.ModuleAccession
                Me.CtrM.Visible = True
                Me.CtrT.Visible = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = True
            Case Steps.TerminalDapartment
                Me.CtrM.Visible = False
                Me.CtrT.Visible = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = False
        End Select
    End Sub

    Public Sub GetValue()
        ' Until GetControl has added the controls, the panel is empty and the controls are still
        ' Nothing.
        If Me.pnlMain.Controls.Count > 0 Then
            ' Both controls write into En whichever one is visible, so values from either step are
            ' kept.
            Me.CtrM.GetValue(Me.En)
            Me.CtrT.GetValue(Me.En)
        End If
    End Sub

    Public Sub SetValue()
        If Me.pnlMain.Controls.Count > 0 Then
            Select Case CurrentStep
                Case Steps.ModuleAccession
                    Me.CtrM.SetValue(Me.En)
                Case Steps.TerminalDapartment
                    Me.CtrT.SetValue(Me.En)
            End Select
        End If
    End Sub


    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        ' The role ID must be a number from 1 to 65535.
        If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(Me.txt_RoleID, 1, 65535) Then
            Exit Sub
        End If

        If Not Verify.IsNotEmptyInTextBox(Me.txt_Name) Then
            Exit Sub
        End If

        Try
            Me.En.RoleID = CInt(Me.txt_RoleID.Text.Trim)
            Me.En.RoleName = Me.txt_Name.Text.Trim
            Me.En.Note = Me.txt_Note.Text.Trim

            If Me.IsAdd Then
                ' The duplicate check runs only when adding; in edit mode the ID box is disabled.
                If DBStore.IsExistRoleID(Me.En.RoleID) Then
                    MessageBox.Show("记录已存在", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.txt_RoleID.Focus()
                    Me.txt_RoleID.SelectAll()
                    Exit Sub
                End If
            End If

            ' Collects the latest input from both steps just before saving.
            Me.GetValue()

            If Me.IsAdd Then
                DBStore.AddRole(Me.En)
            Else
                DBStore.UpdateRole(Me.En)
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Any failure is shown in a message box and the dialog stays open.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Me.GetValue()
        ' For example, step 1 becomes 2. GetValue runs first so that this step's edits are stored
        ' before SetValue fills the next control from En.
        Me.CurrentStep += 1
        Me.GetControl()
        Me.SetValue()
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Me.CurrentStep -= 1
        Me.GetControl()
        Me.SetValue()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region
End Class
