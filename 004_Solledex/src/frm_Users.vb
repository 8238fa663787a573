Imports Pool

''' <summary>
''' Lists user accounts in a grid and lets the operator add, edit and delete them according to
''' granted rights. LoadData fills the grid from DBStore.LoadUsers and runs on load, on refresh and
''' after each change. Add and edit both open frm_Users_Add: add reloads through the dialog's
''' OnRefreshEvent, while edit pre-fills the dialog from the selected row and reloads only when it
''' returns OK. Delete sends the selected user names, minus "admin", to DBStore.DeleteUser. SetRight
''' disables controls, and the grid's double-click honours that by checking whether the edit button
''' is enabled.
''' </summary>
Public Class frm_Users
    Implements IForm

#Region "内置属性"
    ''' <summary>
    ''' 模块ID
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly ModuleID As Integer = 504
#End Region

    Private Sub frm_Users_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only designer-defined columns are shown, and the code reads cells by column name
        ' ("UserName", "Password", "RoleID" and so on), so those named columns must exist in the
        ' grid.
        Me.DataGridView1.AutoGenerateColumns = False
        LoadData()
    End Sub

#Region "用户函数"
    ''' <summary>
    ''' 加载数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadData()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Pumps pending messages so the wait cursor appears before the blocking load starts.
            Application.DoEvents()
            Dim dt As DataTable
            dt = DBStore.LoadUsers
            Me.DataGridView1.DataSource = dt
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restores the cursor even when loading throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' 新增记录
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim sObj As frm_Users_Add
        sObj = New frm_Users_Add
        sObj.IsAdd = True
        ' The add dialog signals success through this event rather than its dialog result.
        AddHandler sObj.OnRefreshEvent, AddressOf Me.LoadData
        sObj.ShowDialog()
    End Sub

    ''' <summary>
    ''' 修改记录
    ''' </summary>
    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        If Not Verify.IsRowsSelected(Me.DataGridView1) Then Exit Sub
        Try
            ' Only the first selected row is edited, even when several are selected.
            Dim cls As DataGridViewRow = Me.DataGridView1.SelectedRows(0)
            Dim frm As New frm_Users_Add

            frm.IsAdd = False '设置为修改
            frm.txt_UserName.Text = cls.Cells("UserName").Value
            ' Convert.ToString turns a DBNull note into an empty string instead of throwing.
            frm.txt_Note.Text = Convert.ToString(cls.Cells("Note").Value)
            ' The stored password is decrypted to fill both the password and confirmation boxes,
            ' so they start out matching.
            frm.txt_Password.Text = Encrypt.DeEncryptString(cls.Cells("Password").Value)
            frm.txt_PasswordConfirm.Text = frm.txt_Password.Text
            frm.txt_NickName.Text = cls.Cells("NickName").Value

            '角色
            If cls.Cells("RoleID").Value = 0 Then
                ' A RoleID of 0 means no role, so the combo is left with nothing selected.
                frm.cbo_Roles.SelectedIndex = -1
            Else
                frm.cbo_Roles.SelectedValue = cls.Cells("RoleID").Value
            End If
            ' The "system" account's role cannot be changed; the lowercase comparison makes the
            ' check case-insensitive.
            If cls.Cells("UserName").Value.ToString.ToLower = "system" Then frm.cbo_Roles.Enabled = False
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadData()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' 删除记录
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        If Not Verify.IsRowsSelected(Me.DataGridView1) Then Exit Sub
        If MessageBox.Show("确定删除选定的记录吗", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        Try
            Dim list As New List(Of String)
            For Each cls As DataGridViewRow In Me.DataGridView1.SelectedRows
                ' "admin" is skipped silently, so selecting "admin" and "bob" deletes only "bob".
                If cls.Cells("UserName").Value.ToString.ToLower = "admin" Then
                    '不删除“Admin” 可分配给普通用户
                Else
                    list.Add(cls.Cells("UserName").Value)
                End If
            Next
            ' The warning appears only when "admin" is the sole selection; in that case the list
            ' is empty and nothing is deleted.
            If Me.DataGridView1.SelectedRows.Count = 1 AndAlso Me.DataGridView1.SelectedRows(0).Cells("UserName").Value.ToString.ToLower = "admin" Then
                MessageBox.Show("系统预设用户,不可删除", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            DBStore.DeleteUser(list)
            LoadData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


#End Region

    Private Sub DataGridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' Double-click obeys the same write right that SetRight applies to the edit button.
        If Me.btn_edit.Enabled = False Then Exit Sub
        btn_edit_Click(sender, e)
    End Sub

    Public Sub SetRight(ByVal Smc As AppAccession) Implements IForm.SetRight
        If Not Smc.Read Then
            ' Without read rights, the whole toolbar and the grid are disabled.
            Me.ToolStrip1.Enabled = False
            Me.DataGridView1.Enabled = False
        Else
            If Not Smc.WriteDatabase Then
                ' Without write rights, the add, delete and edit buttons are disabled, but refresh
                ' stays available.
                Me.btn_add.Enabled = False
                Me.btn_delete.Enabled = False
                Me.btn_edit.Enabled = False
            End If
            If Not Smc.OperateTerminal Then
            End If
            If Not Smc.Print Then
            End If
            If Not Smc.Export Then
            End If
        End If
    End Sub

End Class
