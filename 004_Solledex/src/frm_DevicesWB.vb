Imports System.Data.Common
Imports Pool

''' <summary>
''' The twin of frm_Devices over the advertising tree (DepartmentHouse Flag 3): Tag 803 registers the
''' advertising slots (Guanggao), Tag 804 the placements on the selected slot (GuanggaoWB).
''' </summary>
Public Class frm_DevicesWB
    ''' <summary>
    ''' Tree of advertising departments; editing is switched on for it. Its AfterSelect handler sets
    ''' CurrentDep and CurrentDid, which every slot query and insert in this form reads.
    ''' </summary>
    Private DepCtr As DepartmentTreeControl = Nothing
    ''' <summary>
    ''' CurrentDep is the department string that LoadGuanggao matches as a prefix. CurrentDid is the
    ''' department id written into new Guanggao rows. Both stay empty until the tree first raises
    ''' AfterSelect.
    ''' </summary>
    Private CurrentDep As String = String.Empty, CurrentDid As String = String.Empty
    Public Sub New()

        MyBase.New()
        InitializeComponent()

        ' The tree is docked into pnlLeft. Its AfterSelect is routed to TreeView1_AfterSelect, so
        ' each change of selection reloads the slot grid.
        DepCtr = New DepartmentTreeControl(Para.TypeOfDepartment.Guanggao, True)

        With DepCtr
            .Dock = DockStyle.Fill
            .Editable = True
        End With
        AddHandler DepCtr.AfterSelect, AddressOf TreeView1_AfterSelect

        Me.pnlLeft.Controls.Add(DepCtr)

        ' The grids keep only their designer columns even though the queries return more fields,
        ' such as Guanggao.* plus DepartmentEx.
        Me.dgvOwner.AutoGenerateColumns = False
        Me.dgvOwnerWB.AutoGenerateColumns = False
    End Sub

#Region "数据库"
    ''' <summary>
    ''' NameValues holds the parameters as name, value pairs.
    ''' </summary>
    Private Shared Function Query(ByVal Sql As String, ByVal ParamArray NameValues() As Object) As DataTable
        ' The adapter opens and closes the connection itself inside Fill, and Using disposes both
        ' objects. The caller gets a disconnected table that can be bound straight to a grid.
        Using Conn As DbConnection = DBFactory.CreateConnection, Adapter As DbDataAdapter = DBFactory.CreateDataAdapter(Sql, Conn)
            AddParameters(Adapter.SelectCommand, NameValues)
            Dim Tbl As New DataTable
            Adapter.Fill(Tbl)
            Return Tbl
        End Using
    End Function

    Private Shared Function Execute(ByVal Sql As String, ByVal ParamArray NameValues() As Object) As Integer
        ' A bare command does not open its connection, so Open is called explicitly. The
        ' affected-row count is returned, and callers treat exactly 1 as success.
        Using Conn As DbConnection = DBFactory.CreateConnection, Cmd As DbCommand = Conn.CreateCommand
            Cmd.CommandText = Sql
            AddParameters(Cmd, NameValues)
            Conn.Open()
            Return Cmd.ExecuteNonQuery
        End Using
    End Function

    Private Shared Sub AddParameters(ByVal Cmd As DbCommand, ByVal NameValues() As Object)
        ' Entries are read in pairs: NameValues(i) is the name and NameValues(i + 1) the value.
        ' For example, ("@NO", "A01") gives one parameter @NO = "A01". An empty array adds
        ' nothing, and an odd count runs past the end on the last name.
        For i As Integer = 0 To NameValues.Length - 1 Step 2
            Dim P As DbParameter = Cmd.CreateParameter
            P.ParameterName = NameValues(i)
            P.Value = NameValues(i + 1)
            Cmd.Parameters.Add(P)
        Next
    End Sub

    ''' <summary>
    ''' An empty amount is 0.
    ''' </summary>
    Private Shared Function Money(ByVal T As TextBox) As Decimal
        ' Text is trimmed before parsing, so " 12.5 " gives 12.5D and "  " gives 0D. Non-numeric
        ' text makes CDec throw, and each caller's Catch shows that message.
        Return If(String.IsNullOrEmpty(T.Text.Trim), 0D, CDec(T.Text.Trim))
    End Function
#End Region

    Private Sub frm_DevicesWB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Lets pending paint messages run before the tree loads.
        Application.DoEvents()

        DepCtr.LoadData()

        ' Tag 803 is the slot-register mode: pnlTop, the slot editor, stays visible and the
        ' placement panel and grid are hidden. Any other Tag hides pnlTop and docks the placement
        ' grid, 200 px high, under the slot grid. dgvOwner_SelectionChanged later uses
        ' pnlTop.Visible to tell the two modes apart.
        If Me.Tag = 803 Then
            Me.pnlWB.Visible = False
            Me.dgvOwnerWB.Visible = False
            Me.dgvOwner.Dock = DockStyle.Fill
        Else
            Me.pnlTop.Visible = False
            Me.dgvOwner.Dock = DockStyle.Fill
            Me.dgvOwnerWB.Height = 200
            Me.dgvOwnerWB.Dock = DockStyle.Bottom
        End If
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal Node As TreeNode)
        ' When no node is selected, a new GUID string becomes both the filter and the department
        ' id, so the previous selection does not linger.
        If IsNothing(Node) Then
            CurrentDep = Guid.NewGuid().ToString()
            CurrentDid = CurrentDep
        Else
            CurrentDep = DepCtr.GetSelectedDepartmentString()
            CurrentDid = DepCtr.GetSelectedDid()
        End If

        Application.DoEvents()

        LoadGuanggao()
    End Sub

    Private Sub LoadGuanggao()
        Try
            ' Matching by LIKE @Dep + '%' returns slots of the selected department and of every
            ' Flag 3 department whose string starts with it. For example, "A01" matches both "A01"
            ' and "A0105". The correlated subquery adds DepartmentEx, the department string for
            ' display; top 1 keeps it to one value.
            Me.dgvOwner.DataSource = Query("select Guanggao.*,(select top 1 Department from DepartmentHouse where Flag=3 and Did=Guanggao.Department) as DepartmentEx from Guanggao " &
                "where Guanggao.Department IN(select Did from DepartmentHouse where Flag=3 and Department like @Dep + '%')", "@Dep", CurrentDep)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Function IsExistNO(ByVal NO As String) As Boolean
        ' Numbers are checked across the whole Guanggao table, not only the current department.
        Return Query("select top 1 1 from Guanggao where GuanggaoNO=@NO", "@NO", NO).Rows.Count > 0
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The empty test is on the raw Text, so text made only of spaces passes.
        If String.IsNullOrEmpty(Me.edtGuanggaoNO.Text) OrElse String.IsNullOrEmpty(Me.edtGuanggaoName.Text) Then
            MessageBox.Show("请输入广告位编号和名称")
            Me.edtGuanggaoName.Focus()
            Return
        End If
        Try
            If IsExistNO(Me.edtGuanggaoNO.Text) Then
                MessageBox.Show("广告位编号已存在")
                Me.edtGuanggaoNO.Focus()
                Return
            End If
            ' The new slot goes under CurrentDid, the id of the selected tree node. adddate is
            ' filled by getdate() on the database server. A bad amount makes Money throw, and the
            ' Catch below shows it.
            If 1 = Execute("insert into Guanggao(Department,GuanggaoNO,GuanggaoName,GuanggaoPos,GuanggaoSize,GuanggaoMoney,GuanggaoText,adddate,Operator) " &
                           "values(@Department,@NO,@Name,@Pos,@Size,@Money,@Text,getdate(),@Operator)",
                           "@Department", CurrentDid, "@NO", Me.edtGuanggaoNO.Text, "@Name", Me.edtGuanggaoName.Text, "@Pos", Me.edtGuanggaoPos.Text,
                           "@Size", Me.edtGuanggaoSize.Text, "@Money", Money(Me.edtGuanggaoMoney), "@Text", Me.edtGuanggaoText.Text, "@Operator", Pool.Func.UserName) Then
                MessageBox.Show("新增成功")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' The grid is reloaded after both success and exception. The validation returns above skip
        ' this reload.
        LoadGuanggao()
    End Sub

    Private Sub ClearEdit()
        Me.edtGuanggaoNO.Text = ""
        Me.edtGuanggaoName.Text = ""
        Me.edtGuanggaoPos.Text = ""
        Me.edtGuanggaoSize.Text = ""
        Me.edtGuanggaoMoney.Text = ""
        Me.edtGuanggaoText.Text = ""
    End Sub

    Private Sub dgvOwner_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvOwner.SelectionChanged
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            ClearEdit()
            Return
        End If
        ' In slot mode the selected row fills the editors; a DBNull cell becomes an empty string.
        ' In placement mode the same selection loads that slot's placements instead.
        If Me.pnlTop.Visible = True Then
            With Me.dgvOwner.SelectedRows(0)
                Me.edtGuanggaoNO.Text = .Cells("GuanggaoNO").Value.ToString
                Me.edtGuanggaoName.Text = .Cells("GuanggaoName").Value.ToString
                Me.edtGuanggaoPos.Text = .Cells("GuanggaoPos").Value.ToString
                Me.edtGuanggaoSize.Text = .Cells("GuanggaoSize").Value.ToString
                Me.edtGuanggaoMoney.Text = .Cells("GuanggaoMoney").Value.ToString
                Me.edtGuanggaoText.Text = .Cells("GuanggaoText").Value.ToString
            End With
        Else
            LoadGuanggaoWB()
        End If
    End Sub

    Private Sub LoadGuanggaoWB()
        Try
            ' Reads the ID of the first selected slot row. If no row is selected, SelectedRows(0)
            ' throws and the message box shows the error.
            Me.dgvOwnerWB.DataSource = Query("select * from GuanggaoWB where GuanggaoID=@ID", "@ID", Me.dgvOwner.SelectedRows(0).Cells("ID").Value)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            MessageBox.Show("没有选择广告位")
            Return
        End If
        Try
            ' Uniqueness is checked only when the number differs from the row's own number, so
            ' saving a row unchanged cannot collide with itself.
            If Me.dgvOwner.SelectedRows(0).Cells("GuanggaoNO").Value <> Me.edtGuanggaoNO.Text AndAlso IsExistNO(Me.edtGuanggaoNO.Text) Then
                MessageBox.Show("广告位编号已存在")
                Me.edtGuanggaoNO.Focus()
                Return
            End If
            If MessageBox.Show("真的要修改这个广告位吗？", Me.edtGuanggaoNO.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

            ' Department and adddate are left as they are; Operator is overwritten with the
            ' current user.
            If 1 = Execute("update Guanggao set GuanggaoNO=@NO,GuanggaoName=@Name,GuanggaoPos=@Pos,GuanggaoSize=@Size,GuanggaoMoney=@Money,GuanggaoText=@Text,Operator=@Operator where ID=@ID",
                           "@NO", Me.edtGuanggaoNO.Text, "@Name", Me.edtGuanggaoName.Text, "@Pos", Me.edtGuanggaoPos.Text, "@Size", Me.edtGuanggaoSize.Text,
                           "@Money", Money(Me.edtGuanggaoMoney), "@Text", Me.edtGuanggaoText.Text, "@Operator", Pool.Func.UserName, "@ID", Me.dgvOwner.SelectedRows(0).Cells("ID").Value) Then
                MessageBox.Show("修改成功")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        LoadGuanggao()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            MessageBox.Show("没有选择广告位")
            Return
        End If
        If MessageBox.Show("真的要删除这个广告位吗？", Me.edtGuanggaoNO.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Try
            ' The slot's placements are deleted first, so no GuanggaoWB row is left referring to
            ' the removed slot. The two deletes run as separate commands.
            Dim ID As Object = Me.dgvOwner.SelectedRows(0).Cells("ID").Value
            Execute("delete from GuanggaoWB where GuanggaoID=@ID", "@ID", ID)
            If 1 = Execute("delete from Guanggao where ID=@ID", "@ID", ID) Then
                MessageBox.Show("删除成功")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        LoadGuanggao()
    End Sub

    Private Sub btn_WB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WB.Click
        If Me.dgvOwner.SelectedRows.Count = 0 Then
            MessageBox.Show("没有选择广告位")
            Return
        End If
        ' Only the client name is required; every other placement field may be empty.
        If String.IsNullOrEmpty(Me.edtGuanggaoClient.Text) Then
            MessageBox.Show("请输入客户名称")
            Me.edtGuanggaoClient.Focus()
            Return
        End If
        Try
            ' .Date strips the time of day from both pickers. GuanggaoID ties the placement to the
            ' slot selected in the upper grid.
            If 1 = Execute("insert into GuanggaoWB(GuanggaoID,GuanggaoClient,GuanggaoTel,GuanggaoContent,GuanggaoBegin,GuanggaoEnd,GuanggaoMoney,GuanggaoText,adddate,Operator) " &
                           "values(@ID,@Client,@Tel,@Content,@Begin,@End,@Money,@Text,getdate(),@Operator)",
                           "@ID", Me.dgvOwner.SelectedRows(0).Cells("ID").Value, "@Client", Me.edtGuanggaoClient.Text, "@Tel", Me.edtGuanggaoTel.Text,
                           "@Content", Me.edtGuanggaoContent.Text, "@Begin", Me.edt_Begin.Value.Date, "@End", Me.edt_End.Value.Date,
                           "@Money", Money(Me.edtGuanggaoWBMoney), "@Text", Me.edtGuanggaoWBText.Text, "@Operator", Pool.Func.UserName) Then
                MessageBox.Show("新增成功")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Reloads the placements of the same selected slot.
        LoadGuanggaoWB()
    End Sub

    Private Sub btn_WBDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WBDelete.Click
        If Me.dgvOwnerWB.SelectedRows.Count = 0 Then
            MessageBox.Show("没有选择投放记录")
            Return
        End If
        If MessageBox.Show("真的要删除这个投放记录吗？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Try
            ' IDWB is the grid column name; it carries the row's ID field.
            If 1 = Execute("delete from GuanggaoWB where ID=@ID", "@ID", Me.dgvOwnerWB.SelectedRows(0).Cells("IDWB").Value) Then
                MessageBox.Show("删除成功")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        LoadGuanggaoWB()
    End Sub
End Class
