Imports TaldaLia.Request
Imports TaldaLia.Service

''' <summary>
''' The doors of one way (person or car) under their terminals and the terminals' departments, from
''' LoadTerminalDepartmentByDoorType. A terminal node's Name holds its TerminalID, a door node's its
''' DoorID; the Tag holds the level: CenterLevel (the root), NodeLevel, TermianlLevel, DoorLevel.
''' </summary>
Public Class DoorTreeControl

    Public Event AfterSelect(ByVal Node As TreeNode)

    Private DoorType As Para.TypeOfDoor

    Public Sub New(ByVal T As Para.TypeOfDoor)
        InitializeComponent()
        DoorType = T
    End Sub

    Public WriteOnly Property ShowCheckBox() As Boolean
        Set(ByVal value As Boolean)
            TreeView1.CheckBoxes = value
        End Set
    End Property

    Public Sub LoadData()
        Try
            Dim Tbl As DataTable = DBStore.LoadTerminalDepartmentByDoorType(DoorType)
            TreeView1.BeginUpdate()
            TreeView1.Nodes.Clear()
            Dim Root As TreeNode = TreeView1.Nodes.Add(String.Empty, If(DoorType = Para.TypeOfDoor.CarWay, "车行通道", "人行通道"))
            Root.Tag = Para.DepartmentLevel.CenterLevel
            Dim Nodes As New Dictionary(Of String, TreeNode)
            ' Read backwards, the rows (ordered by Department DESC) put each parent before its
            ' children. DType is 2 for a terminal and 3 for a door.
            For i As Integer = Tbl.Rows.Count - 1 To 0 Step -1
                Dim Row As DataRow = Tbl.Rows(i)
                If Row("Department") Is DBNull.Value Then Continue For
                Dim Level As Para.DepartmentLevel = Para.DepartmentLevel.NodeLevel
                Select Case CInt(Row("DType"))
                    Case 2 : Level = Para.DepartmentLevel.TermianlLevel
                    Case 3 : Level = Para.DepartmentLevel.DoorLevel
                End Select
                DepartmentTreeControl.AddPathNode(Nodes, Root, Row("Department"), Row("Did").ToString, Level)
            Next
            TreeView1.ExpandAll()
            TreeView1.EndUpdate()
        Catch ex As Exception
            TreeView1.EndUpdate()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the doors in the list and clears the others.
    ''' </summary>
    Public Sub SetValue(ByVal DoorIDList As List(Of Integer))
        For Each Node As TreeNode In NodesOf(Para.DepartmentLevel.DoorLevel)
            Node.Checked = DoorIDList.Contains(CInt(Node.Name))
        Next
    End Sub

    ''' <summary>
    ''' The DoorIDs of the checked doors.
    ''' </summary>
    Public Function GetValue() As List(Of Integer)
        Dim Lst As New List(Of Integer)
        For Each Node As TreeNode In NodesOf(Para.DepartmentLevel.DoorLevel)
            If Node.Checked Then Lst.Add(CInt(Node.Name))
        Next
        Return Lst
    End Function

    Public Function SelectedNodeLevel() As Para.DepartmentLevel
        If IsNothing(TreeView1.SelectedNode) Then Return Para.DepartmentLevel.CenterLevel
        Return CType(TreeView1.SelectedNode.Tag, Para.DepartmentLevel)
    End Function

    ''' <summary>
    ''' Stores the checked doors as the person's rights (UpdateOwnerAccession), then sends the person
    ''' to every terminal of the tree that is online, with the groups of the doors the person may pass
    ''' there, as AutoSyncPersonControl does, through the progress dialog. A terminal that is offline
    ''' gets the stored rights at the next person sync.
    ''' </summary>
    Public Sub UploadPersonToTerminal(ByVal o As DBData.Owner)
        o.DoorList = GetValue()
        DBStore.UpdateOwnerAccession(o)
        Dim EaList As List(Of ExecuteArgz) = UploadRequests(o, NodesOf(Para.DepartmentLevel.TermianlLevel).Select(Function(Node) CInt(Node.Name)), New FuncInst)
        If EaList.Count > 0 Then Executor.CreateForm(EaList).ShowDialog()
    End Sub

    ''' <summary>
    ''' A RegisterModifyUserDataRequest for the person on each of the terminals that is online, with
    ''' the groups of the doors the person may pass there (myLink reads them once).
    ''' </summary>
    Public Shared Function UploadRequests(ByVal o As DBData.Owner, ByVal TerminalIDs As IEnumerable(Of Integer), ByVal myLink As FuncInst) As List(Of ExecuteArgz)
        Dim EaList As New List(Of ExecuteArgz)
        For Each tid As Integer In TerminalIDs
            Dim ChannelID As String = Terminal.GetChannelID(tid)
            If String.IsNullOrEmpty(ChannelID) Then Continue For
            Dim rq As New RegisterModifyUserDataRequest(tid)
            With rq
                .UserID = o.UserID
                .OverWrite = True
                ' An empty card number is sent as "0".
                If String.IsNullOrEmpty(o.CardNo) Then .CardNo = "0" Else .CardNo = o.CardNo
                .EmployeeID = String.Empty
                .UserName = o.UserName
                .CheckExpire = o.CheckExpire
                .ExpiredFrom = o.CardExpireFrom
                .ExpiredTo = o.CardExpireDate
                ' Only the state 正常 (1) lets the card open doors.
                .EnabledStatus = (o.CardState = 1)
                .UserType = TaldaLia.Define.UserType.NormalUser
                If Terminal.GetModelType(tid) = Para.ModelType.DortavoS3 Then
                    .Group01 = myLink.GetTerminalGroupID(tid, o.LiftGroup)
                Else
                    .Group01 = myLink.GetGroupIDByUserID(o.UserID, tid, 1)
                    .Group02 = myLink.GetGroupIDByUserID(o.UserID, tid, 2)
                    .Group03 = myLink.GetGroupIDByUserID(o.UserID, tid, 3)
                    .Group04 = myLink.GetGroupIDByUserID(o.UserID, tid, 4)
                End If
                .BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level1
                .PersonalPassword = o.PersonalPassword
            End With
            EaList.Add(New ExecuteArgz(ChannelID, rq))
        Next
        Return EaList
    End Function

    Private Function NodesOf(ByVal Level As Para.DepartmentLevel) As List(Of TreeNode)
        Dim Lst As New List(Of TreeNode)
        AddNodesOf(TreeView1.Nodes, Level, Lst)
        Return Lst
    End Function

    Private Sub AddNodesOf(ByVal Nodes As TreeNodeCollection, ByVal Level As Para.DepartmentLevel, ByVal Lst As List(Of TreeNode))
        For Each Node As TreeNode In Nodes
            If CType(Node.Tag, Para.DepartmentLevel) = Level Then Lst.Add(Node)
            AddNodesOf(Node.Nodes, Level, Lst)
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
        ' A terminal or department checked by the user takes its doors along; the checks set here
        ' come back with the action Unknown and stop.
        If e.Action <> TreeViewAction.Unknown Then CheckChildren(e.Node)
    End Sub

End Class
