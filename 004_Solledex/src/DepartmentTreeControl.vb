''' <summary>
''' The tree of one department table (DepartmentHouse by Flag, DepartmentCar, DepartmentTerminal with
''' its terminals and doors). Each row's Department holds its full path, "a\b\c"; a node's Name holds
''' the row's Did and its Tag the Para.DepartmentLevel the forms test.
''' </summary>
Public Class DepartmentTreeControl

    Private Shared ReadOnly RootText() As String = {"住宅", "商铺", "车位", "控制器", "物品设施", "广告位"}

    Public Event AfterSelect(ByVal Node As TreeNode)

    Private DepType As Para.TypeOfDepartment
    ''' <summary>
    ''' True in the forms that manage the departments (levels Top, Department, Level1). False in the
    ''' fee forms: a house tree shows Rooms and Owner, a shop tree Company and House, and a house or
    ''' shop node's Name holds its House.ID (its Did is kept in HouseDid).
    ''' </summary>
    Private IsDepartmentLevel As Boolean
    Private HouseDid As New Dictionary(Of TreeNode, String)
    Private IsExpandAll As Boolean = True

    Public Sub New(ByVal T As Para.TypeOfDepartment, ByVal IsDepartmentLevel As Boolean)
        InitializeComponent()
        DepType = T
        Me.IsDepartmentLevel = IsDepartmentLevel
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Gives the tree its menu: add a child, rename and delete a department.
    ''' </summary>
    Public WriteOnly Property Editable() As Boolean
        Set(ByVal value As Boolean)
            If value Then TreeView1.ContextMenuStrip = ContextMenuStrip1 Else TreeView1.ContextMenuStrip = Nothing
        End Set
    End Property
    Public WriteOnly Property CheckBoxs() As Boolean
        Set(ByVal value As Boolean)
            TreeView1.CheckBoxes = value
        End Set
    End Property
    Public WriteOnly Property DefaultExpandAll() As Boolean
        Set(ByVal value As Boolean)
            IsExpandAll = value
        End Set
    End Property
    Public WriteOnly Property BorderType() As BorderStyle
        Set(ByVal value As BorderStyle)
            TreeView1.BorderStyle = value
        End Set
    End Property
    Public ReadOnly Property SelectedNode() As TreeNode
        Get
            Return TreeView1.SelectedNode
        End Get
    End Property
#End Region

#Region "Public Methods"
    Public Sub LoadData()
        Try
            Dim Tbl As DataTable = Nothing
            Select Case DepType
                Case Para.TypeOfDepartment.Owner : Tbl = DBStore.LoadOwnerDepartment()
                Case Para.TypeOfDepartment.Company : Tbl = DBStore.LoadCompanyDepartment()
                Case Para.TypeOfDepartment.Car : Tbl = DBStore.LoadCarDepartment()
                Case Para.TypeOfDepartment.Terminal : Tbl = DBStore.LoadTerminalDepartment()
                Case Para.TypeOfDepartment.Device : Tbl = DBStore.LoadDevicesDepartment()
                Case Para.TypeOfDepartment.Guanggao : Tbl = DBStore.LoadGuanggaoDepartment()
            End Select
            ' House.ID by the Did of its node, for the house and shop nodes of a fee tree.
            Dim HouseIDs As New Dictionary(Of String, String)
            If Not IsDepartmentLevel AndAlso DepType <= Para.TypeOfDepartment.Company Then
                Dim Houses As DataTable
                If DepType = Para.TypeOfDepartment.Owner Then
                    Houses = DBStore.LoadHousePage(1, Integer.MaxValue, String.Empty, 0, Nothing)
                Else
                    Houses = DBStore.LoadCompanyPage(1, Integer.MaxValue, String.Empty, 0, Nothing)
                End If
                For Each Row As DataRow In Houses.Rows
                    HouseIDs(Row("Did").ToString) = Row("ID").ToString
                Next
            End If

            TreeView1.BeginUpdate()
            TreeView1.Nodes.Clear()
            HouseDid.Clear()
            Dim Root As TreeNode = TreeView1.Nodes.Add(String.Empty, RootText(DepType))
            If DepType = Para.TypeOfDepartment.Terminal Then Root.Tag = Para.DepartmentLevel.Zone Else Root.Tag = Para.DepartmentLevel.Top
            Dim Nodes As New Dictionary(Of String, TreeNode)
            ' The store orders by Department DESC, so read backwards each parent comes before its
            ' children. A terminal outside any department has no path and is left out.
            For i As Integer = Tbl.Rows.Count - 1 To 0 Step -1
                Dim Row As DataRow = Tbl.Rows(i)
                If Row("Department") Is DBNull.Value Then Continue For
                Dim Node As TreeNode = AddPathNode(Nodes, Root, Row("Department"), Row("Did").ToString, LevelOf(Row("DType")))
                If HouseIDs.ContainsKey(Node.Name) Then
                    HouseDid(Node) = Node.Name
                    Node.Name = HouseIDs(Node.Name)
                End If
            Next
            If IsExpandAll Then TreeView1.ExpandAll() Else Root.Expand()
            TreeView1.EndUpdate()
            TreeView1.SelectedNode = Root
        Catch ex As Exception
            TreeView1.EndUpdate()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a department row under the selected node and its node, and returns the new Did.
    ''' </summary>
    Public Function AddChild(ByVal Name As String, ByVal Level As Para.DepartmentLevel) As String
        Dim En As New DBData.CommonDepartment
        En.Department = GetSelectedDepartmentString()
        If Not String.IsNullOrEmpty(En.Department) Then En.Department &= "\"
        En.Department &= Name
        En.DType = Level
        Select Case DepType
            Case Para.TypeOfDepartment.Owner : En.Did = DBStore.AddOwnerDepartment(En)
            Case Para.TypeOfDepartment.Company : En.Did = DBStore.AddCompanyDepartment(En)
            Case Para.TypeOfDepartment.Car : En.Did = DBStore.AddCarDepartment(En)
            Case Para.TypeOfDepartment.Terminal : En.Did = DBStore.AddTerminalDepartment(En)
            Case Para.TypeOfDepartment.Device : En.Did = DBStore.AddDevicesDepartment(En)
            Case Para.TypeOfDepartment.Guanggao : En.Did = DBStore.AddGuanggaoDepartment(En)
        End Select
        Dim Node As TreeNode = TreeView1.SelectedNode.Nodes.Add(En.Did, Name)
        Node.Tag = LevelOf(Level)
        TreeView1.SelectedNode.Expand()
        Return En.Did
    End Function

    ''' <summary>
    ''' The selected node's full path as stored in Department; empty at the root.
    ''' </summary>
    Public Function GetSelectedDepartmentString() As String
        Dim Node As TreeNode = TreeView1.SelectedNode
        If IsNothing(Node) OrElse IsNothing(Node.Parent) Then Return String.Empty
        Return Node.FullPath.Substring(TreeView1.Nodes(0).Text.Length + 1)
    End Function

    Public Function GetSelectedDid() As String
        If IsNothing(TreeView1.SelectedNode) Then Return String.Empty
        Return NodeDid(TreeView1.SelectedNode)
    End Function

    Public Function SelectedNodeLevel() As Para.DepartmentLevel
        If IsNothing(TreeView1.SelectedNode) Then Return Para.DepartmentLevel.Top
        Return CType(TreeView1.SelectedNode.Tag, Para.DepartmentLevel)
    End Function

    ''' <summary>
    ''' The Dids of the checked nodes that are not departments (houses, shops, car places), as the
    ''' Did column of LoadHousePage, LoadCompanyPage and LoadCarPlacePage holds them.
    ''' </summary>
    Public Function GetCheckedValueList() As List(Of ULong)
        Dim Lst As New List(Of ULong)
        AddChecked(TreeView1.Nodes, Lst)
        Return Lst
    End Function

    ''' <summary>
    ''' Puts a node for a row with the full path Path under the node of its parent path (under Root
    ''' when that is not in the tree) and records it in Nodes.
    ''' </summary>
    Friend Shared Function AddPathNode(ByVal Nodes As Dictionary(Of String, TreeNode), ByVal Root As TreeNode, ByVal Path As String, ByVal Name As String, ByVal Level As Para.DepartmentLevel) As TreeNode
        Dim i As Integer = Path.LastIndexOf("\")
        Dim Parent As TreeNode = Root
        If i > 0 AndAlso Nodes.ContainsKey(Path.Substring(0, i)) Then Parent = Nodes(Path.Substring(0, i))
        Dim Node As TreeNode = Parent.Nodes.Add(Name, Path.Substring(i + 1))
        Node.Tag = Level
        Nodes(Path) = Node
        Return Node
    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' The level a row shows at, from its DType: 0 a department, 1 (Level1) a house, shop or car
    ''' place; in the terminal tree 2 a terminal and 3 a door (LoadTerminalDepartment).
    ''' </summary>
    Private Function LevelOf(ByVal DType As Para.DepartmentLevel) As Para.DepartmentLevel
        If DepType = Para.TypeOfDepartment.Terminal Then
            Select Case DType
                Case Para.DepartmentLevel.Level2 : Return Para.DepartmentLevel.Item
                Case Para.DepartmentLevel.Level3 : Return Para.DepartmentLevel.ReaderAndDoor
            End Select
        ElseIf Not IsDepartmentLevel AndAlso DepType = Para.TypeOfDepartment.Owner Then
            If DType = Para.DepartmentLevel.Level1 Then Return Para.DepartmentLevel.Owner Else Return Para.DepartmentLevel.Rooms
        ElseIf Not IsDepartmentLevel AndAlso DepType = Para.TypeOfDepartment.Company Then
            If DType = Para.DepartmentLevel.Level1 Then Return Para.DepartmentLevel.House Else Return Para.DepartmentLevel.Company
        End If
        Return DType
    End Function

    Private Shared Function IsDepartment(ByVal Node As TreeNode) As Boolean
        Select Case CType(Node.Tag, Para.DepartmentLevel)
            Case Para.DepartmentLevel.Department, Para.DepartmentLevel.Rooms, Para.DepartmentLevel.Company
                Return True
        End Select
        Return False
    End Function

    Private Function NodeDid(ByVal Node As TreeNode) As String
        If HouseDid.ContainsKey(Node) Then Return HouseDid(Node)
        Return Node.Name
    End Function

    Private Sub AddChecked(ByVal Nodes As TreeNodeCollection, ByVal Lst As List(Of ULong))
        For Each Node As TreeNode In Nodes
            If Node.Checked AndAlso Not IsNothing(Node.Parent) AndAlso Not IsDepartment(Node) Then Lst.Add(CULng(NodeDid(Node)))
            AddChecked(Node.Nodes, Lst)
        Next
    End Sub

    Private Sub CheckChildren(ByVal Node As TreeNode)
        For Each Child As TreeNode In Node.Nodes
            Child.Checked = Node.Checked
            CheckChildren(Child)
        Next
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        RaiseEvent AfterSelect(e.Node)
    End Sub

    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        ' A department checked by the user takes everything under it along; the checks set here come
        ' back with the action Unknown and stop.
        If e.Action <> TreeViewAction.Unknown Then CheckChildren(e.Node)
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' The menu acts on the selected node, so a right click selects the node first.
        If e.Button = MouseButtons.Right Then TreeView1.SelectedNode = e.Node
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If IsNothing(TreeView1.SelectedNode) Then e.Cancel = True : Return
        mnuRename.Enabled = IsDepartment(TreeView1.SelectedNode)
        mnuDelete.Enabled = mnuRename.Enabled
        mnuAdd.Enabled = mnuRename.Enabled OrElse IsNothing(TreeView1.SelectedNode.Parent)
    End Sub

    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        Try
            Dim Input As New Pool.InputBox(String.Empty, mnuAdd.Text, "请输入名称")
            If Input.ShowDialog() <> DialogResult.OK Then Return
            Dim Name As String = Input.Value.Trim
            If String.IsNullOrEmpty(Name) Then Return
            AddChild(Name, Para.DepartmentLevel.Department)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The store renames the node's path in every row that starts with it, so the rows under it
    ''' follow.
    ''' </summary>
    Private Sub mnuRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRename.Click
        Try
            Dim Node As TreeNode = TreeView1.SelectedNode
            Dim Input As New Pool.InputBox(Node.Text, mnuRename.Text, "请输入新名称")
            If Input.ShowDialog() <> DialogResult.OK Then Return
            Dim Name As String = Input.Value.Trim
            If String.IsNullOrEmpty(Name) OrElse Name = Node.Text Then Return
            Dim OldDep As String = GetSelectedDepartmentString()
            Dim En As New DBData.CommonDepartment
            En.Department = OldDep.Substring(0, OldDep.Length - Node.Text.Length) & Name
            En.Did = NodeDid(Node)
            Select Case DepType
                Case Para.TypeOfDepartment.Owner : DBStore.UpdateOwnerDepartment(En, OldDep)
                Case Para.TypeOfDepartment.Company : DBStore.UpdateCompanyDepartment(En, OldDep)
                Case Para.TypeOfDepartment.Car : DBStore.UpdateCarDepartment(En, OldDep)
                Case Para.TypeOfDepartment.Terminal : DBStore.UpdateTerminalDepartment(En, OldDep)
                Case Para.TypeOfDepartment.Device : DBStore.UpdateDevicesDepartment(En, OldDep)
                Case Para.TypeOfDepartment.Guanggao : DBStore.UpdateGuanggaoDepartment(En, OldDep)
            End Select
            Node.Text = Name
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The store deletes the department with every row under it and what they hold (houses and
    ''' persons, car places, terminals, devices).
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If MessageBox.Show("确定删除选定的节点及其下所有数据?", mnuDelete.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Try
            Dim En As New DBData.CommonDepartment
            En.Department = GetSelectedDepartmentString()
            En.Did = NodeDid(TreeView1.SelectedNode)
            Select Case DepType
                Case Para.TypeOfDepartment.Owner : DBStore.DeleteOwnerDepartment(En)
                Case Para.TypeOfDepartment.Company : DBStore.DeleteCompanyDepartment(En)
                Case Para.TypeOfDepartment.Car : DBStore.DeleteCarDepartment(En)
                Case Para.TypeOfDepartment.Terminal : DBStore.DeleteTerminalDepartment(En)
                Case Para.TypeOfDepartment.Device : DBStore.DeleteDevicesDepartment(En)
                Case Para.TypeOfDepartment.Guanggao : DBStore.DeleteGuanggaoDepartment(En)
            End Select
            TreeView1.SelectedNode.Remove()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

End Class
