''' <summary>
''' Dialog for choosing which doors one owner may pass, shown as two door trees, one for pedestrian
''' ways and one for vehicle ways. The constructor rejects an owner whose UserID is not positive. On
''' load, both trees receive the same list of doors the database already grants that user. Each
''' button hands the owner to its own tree's UploadPersonToTerminal and closes the dialog only if
''' that call does not throw. Otherwise the error is shown and the form stays open.
''' </summary>
Public Class frmSetAccession
    Private En As DBData.Owner = Nothing
    Private CtrUser As DoorTreeControl = Nothing
    Private CtrCar As DoorTreeControl = Nothing


    Public Sub New(ByVal Entity As DBData.Owner)
        MyBase.New()
        InitializeComponent()
        If Not Entity.UserID > 0 Then Throw New Exception("卡未设编号")
        En = Entity
    End Sub

    Private Sub frmSetAccession_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.DoEvents()
        Dim UserDoorList As List(Of Integer) = DBStore.GetAccessibleDoorListByUserID(En.UserID)
        CtrUser = New DoorTreeControl(Para.TypeOfDoor.UserWay)
        With CtrUser
            .Dock = DockStyle.Fill
            pnlUser.Controls.Add(CtrUser)
            .LoadData()
            .SetValue(UserDoorList)
        End With
        CtrCar = New DoorTreeControl(Para.TypeOfDoor.CarWay)
        With CtrCar
            .Dock = DockStyle.Fill
            pnlCar.Controls.Add(CtrCar)
            .LoadData()
            .SetValue(UserDoorList)
        End With
    End Sub

    Private Sub btnUserWay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserWay.Click
        Try
            CtrUser.UploadPersonToTerminal(En)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try
    End Sub


    Private Sub btnCarWay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCarWay.Click
        Try
            CtrCar.UploadPersonToTerminal(En)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try
    End Sub
End Class
