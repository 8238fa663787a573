''' <summary>
''' 查找数据库中的Owner的父窗口
''' </summary>
Public Class frmFindHouse

    ''' <summary>
    ''' 存储选中Owner的ID
    ''' </summary>
    Private _HouseID As ULong

    ''' <summary>
    ''' 设置Owner的部门类型
    ''' </summary>
    Public DepType As Para.TypeOfDepartment = Para.TypeOfDepartment.Owner


    ''' <summary>
    ''' Every later step reads designer-made grid columns by name, so those columns must exist
    ''' before this constructor runs. The combo box is built after the per-type header and
    ''' visibility changes, so it reflects them.
    ''' </summary>
    Public Sub New(ByVal T As Para.TypeOfDepartment)
        InitializeComponent()
        ' Keeps the designer columns when a result table is bound in btnFind_Click, rather than
        ' adding one column per field of the data.
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DepType = T
        ' 根据不同的DepType初始化窗体的DataGridView
        Select Case Me.DepType
            Case Para.TypeOfDepartment.Owner
                With Me.DataGridView1
                    ' In Owner mode the company-only columns are hidden, so they are also left out
                    ' of the search field list built below.
                    .Columns("FullName").Visible = False
                    .Columns("ShortName").Visible = False
                    .Columns("Products").Visible = False
                    .Columns("BossName").Visible = False
                    .Columns("BossPhone").Visible = False
                    .Columns("Note").Visible = False
                End With
            Case Para.TypeOfDepartment.Company
                With Me.DataGridView1
                    .Columns("HNo").HeaderText = "商铺号"
                    .Columns("HSize").HeaderText = "面积"
                    .Columns("OwnerName").HeaderText = "业主姓名"
                End With
        End Select

        ' 根据DataGridView的Columns填充cmbBox的DataSource
        Dim previous As DataTable = New DataTable
        Dim col As DataColumn
        Dim dr As DataRow
        Dim ListOfColumn() As String = {"Key", "Value"}
        For Each colName As String In ListOfColumn
            col = New DataColumn
            col.ColumnName = colName
            col.DataType = GetType(String)
            previous.Columns.Add(col)
        Next

        ' Only visible columns become search choices. Key holds the column name, which
        ' btnFind_Click puts into the filter text; Value holds the header text that the user sees.
        For Each column As DataGridViewColumn In Me.DataGridView1.Columns
            If Not column.Visible Then
                Continue For
            Else
                dr = previous.NewRow()
                With dr
                    .Item("Key") = column.Name
                    .Item("Value") = column.HeaderText
                End With
                previous.Rows.Add(dr)
            End If
        Next
        ' DisplayMember and ValueMember are set before DataSource, so the list binds once with the
        ' right fields.
        With Me.cmbBox
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = previous
        End With
    End Sub

    Private Sub frmFindOwner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resets the result on each load, so SelectedHouseID stays 0 until a row is confirmed.
        _HouseID = 0
    End Sub

    Private Sub cmbBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBox.SelectedIndexChanged
        ' 设置焦点并选中 
        Me.txtValue.Focus()
        Me.txtValue.SelectAll()
    End Sub

    ' 查找数据库中的Owner
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' 文本框是否为空
        If Not Pool.Verify.IsNotEmptyInTextBox(Me.txtValue) Then
            Exit Sub
        End If

        Try
            Dim str, strValue As String
            strValue = Me.txtValue.Text.Trim()
            ' SelectedValue is the Key of the chosen row, that is, a grid column name.
            str = Me.cmbBox.SelectedValue
            Select Case str
                Case "HSize"
                    ' Area is matched exactly. For example, input "12.5" gives " AND HSize=12.5".
                    ' Non-numeric input makes CDbl throw, and the message is shown by the handler
                    ' below.
                    strValue = " AND " & str & "=" & CDbl(strValue).ToString(Globalization.CultureInfo.InvariantCulture)
                Case "Department"
                    ' Department is matched by substring through a subquery on DepartmentHouse,
                    ' with single quotes doubled inside the literal.
                    strValue = " AND House.Department IN(select Did from DepartmentHouse where Department LIKE N'%" & strValue.Replace("'", "''") & "%')"
                Case Else
                    ' Other fields use a prefix match. For example, "A1" on HNo gives " AND HNo
                    ' like N'A1%'".
                    strValue = " AND " & str & " like N'" & strValue.Replace("'", "''") & "%'"
            End Select

            Select Case DepType
                Case Para.TypeOfDepartment.Owner
                    ' Page 1 with Integer.MaxValue as the page size requests all matches on one
                    ' page.
                    Me.DataGridView1.DataSource = DBStore.LoadHousePage(1, Integer.MaxValue, strValue, 0, Nothing)
                Case Para.TypeOfDepartment.Company
                    Me.DataGridView1.DataSource = DBStore.LoadCompanyPage(1, Integer.MaxValue, strValue, 0, Nothing)
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 获取选中的Owner的ID
    ''' </summary>
    Public ReadOnly Property SelectedHouseID() As ULong
        Get
            Return _HouseID
        End Get

    End Property

    ' 确认
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not Pool.Verify.IsRowsSelected(Me.DataGridView1) Then Exit Sub

        ' Takes the ID cell of the first selected row, which the caller reads back through
        ' SelectedHouseID.
        _HouseID = Me.DataGridView1.SelectedRows.Item(0).Cells("ID").Value

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' 鼠标双击选择
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If Me.DataGridView1.SelectedRows.Count > 0 Then
            ' Reuses the OK logic; btnOK_Click does not read its event arguments, so Nothing is
            ' passed.
            btnOK_Click(sender, Nothing)
        End If
    End Sub
End Class
