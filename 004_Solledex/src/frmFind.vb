''' <summary>
''' Collects a column and search text, then builds an SQL condition fragment starting with " AND "
''' and hands it to the callback supplied in the constructor. The combo box lists columns from a
''' DataTable whose "Name" column is shown and whose "Value" column is the field name. The last
''' chosen column index and text are kept in shared fields, so the next instance opens with them
''' filled in. When a table name is given, columns are qualified with it, and Persons.Department is
''' matched via a subquery on DepartmentHouse.
''' </summary>
Public Class frmFind

#Region "变量"
    Public Delegate Sub DoFindHandler(ByVal FindStr As String)
    Private _DoFind As DoFindHandler
    Private _TableName As String = String.Empty '表名
#End Region

#Region "构造函数"
    ''' <summary>
    ''' Shared across all instances, so the last search survives closing the form.
    ''' </summary>
    Private Shared myValue As String = String.Empty
    Private Shared myIndex As Integer = 0
    Public Sub New(ByVal DoFind As DoFindHandler, Optional ByVal TableName As String = "")
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _DoFind = DoFind
        _TableName = TableName
    End Sub
#End Region

#Region "窗体事件"

    Private Sub frm_Find_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no DataSource bound yet, Count is 0, so nothing is restored.
        If cbo_Name.Items.Count >= myIndex + 1 Then
            cbo_Name.SelectedIndex = myIndex
            txt_value.Text = myValue
        Else
            Exit Sub
        End If
    End Sub

#End Region

#Region "公共控件"
    Public Property DataSource() As System.Data.DataTable
        Get
            Return Me.cbo_Name.DataSource
        End Get
        Set(ByVal value As System.Data.DataTable)
            ' Display and value members are set before binding so the list picks up those columns.
            Me.cbo_Name.DisplayMember = "Name"
            Me.cbo_Name.ValueMember = "Value"
            Me.cbo_Name.DataSource = value
        End Set
    End Property
#End Region

#Region "自定义事件"
    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        If Me.cbo_Name.SelectedIndex = -1 Then Me.cbo_Name.Focus() : Exit Sub

        If _DoFind Is Nothing Then Throw New ArgumentNullException()

        Dim CName As String = Me.cbo_Name.SelectedValue
        myValue = Me.txt_value.Text.Trim
        myIndex = Me.cbo_Name.SelectedIndex
        ' Doubles apostrophes so the text stays inside the quoted literal, e.g. O'Neil becomes
        ' O''Neil; myValue keeps the raw text.
        Dim CValue As String = Me.txt_value.Text.Trim.Replace("'", "''")
        Dim Where As String = String.Empty

        If String.IsNullOrEmpty(_TableName) Then
            ' Example: column "Name" and text "li" give " AND Name LIKE '%li%'".
            Where = " AND " & CName & " LIKE '%" & CValue & "%'"
        Else
            Select Case _TableName
                Case "Persons"
                    Select Case CName
                        Case "Department"
                            ' Persons.Department is compared against Did values whose
                            ' DepartmentHouse name contains the text.
                            Where = " AND Persons.Department IN(select Did From DepartmentHouse where Department LIKE '%" & CValue & "%')"
                        Case Else
                            Where = " AND " & _TableName & "." & CName & " LIKE '%" & CValue & "%'"
                    End Select
                Case Else
                    Where = " AND " & _TableName & "." & CName & " LIKE '%" & CValue & "%'"
            End Select
        End If

        _DoFind.Invoke(Where)
    End Sub
#End Region

End Class
