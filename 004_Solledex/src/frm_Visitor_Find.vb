' Provides a search dialog over visitor records: the user ticks criteria, the form turns them into
' a string of extra SQL conditions, and the paged grid loads its first page with that string. The
' constructor calls ini, which creates the grid and fills the field pickers, so the grid exists
' before the Load event runs the first search. The user closes the dialog with OK by choosing a
' row, double-clicking a row or reading a card that matches one record. The caller then reads
' SelectedRow.
Imports Pool
Imports Pool.Tools
Imports Pool.Verify
Imports TaldaLia
Imports System.Data.SqlClient
Imports Bll.Pool
Imports Bll.Single
Imports Bll.ModDB
Imports System.Threading.Thread
Imports System.Data

Public Class frm_Visitor_Find

    ''' <summary>
    ''' Declared WithEvents so that dgv_CellDoubleClick can handle its event, but it stays Nothing
    ''' until ini creates it.
    ''' </summary>
    Private WithEvents dgv As MultiPageDatagridviewControl
    Public Sub New()
        InitializeComponent()
        Me.dgvDetail.AutoGenerateColumns = False
        ' Collapses the second panel of the split container, which holds dgvDetail, so the paged
        ' grid in Panel1 fills the form.
        Me.SplitContainer1.Panel2Collapsed = True
        Call ini()
    End Sub

    Private Sub frm_Visitor_InOutLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs a search as soon as the form opens, using the defaults set in ini: today's date
        ' range and every check box as designed.
        Call Me.btnFind_Click(sender, e)
    End Sub

    Private Sub ini()
        Try

            ' The default range covers all of today, from 00:00:00 to 23:59:59, to match the
            ' inclusive >= and <= date test in btnFind_Click.
            Me.dtpFrom.Value = New DateTime(Now.Year, Now.Month, Now.Day, 0, 0, 0)
            Me.dtpTo.Value = New DateTime(Now.Year, Now.Month, Now.Day, 23, 59, 59)
            dgv = New MultiPageDatagridviewControl(AddressOf DBStore.LoadVisitorInOutLogPage)
            With dgv
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False
                .DataGridView1.MultiSelect = False

                ' Each name serves as the column Name and as the DataPropertyName. The later
                ' filter code also puts these names straight into SQL as Visitor column names, so
                ' they must match the database columns.
                Dim arr() As String = New String() {"ID", "UserName", "Sex", "CredentialTypeString", "CredentialNo", "CardNo", "Reason", "TotalNumber", "AddDate", "OutDate", "WorkUnit", "Address" _
                                  , "CarNo", "CarTypeString", "Belonging", "OwnerName", "OwnerPersonalPhone", "OwnerDepartment", "Note"}
                For Each s As String In arr
                    Dim 字段 As New DataGridViewColumn(New DataGridViewTextBoxCell)
                    字段.Name = s
                    字段.DataPropertyName = s
                    字段.SortMode = DataGridViewColumnSortMode.Automatic
                    .Columns.Add(字段)
                Next
                .Columns("ID").Visible = False
                .Columns("UserName").HeaderText = "姓名"
                .Columns("Sex").HeaderText = "性别"
                .Columns("CredentialTypeString").HeaderText = "证件类型"
                .Columns("CredentialNo").HeaderText = "证件号码"
                .Columns("CardNo").HeaderText = "卡号"
                .Columns("Reason").HeaderText = "来访事由"
                .Columns("TotalNumber").HeaderText = "总人数"
                .Columns("AddDate").HeaderText = "登记日期"
                .Columns("OutDate").HeaderText = "离开日期"
                .Columns("WorkUnit").HeaderText = "工作单位"
                .Columns("Address").HeaderText = "住址"
                .Columns("CarNo").HeaderText = "车牌号码"
                .Columns("CarTypeString").HeaderText = "车辆类型"
                .Columns("Belonging").HeaderText = "携带物品"
                .Columns("Note").HeaderText = "备注"
                .Columns("OwnerName").HeaderText = "被访人姓名"
                .Columns("OwnerPersonalPhone").HeaderText = "被访人手机"
                .Columns("OwnerDepartment").HeaderText = "被访人地址"
                .Columns("OwnerDepartment").Width = 130
                .Columns("Sex").Width = 50
                .Columns("CredentialNo").Width = 150
                .Columns("AddDate").Width = 130
                .Columns("OutDate").Width = 130
                .Columns("Note").MinimumWidth = 130
                .Columns("Note").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            End With
            Me.SplitContainer1.Panel1.Controls.Add(dgv)

            Dim dt As New DataTable
            Dim col As System.Data.DataColumn


            col = New DataColumn()
            With col
                .ColumnName = "Key"
                .DataType = GetType(String)
            End With
            dt.Columns.Add(col)

            col = New DataColumn()
            With col
                .ColumnName = "Value"
                .DataType = GetType(String)
            End With
            dt.Columns.Add(col)

            ' Builds the Key/Value list for the visitor field picker from the grid columns. Key is
            ' the column name and Value is its header text. Hidden columns, the type strings, the
            ' dates and the owner fields are skipped, which leaves 11 choices, from UserName
            ' through Note.
            For Each c As DataGridViewColumn In dgv.Columns
                If c.Visible = False Then
                    Continue For
                End If
                Dim name As String = c.Name
                If name = "ID" OrElse name = "CredentialTypeString" OrElse name = "CarTypeString" OrElse name = "AddDate" OrElse name = "OutDate" _
                    OrElse name = "OwnerName" OrElse name = "OwnerPersonalPhone" OrElse name = "OwnerDepartment" Then
                    Continue For
                End If
                Dim dr As DataRow = dt.NewRow
                With dr
                    .Item("Key") = c.Name
                    .Item("Value") = c.HeaderText
                End With
                dt.Rows.Add(dr)
            Next

            Me.cmbVisitor.DisplayMember = "Value"
            Me.cmbVisitor.ValueMember = "Key"
            Me.cmbVisitor.DataSource = dt

            ' The second picker works on the VisitorMinor table and offers a smaller set. Removing
            ' TotalNumber, Reason and WorkUnit from the 11 leaves 8. AddDate and OutDate are
            ' already absent, so those two tests never match.
            Dim dt1 As DataTable = dt.Copy

            ' Runs backwards so that RemoveAt does not shift rows that have not been checked yet.
            For i As Integer = dt1.Rows.Count - 1 To 0 Step -1
                Dim a As Object = dt1.Rows(i).Item("Key")
                If a = "TotalNumber" OrElse a = "Reason" OrElse a = "WorkUnit" OrElse a = "AddDate" OrElse a = "OutDate" Then
                    dt1.Rows.RemoveAt(i)
                End If

            Next

            Me.cmbVisitorMinor.DisplayMember = "Value"
            Me.cmbVisitorMinor.ValueMember = "Key"
            Me.cmbVisitorMinor.DataSource = dt1
            With Me.cmbOwner
                .Items.Add("用户编号")
                .Items.Add("姓名")
                .Items.Add("手机号码")
                .Items.Add("物业地址")
                ' Index 1 is selected by default, which makes the owner search match
                ' Persons.UserName.
                .SelectedIndex = 1
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim where As String

        ' Every search starts with this condition, so only visitors with no OutDate are listed.
        ' Every fragment starts with " AND " so the string forms one chain of conditions.
        where = " AND Visitor.OutDate IS NULL "
        With Me
            If .chkdate.Checked Then
                where &= " AND Visitor.Adddate >='" & DateTimeToSQLString(.dtpFrom.Value, DateType.DateTime) & "' AND Visitor.AddDate<='" & DateTimeToSQLString(.dtpTo.Value, DateType.DateTime) & "'"
            End If
            Dim s As String
            If .chkVisitor.Checked Then
                s = .txtVisitor.Text.Trim
                ' The match is a prefix LIKE. For example, the text O'Ne becomes LIKE N'O''Ne%'. A
                ' ticked box with blank or whitespace-only text adds nothing.
                If Not String.IsNullOrEmpty(s) Then where &= " AND Visitor." & .cmbVisitor.SelectedValue & " LIKE N'" & s.Replace("'", "''") & "%'"
            End If

            If .chkVisitorMinor.Checked Then
                s = .txtVisitorMinor.Text.Trim
                ' Matches visitors through their VisitorMinor rows, linked by VisitorID, using the
                ' column chosen in cmbVisitorMinor.
                If Not String.IsNullOrEmpty(s) Then where &= " AND Visitor.ID IN(select VisitorID from VisitorMinor where " & .cmbVisitorMinor.SelectedValue & " LIKE N'" & s.Replace("'", "''") & "%')"
            End If
            If .chkOwner.Checked Then
                s = .txtOwner.Text.Trim
                If Not String.IsNullOrEmpty(s) Then
                    Dim ws As String = String.Empty
                    ' Index 0 compares OwnerID for an exact match. Indexes 1 to 3 pick a Persons
                    ' column instead. For example, index 2 with text 138 adds " AND
                    ' Visitor.OwnerID IN(select ID from Persons where PersonalPhone LIKE
                    ' N'138%')".
                    Select Case Me.cmbOwner.SelectedIndex
                        Case 0
                            where &= " AND Visitor.OwnerID=N'" & s.Replace("'", "''") & "'"
                        Case 1
                            ws = "UserName"
                        Case 2
                            ws = "PersonalPhone"
                        Case 3
                            ws = "Department"
                    End Select
                    If .cmbOwner.SelectedIndex > 0 Then
                        where &= " AND Visitor.OwnerID IN(select ID from Persons where " & ws & " LIKE N'" & s.Replace("'", "''") & "%')"
                    End If
                End If
            End If

        End With
        Call LoadData(where)
    End Sub


    Private Sub LoadData(ByVal Findstr As String)
        Try
            ' Always reloads from the first page with the new conditions. Any exception is shown
            ' in a message box and is not passed on.
            dgv.LoadFirstPage(Findstr, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub chkdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdate.CheckedChanged
        Me.dtpFrom.Enabled = Me.chkdate.Checked
        Me.dtpTo.Enabled = Me.dtpFrom.Enabled
    End Sub

    Private Sub chkVisitor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVisitor.CheckedChanged
        Me.cmbVisitor.Enabled = Me.chkVisitor.Checked
        Me.txtVisitor.Enabled = Me.cmbVisitor.Enabled
    End Sub


    Private Sub chkVisitorMinor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVisitorMinor.CheckedChanged
        Me.cmbVisitorMinor.Enabled = Me.chkVisitorMinor.Checked
        Me.txtVisitorMinor.Enabled = Me.cmbVisitorMinor.Enabled
    End Sub


    Private Sub chkOwner_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOwner.CheckedChanged
        Me.cmbOwner.Enabled = Me.chkOwner.Checked
        Me.txtOwner.Enabled = Me.cmbOwner.Enabled
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Does nothing unless IsRowsSelected reports a selection, so the dialog is not closed with
        ' OK when no row is chosen.
        If Not IsRowsSelected(dgv.DataGridView1) Then
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dgv_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellDoubleClick
        ' Closes with OK only when a row is selected. SelectedRow depends on this check.
        If dgv.SelectedRows.Count > 0 Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    Public ReadOnly Property SelectedRow() As DataGridViewRow
        Get
            ' Returns the first selected row. The caller should read it only after the dialog has
            ' returned OK.
            Return dgv.SelectedRows(0)
        End Get
    End Property

    Private Sub btnReadCard_Click(sender As Object, e As EventArgs) Handles btnReadCard.Click
        Try

            Dim cardno As String = String.Empty
            Dim errmsg As String = String.Empty
            ' ReadCardNo returns the card number and an error message through ByRef arguments.
            ' When it fails, its message is shown and no search runs.
            If Not MifareCenter.ReadCardNo(cardno, errmsg) Then
                MessageBox.Show(errmsg)
                Exit Sub
            End If
            ' Starts from an empty string, so a card search drops the OutDate IS NULL rule and
            ' every ticked criterion. Because the LIKE has no wildcard, it finds only exact card
            ' numbers.
            Dim where As String = String.Empty
            where &= " AND Visitor.CardNo Like N'" & cardno.Replace("'", "''") & "'"
            LoadData(where)
            ' When exactly one row comes back, the OK handler is reused. It still closes the
            ' dialog only if that row is selected.
            If dgv.DataGridView1.RowCount = 1 Then
                btnOK_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
