Imports Solledex
Imports Solledex.DBData

''' <summary>
''' 004's trees, floor list and fee history through the forms that host them, on the program's database.
''' </summary>
<Collection("SqlServer")>
Public Class ControlTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this logon runs before every test; the fixture
    ''' is taken only so the test joins the shared SqlServer collection.
    ''' </summary>
    Public Sub New(ByVal Server As SqlServerFixture)
        Gate.LogOn()
    End Sub

    <Fact>
    Public Sub DepartmentTree_LoadsTheStoresDepartments_AddsAChild_RenamesIt()
        ' The parent area is added before its child, and the child's path names it with a
        ' backslash separator.
        DBStore.AddCarDepartment(New CommonDepartment With {.Department = "东区车库"})
        DBStore.AddCarDepartment(New CommonDepartment With {.Department = "东区车库\地下一层"})
        ' Siblings whose names begin with the names of the floors renamed and deleted below.
        DBStore.AddCarDepartment(New CommonDepartment With {.Department = "东区车库\地下一层东"})
        DBStore.AddCarDepartment(New CommonDepartment With {.Department = "东区车库\地下一层东区"})
        Using Main As Form = Gate.AddForm(New frm_CarPlace), D As New Dialogs()
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            ' Nodes(0) is the single root; the area is picked by its text among the root's
            ' children.
            Dim Area As TreeNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "东区车库")
            ' This takes the area's first child, so it relies on 地下一层 sorting before its
            ' longer-named siblings; the next assert checks that.
            Dim Floor As TreeNode = Area.Nodes(0)
            Assert.Equal("地下一层", Floor.Text)

            Tree.SelectedNode = Floor
            ' This queues B-001 as the answer to the name prompt that btnAdd raises, so the click
            ' completes without a user.
            D.Input("B-001")
            Find(Of Button)(Main, "btnAdd").PerformClick()
            ' Single fails on zero or on more than one node, so one click must add exactly one
            ' place under the floor.
            Dim Place As TreeNode = Floor.Nodes.Cast(Of TreeNode).Single()
            Assert.Equal("B-001", Place.Text)
            ' A car place node: its Did is the department of the new place row.
            Tree.SelectedNode = Place
            Assert.True(Find(Of Button)(Main, "btnSaveHouse").Enabled)
            ' The node's Name is used as the department filter, and exactly one place row must
            ' carry it.
            Assert.Equal(1, DBStore.LoadCarPlacePage(1, 50, " AND CarPlace.Department=N'" & Place.Name & "'", 0, Nothing).Rows.Count)

            Tree.SelectedNode = Floor
            D.Input("负一层")
            Tree.ContextMenuStrip.Items("mnuRename").PerformClick()
            ' The rename edits the same node object in place, so the held reference shows the new
            ' text.
            Assert.Equal("负一层", Floor.Text)

            ' This picks the sibling whose name starts with 地下一层 but is not the renamed floor.
            Tree.SelectedNode = Area.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "地下一层东")
            Tree.ContextMenuStrip.Items("mnuDelete").PerformClick()
        End Using
        ' This runs after the Using block, so it reads what the forms stored and not what the tree
        ' shows.
        Dim Paths As List(Of String) = DBStore.LoadCarDepartment().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Department"))).ToList()
        ' The rename carries into the child's path: 东区车库\地下一层\B-001 became 东区车库\负一层\B-001.
        Assert.Contains("东区车库\负一层\B-001", Paths)
        Assert.DoesNotContain("东区车库\地下一层", Paths)
        Assert.DoesNotContain("东区车库\地下一层东", Paths)
        ' 地下一层东区 starts with the deleted 地下一层东 yet survives, so deletion matched the whole name
        ' rather than a prefix.
        Assert.Contains("东区车库\地下一层东区", Paths)
    End Sub

    <Fact>
    Public Sub DoorTree_ChecksThePersonsDoors_ReturnsThem()
        Dim Did As String = DBStore.AddTerminalDepartment(New CommonDepartment With {.Department = "一号楼"})
        DBStore.AddTerminal(New DBData.Terminal With {.TerminalID = 71, .TerminalName = "一号楼大门", .Department = Did})
        ' This is called after AddTerminal, so the reload includes terminal 71.
        Solledex.Terminal.LoadTerminalFromDB()
        Dim Doors As New List(Of Door)
        For i As Integer = 1 To 2
            Doors.Add(New Door With {.DoorName = "门" & i, .TerminalID = 71, .DoorIndex = i, .DoorType = Para.TypeOfDoor.UserWay})
            ' Later lines read DoorID from these objects after AddDoor, so AddDoor fills it in.
            DBStore.AddDoor(Doors.Last)
        Next
        Dim Person As New Owner With {.UserID = 7101, .UserName = "张三", .DepType = Para.TypeOfPerson.House, .CardState = 1,
                                      .CardExpireFrom = Today, .CardExpireDate = Today, .DoorList = New List(Of Integer) From {Doors(0).DoorID}}
        DBStore.AddOwner(Person)
        Using Frm As New frmSetAccession(Person)
            Frm.Show()
            ' The nodes go root, then the department 一号楼, then its terminal, whose children are
            ' the doors.
            Dim Entrance As TreeNode = Find(Of TreeView)(Find(Of Panel)(Frm, "pnlUser"), "TreeView1").Nodes(0).Nodes(0).Nodes(0)
            Assert.Equal("一号楼大门", Entrance.Text)
            ' The check states mirror DoorList: door 1 is checked and door 2 is not.
            Assert.Equal({True, False}, Entrance.Nodes.Cast(Of TreeNode).Select(Function(n) n.Checked))

            ' The terminal is offline: the rights are stored and the form closes.
            Entrance.Nodes(1).Checked = True
            Find(Of Button)(Frm, "btnUserWay").PerformClick()
            Assert.True(Frm.IsDisposed)
        End Using
        ' Both orders are sorted, because the stored order of the door list is not fixed.
        Assert.Equal(Doors.Select(Function(d) d.DoorID).OrderBy(Function(x) x), DBStore.GetAccessibleDoorListByUserID(7101).OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub FloorList_RoundTripsAFloorMap()
        ' There is one byte per floor, indexed 0 to MaxFloorNo - 1.
        Dim Map(Para.MaxFloorNo - 1) As Byte
        ' This marks the first, third and last floors.
        Map(0) = 1 : Map(2) = 1 : Map(Para.MaxFloorNo - 1) = 1
        Dim People As New DataTable
        People.Columns.Add("UserID", GetType(ULong))
        People.Columns.Add("UserName", GetType(String))
        People.Rows.Add(7201UL, "李四")
        ' Floor numbering starts at -2, so index 0 is -2, index 1 is -1 and index 2 is 1.
        Para.StartFloorNumber = -2
        Try
            Using Frm As New frm_PersonLift_BatchModify(People, New Pool.Mifare.FloorAccession)
                Frm.Show()
                Frm.SetValue(Map)
                Dim List As CheckedListBox = Find(Of CheckedListBox)(Frm, "CheckedListBox1")
                ' Floors -2 and -1, then 1: without floor zero the ground floor is skipped.
                Assert.Equal({"-2层", "-1层", "1层"}, List.Items.Cast(Of String).Take(3))
                ' The checked indices match the bytes set in Map one for one.
                Assert.Equal({0, 2, Para.MaxFloorNo - 1}, List.CheckedIndices.Cast(Of Integer))
                Find(Of Button)(Frm, "btn_OK").PerformClick()
            End Using
        Finally
            ' In Finally, the start floor goes to Integer.MinValue whether or not the asserts
            ' passed, so -2 does not reach other tests.
            Para.StartFloorNumber = Integer.MinValue
        End Try
        ' After OK, the stored floor data equals the map byte for byte.
        Assert.Equal(Map, DBStore.GetPersonFloorData(7201))
    End Sub

    <Fact>
    Public Sub FeeHistory_ShowsTheFeesOfAHouse()
        Dim HouseID As ULong = AddHouse(Para.TypeOfDepartment.Owner, "花园小区", "1-101")
        DBStore.AddOwnerFee(New DetailFeeOwner With {.HouseID = HouseID, .FeeStyle = Para.TypeOfFeeStyle.DirectCash, .Amount = 360, .RawAmount = 360,
                                                    .BeginDate = #1/1/2025#, .ExpireDate = #12/31/2025#, .DepType = Para.TypeOfDepartment.Owner})
        Using Main As Form = Gate.AddForm(New frm_Fee_Owner)
            Dim Tree As TreeView = Find(Of TreeView)(Main, "TreeView1")
            Dim HouseNode As TreeNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "花园小区").Nodes(0)
            ' The house node's Name carries the house ID as text, which is what selecting it loads
            ' by.
            Assert.Equal(HouseID.ToString, HouseNode.Name)
            Tree.SelectedNode = HouseNode
            Dim Grid As DataGridView = Find(Of DataGridView)(Find(Of OwnerFeeDetailControl)(Main, "OwnerFeeDetailControl"), "DataGridView1")
            ' This is one row for the single fee added above.
            Assert.Equal(1, Grid.RowCount)
            Assert.Equal(360D, CDec(Grid.Rows(0).Cells("Amount").Value))
        End Using
    End Sub
End Class
