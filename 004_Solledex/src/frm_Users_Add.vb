''' <summary>
''' A dialog for adding or editing a user account. IsAdd, read when the form loads, sets the caption
''' and locks the user name in edit mode. The constructor fills the role list before the form is
''' shown. The OK handler validates the input and builds a user entity with an encrypted password.
''' It then either inserts the entity, clears the fields and raises OnRefreshEvent, or updates it
''' and closes with DialogResult.OK.
''' </summary>
Public Class frm_Users_Add

    ''' <summary>
    ''' Set this before the form loads, because the caption and the user-name lock are applied only
    ''' in Load.
    ''' </summary>
    Public IsAdd As Boolean = True

    ''' <summary>
    ''' Raised only after a successful insert; the form then stays open for further entries.
    ''' </summary>
    Event OnRefreshEvent()


    Private Sub frm_Users_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsAdd Then
            Me.Text = "新增"
        Else
            Me.Text = "修改"
            Me.txt_UserName.Enabled = False

        End If

    End Sub
    Public Sub LoadRole()
        ' SelectedValue yields the RoleID column, which the OK handler converts with CInt.
        Dim tab As DataTable = DBStore.LoadRoles("")
        cbo_Roles.ValueMember = "RoleID"
        cbo_Roles.DisplayMember = "RoleName"
        cbo_Roles.DataSource = tab
    End Sub


    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()


        ' 在 InitializeComponent() 调用之后添加任何初始化。
        LoadRole()

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Not Pool.Verify.IsNotEmptyInTextBox(Me.txt_UserName) Then
            Exit Sub
        End If

        If IsAdd Then
            ' Applies only when adding. The name is trimmed and lowercased, so " Admin " is also
            ' rejected.
            If Me.txt_UserName.Text.Trim.ToString.ToLower = "admin" Then
                MessageBox.Show("系统预设用户，不可使用", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_UserName.Focus()
                txt_UserName.SelectAll()
                Exit Sub
            End If
        End If
        If Me.txt_Password.Text <> Me.txt_PasswordConfirm.Text Then
            MessageBox.Show("密码不匹配", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_PasswordConfirm.Focus()
            txt_PasswordConfirm.SelectAll()
            Exit Sub

        End If
        ' An admin user needs no role and is saved with RoleID 0.
        If Not Me.txt_UserName.Text.ToLower = "admin" Then
            If Me.cbo_Roles.SelectedIndex = -1 Then
                MessageBox.Show("请选择角色权限", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                cbo_Roles.Focus()
                Exit Sub

            End If
        End If
        Try
            If IsAdd Then
                If DBStore.IsExistUserName(txt_UserName.Text.Trim) Then
                    MessageBox.Show("用户名已存在", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_UserName.Focus()
                    txt_UserName.SelectAll()
                    Exit Sub
                End If
            End If

            Dim entity As New DBData.UserEntity
            entity.UserName = txt_UserName.Text.Trim
            entity.NickName = txt_NickName.Text.Trim
            ' A blank nickname falls back to the user name, so "bob" with no nickname stores
            ' "bob".
            If String.IsNullOrEmpty(entity.NickName) Then
                entity.NickName = entity.UserName
            End If

            entity.Password = Pool.Encrypt.EncryptString(txt_Password.Text)
            If Not txt_UserName.Text.ToLower = "admin" Then
                entity.RoleID = CInt(cbo_Roles.SelectedValue)
            Else
                entity.RoleID = 0
            End If

            entity.Note = txt_Note.Text.Trim

            If IsAdd Then
                DBStore.AddUser(entity)
                ClearAll()
                RaiseEvent OnRefreshEvent()
            Else
                DBStore.UpdateUser(entity)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            End If
        Catch ex As Exception
            ' Database or conversion errors are shown as plain messages, and the form stays open.
            MessageBox.Show(ex.Message)

        End Try



    End Sub
    ''' <summary>
    ''' The role selection is left as it is.
    ''' </summary>
    Public Sub ClearAll()
        txt_UserName.Text = String.Empty
        txt_Password.Text = String.Empty
        txt_PasswordConfirm.Text = String.Empty
        txt_Note.Text = String.Empty
        txt_NickName.Text = String.Empty
        txt_UserName.Focus()

    End Sub
End Class
