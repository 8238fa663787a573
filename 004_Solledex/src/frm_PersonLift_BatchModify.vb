''' <summary>
''' Lets the user choose one floor-access setting for a whole group of people, then save it to the
''' database or write it to, or read it from, a Mifare card. The constructor keeps the people table
''' and a FloorAccession, and docks a FloorListControl into Panel1; every handler reads or fills
''' that control's floor bytes. On OK, the UserID of each table row is collected, and the control's
''' bytes either delete or update those people's floor data. Card reads and writes go through
''' Pool.MifareCenter, whose message is shown when a call fails.
''' </summary>
Public Class frm_PersonLift_BatchModify
    Dim myTable As DataTable = Nothing
    Dim Ctr As FloorListControl = Nothing
    Dim FloorUser As Pool.Mifare.FloorAccession = Nothing

    Public Sub New(ByVal dt As DataTable, ByVal FloorInfo As Pool.Mifare.FloorAccession)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        FloorUser = FloorInfo
        myTable = dt
        ' The control is built in the constructor rather than in Load, so SetValue can reach it as
        ' soon as the form exists.
        Ctr = New FloorListControl(False, FloorListControl.FType.Mifare)
        Ctr.Dock = DockStyle.Fill
        Panel1.Controls.Add(Ctr)
    End Sub

    Private Sub frm_MifareLift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ListBox1.ValueMember = "UserID"
        ListBox1.DisplayMember = "UserName"
        ListBox1.DataSource = myTable
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            Dim IDs As New List(Of UInt64)
            ' Every row in the table is changed, not only the ones selected in ListBox1, so the
            ' list box just shows who the batch covers.
            For Each R As DataRow In myTable.Rows
                IDs.Add(R("UserID"))
            Next

            Dim FloorData() As Byte = Ctr.GetFloorData()
            Dim DeleteData As Boolean = True
            ' All-zero floor bytes grant no floor, so they remove the people's floor records
            ' instead of storing an empty grant; for example {0,0,0} deletes, while {0,4,0}
            ' updates.
            For i As Integer = 0 To FloorData.Length - 1
                If FloorData(i) > 0 Then
                    DeleteData = False
                    Exit For
                End If
            Next
            If DeleteData Then
                DBStore.DeletePersonFloorData(IDs)
            Else
                DBStore.UpdatePersonFloorDataBatch(IDs, FloorData)
            End If
            ' An exception skips this step, leaving the dialog open with the error shown.
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Nothing to do: the button's DialogResult (Cancel) closes the dialog without saving.
    End Sub

    ''' <summary>
    ''' Loads the given floor bytes into the control, the same way a successful card read does.
    ''' </summary>
    Public Sub SetValue(ByVal B() As Byte)
        Ctr.SetValueForWrite(B)
    End Sub

    Private Sub btn_WriteCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_WriteCard.Click
        Try
            ' The card receives the floors currently shown in the control, carried in the
            ' FloorAccession passed to the constructor.
            FloorUser.FloorData = Ctr.GetFloorData
            Dim Msg As String = String.Empty
            If Not Pool.MifareCenter.Write_Floor(FloorUser, Msg) Then
                MessageBox.Show(Msg, btn_WriteCard.Text)
            Else
                MessageBox.Show("写入成功", btn_WriteCard.Text)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_ReadCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReadCard.Click
        Try
            ' The floor bytes are loaded into the control only when Read_Floor succeeds; they
            ' replace the current choice, so pressing OK afterwards saves them.
            Dim UserAccess As New Pool.Mifare.FloorAccession
            Dim Msg As String = String.Empty
            If Not Pool.MifareCenter.Read_Floor(UserAccess, Msg) Then
                MessageBox.Show(Msg, btn_ReadCard.Text)
            Else
                Ctr.SetValueForWrite(UserAccess.FloorData)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
