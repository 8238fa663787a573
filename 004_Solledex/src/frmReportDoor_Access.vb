' A report form that shows which owners may pass a door chosen in a door tree. The constructor
' builds the tree for the given door type and relabels the form for car ways. Loading the form
' fills the tree. Picking a tree node clears the grid, and only a door-level node reloads it with
' owners and a total. SetRight gates the form by read, print and export rights, and the print and
' export buttons act on the grid's current rows.
Imports WELSAREX.BUS
Imports TaldaLia.Drv

Public Class frmReportDoor_Access
    Implements Pool.IForm


    Private DoorCtr As DoorTreeControl = Nothing
    Private CurrentDep As String = String.Empty
    Private CurrentDid As String = String.Empty
    Private CurrentTerminalID As Integer = Nothing
    ''' <summary>
    ''' Set in the constructor and handed to the tree control, so it decides which doors the tree
    ''' lists.
    ''' </summary>
    Private DepType As Para.TypeOfDoor = Para.TypeOfDoor.UserWay

    Public Sub New(ByVal T As Para.TypeOfDoor)

        InitializeComponent()

        DepType = T
        ' Only CarWay changes the title, column headers and label; UserWay and other types keep
        ' the designer texts.
        Select Case T
            Case Para.TypeOfDoor.UserWay
            Case Para.TypeOfDoor.CarWay
                Me.Text = "车行通道权限报表"
                Me.UserID.HeaderText = "编号"
                Me.UserName.HeaderText = "车主姓名"
                Me.Label1.Text = "可通行车辆"
            Case Else
        End Select
        ' Keeps the grid to its designer-defined columns when a data source is bound.
        Me.dgvUser.AutoGenerateColumns = False
        DoorCtr = New DoorTreeControl(DepType)
        With DoorCtr
            .Dock = DockStyle.Fill
            .ShowCheckBox = False
            AddHandler .AfterSelect, AddressOf TreeView1_AfterSelect
        End With
        pnlLeft.Controls.Add(DoorCtr)

    End Sub

    Private Sub frmReportDoor_Access_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Lets pending messages run, such as the form painting, before the tree loads its data.
        Application.DoEvents()
        DoorCtr.LoadData()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal Node As System.Windows.Forms.TreeNode)
        Try
            ' Clearing first means a non-door node or a failed load leaves an empty grid with the
            ' total hidden.
            ClearAll()
            If IsNothing(Node) Then Exit Sub
            Select Case Me.DoorCtr.SelectedNodeLevel()
                Case Para.DepartmentLevel.CenterLevel
                    CurrentTerminalID = Nothing
                Case Para.DepartmentLevel.NodeLevel
                Case Para.DepartmentLevel.TermianlLevel
                Case Para.DepartmentLevel.DoorLevel
                    ' The door node's Name holds its numeric ID; a non-numeric name throws here
                    ' and the Catch shows the message.
                    Dim TerminalID As ULong = CULng(Node.Name)
                    Me.dgvUser.DataSource = DBStore.LoadOwnerByDoorID(TerminalID)
                    Me.lblAmount.Text = "合计:" & Me.dgvUser.RowCount.ToString
                    Me.lblAmount.Visible = True
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Public Sub ClearAll()

        Me.dgvUser.DataSource = Nothing

        Me.lblAmount.Visible = False

    End Sub

    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read rights the whole form is disabled. Print rights can only turn the print
        ' button off, while Export sets its button either way.
        If Acc.Read = False Then
            Me.Enabled = False
        Else
            If Acc.Print = False Then Me.btnPrint.Enabled = False
            Me.btnExport.Enabled = Acc.Export
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Pool.Print.PrintDGV(Me.dgvUser, Me.Text)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Pool.Export.ExportDGV(Me.dgvUser)
    End Sub

End Class
