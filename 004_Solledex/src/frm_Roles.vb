' Lists roles from Module1.DBStore in a grid and lets the user add, edit, delete and refresh them.
' Add and edit open frm_Roles_Add as a modal dialog and reload the grid only when it returns OK.
' The role with RoleID 1 is blocked from editing and deletion. SetRight, called through
' Pool.IForm, decides which of these actions stay enabled.
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class frm_Roles
    Implements Pool.IForm
    Public Shared ReadOnly ModuleID As Integer = 504
    Private Sub frm_Roles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the designer-defined columns appear, and cells are later read by the names RoleID,
        ' RoleName and Note, so those column names must stay unchanged.
        DataGridView1.AutoGenerateColumns = False

        LoadData()
    End Sub
    Public Sub LoadData()
        Try
            Cursor = Cursors.WaitCursor
            ' Pumps pending messages so the wait cursor shows before the blocking load starts.
            Application.DoEvents()

            Dim dt As DataTable = Module1.DBStore.LoadRoles("")
            DataGridView1.DataSource = dt

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim frm As New frm_Roles_Add
        frm.IsAdd = True
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LoadData()
        End If
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        If Not Pool.Verify.IsRowsSelected(DataGridView1) Then Return

        If MessageBox.Show("确定删除选定记录吗", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return

        Try
            Dim intNo As Integer
            Dim Rows As DataGridViewRow
            Dim rowList As New List(Of Integer)
            ' DeleteRole runs only after this loop, so one selected RoleID of 1 cancels the whole
            ' batch: selecting roles 3, 1 and 5 deletes none of them.
            For Each Rows In DataGridView1.SelectedRows
                ' Value is implicitly converted to Integer, and a failed conversion lands in the
                ' Catch below.
                intNo = Rows.Cells("RoleID").Value
                If intNo = 1 Then
                    MessageBox.Show("默认权限不能删除")
                    Exit Sub
                End If
                rowList.Add(intNo)
            Next
            If rowList.Count > 0 Then
                Module1.DBStore.DeleteRole(rowList)
            Else

            End If
            LoadData()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        If Not Pool.Verify.IsRowsSelected(DataGridView1) Then Return
        Try
            ' Only the first selected row is edited, even when several rows are selected.
            Dim Row As DataGridViewRow = DataGridView1.SelectedRows(0)

            Dim intNo As Integer = Row.Cells("RoleID").Value
            If intNo = 1 Then
                MessageBox.Show("默认权限不能修改")
                Exit Sub
            End If
            Dim frm As New frm_Roles_Add
            frm.IsAdd = False
            frm.txt_RoleID.Text = intNo
            ' Convert.ToString turns a DBNull note into an empty string, whereas RoleName is
            ' assigned without conversion.
            frm.txt_Note.Text = Convert.ToString(Row.Cells("Note").Value)
            frm.txt_Name.Text = Row.Cells("RoleName").Value
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadData()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' Double-click follows the same permission that SetRight applied to the edit button.
        If Not btn_edit.Enabled Then Exit Sub
        btn_edit_Click(sender, e)
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    Public Sub SetRight(ByVal Smc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read access the toolbar and grid are disabled. Without write access only the
        ' add, delete and edit buttons are disabled.
        If Not Smc.Read Then
            ToolStrip1.Enabled = False
            DataGridView1.Enabled = False
        Else
            If Not Smc.WriteDatabase Then
                btn_add.Enabled = False
                btn_delete.Enabled = False
                btn_edit.Enabled = False
            End If

            If Not Smc.Print Then
            End If
            If Not Smc.Export Then
            End If

        End If
    End Sub
End Class
