' Gets a user name and password, checks them through DBStore with the password passed through
' Encrypt.EncryptString, and on a match builds the logged-on user from its stored record and role.
' That user goes into Para.LogonUser before DBStore.ini runs, the name is saved to config and a
' thread-pool limit is applied. The form then closes with DialogResult.OK. Enter in either text
' box reuses the click handler, and the mouse handlers let the window be dragged.
Option Infer On
Imports Pool
Imports Solledex.DBData

Public Class frm_Logon
    Public Sub New()
        InitializeComponent()
        Me.Icon = PubDefine.ApplicationIcon
        Me.Text = PubDefine.ApplicationTitle
        lbl_Tip.Text = String.Empty
        ' MouseDown is wired here and MouseMove through Handles; dragging needs both, since
        ' MouseMove reads the point stored on press.
        AddHandler Me.MouseDown, AddressOf frm_Logon_MouseDown
    End Sub

    Private IsTestConnection As Boolean = False
    Private TriedTimes As Integer = 0
    ''' <summary>
    ''' Client-area point of the last mouse press, subtracted during a drag.
    ''' </summary>
    Private _startPoint As Point = Point.Empty

    Private Sub frm_Logon_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUserName.KeyPress, txt_Password.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Cr
                ' The button is disabled while a logon runs, so Enter cannot start a second one; e
                ' is passed as Nothing because the click handler never reads it.
                If BtnLogon.Enabled Then
                    Me.btnLogon_Click(sender, Nothing)
                End If
            Case Else
        End Select
    End Sub

    Private Sub frm_Logon_MouseDown(sender As Object, e As MouseEventArgs)
        _startPoint = e.Location
    End Sub

    Private Sub frm_Logon_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Adds how far the cursor has moved from the press point. Example: press at (10,10),
            ' cursor now at (15,12), so the form moves by (5,2).
            Me.Location = e.Location + Me.Location - _startPoint
        End If
    End Sub

    Private Sub frm_Logon_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.txtUserName.Text = GetNodeValue("Logon/LastLogonUser")
        If String.IsNullOrEmpty(txtUserName.Text) Then
            Me.txtUserName.Text = "admin"
        End If

        ' After the "admin" default above, the name is never empty here, so focus goes to the
        ' password box.
        If Not String.IsNullOrEmpty(txtUserName.Text) Then
            Me.ActiveControl = txt_Password
        Else
            txtUserName.Focus()
        End If
    End Sub

    Private Sub btnLogon_Click(sender As Object, e As EventArgs) Handles BtnLogon.Click
        ' Only the trimmed name is checked; an empty password still goes on to the database check.
        If String.IsNullOrEmpty(txtUserName.Text.Trim) Then
            MessageBox.Show("请输入用户名和密码", Me.BtnLogon.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtUserName.Focus()
            Return
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            BtnLogon.Enabled = False
            ' Lets the wait cursor and disabled button repaint before the blocking database calls.
            Application.DoEvents()

            If Not IsTestConnection Then
            End If

            lbl_Tip.Text = "正在登陆..."
            Application.DoEvents()

            Dim logonName As String = txtUserName.Text.Trim
            ' The trimmed name is used, but the password is encrypted exactly as typed.
            If Not DBStore.IsUserNamePasswordMatch(logonName, Encrypt.EncryptString(txt_Password.Text)) Then
                MessageBox.Show("用户名或密码不正确", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_Password.Focus()
                txt_Password.SelectAll()
                ' Returning inside Try still runs Finally, which restores the cursor, label and
                ' button.
                Return
            End If

            lbl_Tip.Text = "初始化环境..."
            Application.DoEvents()

            '保存当前用户
            UserName = logonName

            '初始化登陆用户每次都需要从数据库中读取，
            Dim _logonUser As UserEntity = DBStore.LoadUserByUserName(logonName)
            If IsNothing(_logonUser) Then _logonUser = New UserEntity ' System on an empty user table: the administrator (RoleID 0)
            Dim _Role As RoleEntity = DBStore.Get_RoleEntityByID(_logonUser.RoleID)

            '用户的权限
            _logonUser.UserName = UserName
            _logonUser.IsHouseEnabled = _Role.IsHouseEnabled
            _logonUser.HouseID = _Role.HouseID
            _logonUser.HouseName = _Role.HouseName
            _logonUser.IsCompanyEnabled = _Role.IsCompanyEnabled
            _logonUser.CompanyID = _Role.CompanyID
            _logonUser.CompanyName = _Role.CompanyName
            _logonUser.IsCarPlaceEnabled = _Role.IsCarPlaceEnabled
            _logonUser.CarPlaceID = _Role.CarPlaceID
            _logonUser.CarPlaceName = _Role.CarPlaceName

            _logonUser.IsTerminalEnabled = _Role.IsTerminalEnabled
            If _logonUser.IsTerminalEnabled Then
                ' Clearing first leaves the list holding only the role's terminals.
                _logonUser.TerminalList.Clear()
                For Each terminal_id In _Role.TerminalList
                    _logonUser.TerminalList.Add(terminal_id)
                Next
            End If

            ' This is set before DBStore.ini and the config write, so it stays set even if those
            ' later steps throw.
            Para.LogonUser = _logonUser      '登陆用户信息

            '在登录成功，初始化和注册所有liscene、账号、节点 [
            DBStore.ini()
            '] 在登录成功，初始化和注册所有liscene、账号、节点
            WriteConfig()
            WriteLog("登陆", "成功")

            Dim threadNumbers As String = GetNodeValue("Option/ThreadAmount")
            If Not String.IsNullOrEmpty(threadNumbers) Then
                If IsNumeric(threadNumbers) Then
                    ' Example: "8" allows 8 worker threads and 160 completion-port threads; the
                    ' call's return value is ignored.
                    System.Threading.ThreadPool.SetMaxThreads(CInt(threadNumbers), CInt(threadNumbers) * 20)
                End If
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Any failure shows its message and leaves the form open with DialogResult unset.
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
            lbl_Tip.Text = String.Empty
            BtnLogon.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Errors are swallowed so that failing to save the last user name never fails the logon.
    ''' </summary>
    Public Sub WriteConfig()
        Try
            Func.WriteConfig("Logon/LastLogonUser", Me.txtUserName.Text.Trim)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the address with the system's default handler.
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub

End Class
