Imports Pool

''' <summary>
''' Adds a map (IsAdd) or edits the one frm_Monitor_Map hands over (MapID, name, note, image and its
''' doors as LightControls in Edit mode). A door ticked in the list is placed on the map and can be
''' dragged; its position is kept in image pixels, the picture being shown at its own size.
''' </summary>
Public Class frm_Monitor_Map_Add
    ''' <summary>
    ''' Shared, so a handler attached to the class hears the save of any instance. It is raised only
    ''' after the store call succeeds.
    ''' </summary>
    Public Shared Event OnRefreshEvent()
    ''' <summary>
    ''' Chooses between DBStore.AddMap and DBStore.UpdateMap in btn_OK_Click. MapID is copied into
    ''' the entity on both paths, so on add it goes in as its default 0.
    ''' </summary>
    Public IsAdd As Boolean = True
    Public MapID As Integer = 0

    ''' <summary>
    ''' Nothing when adding. Load then stops after filling the door list, and no door is placed or
    ''' ticked.
    ''' </summary>
    Private Lights As List(Of LightControl)

    Public Sub New(ByVal lst As List(Of LightControl))
        InitializeComponent()
        Lights = lst
    End Sub

    Private Sub frm_Monitor_Map_Add_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lst_Door.DisplayMember = "DoorName"
            lst_Door.ValueMember = "DoorID"
            ' The items are DataRowViews, so Load and lst_Door_ItemCheck read them by the "DoorID"
            ' and "DoorName" columns.
            lst_Door.DataSource = DBStore.LoadDoor(String.Empty)
            If IsNothing(Lights) Then Exit Sub
            For Each door As LightControl In Lights
                ' The control is added before its item is ticked. SetItemChecked raises ItemCheck,
                ' and FindLight then finds this control, so no second control is created for the
                ' same door.
                pic_Image.Controls.Add(door)
                For i As Integer = 0 To lst_Door.Items.Count - 1
                    If lst_Door.Items(i)("DoorID") = door.DoorID Then lst_Door.SetItemChecked(i, True)
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The picture box's child controls are the only record of which doors are placed. The method
    ''' returns Nothing when the door is not on the map.
    ''' </summary>
    Private Function FindLight(ByVal DoorID As Integer) As LightControl
        For Each ctr As Control In pic_Image.Controls
            If TypeOf ctr Is LightControl AndAlso CType(ctr, LightControl).DoorID = DoorID Then Return ctr
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' ItemCheck fires before the list changes, so the handler reads e.NewValue rather than the
    ''' item's current state.
    ''' </summary>
    Private Sub lst_Door_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lst_Door.ItemCheck
        Dim row As DataRowView = lst_Door.Items(e.Index)
        Dim door As LightControl = FindLight(row("DoorID"))
        If e.NewValue = CheckState.Checked AndAlso IsNothing(door) Then
            ' A new door starts at the top left corner of the map.
            door = New LightControl(LightControl.EditMode.Edit, LightControl.BF50AliveType.Classic)
            door.DoorID = row("DoorID")
            door.DoorName = row("DoorName")
            ' btn_OK_Click saves X and Y, not Location, so both are set. Every new door therefore
            ' saves as (0, 0) until it is moved.
            door.X = 0
            door.Y = 0
            door.Location = New Point(door.X, door.Y)
            pic_Image.Controls.Add(door)
        ElseIf e.NewValue = CheckState.Unchecked AndAlso Not IsNothing(door) Then
            ' Once removed from pic_Image, the door is no longer saved, because btn_OK_Click
            ' builds its points only from the controls left on the picture.
            pic_Image.Controls.Remove(door)
        End If
    End Sub

    Private Sub btn_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Image.Click
        Try
            Dim bib As New BrowseImageBox
            If bib.ShowDialog() = Windows.Forms.DialogResult.OK Then
                pic_Image.Image = Image.FromFile(bib.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Not Verify.IsNotEmptyInTextBox(txt_Name) Then Exit Sub
        If IsNothing(pic_Image.Image) Then
            MessageBox.Show("请选择地图图片", Me.Text)
            Exit Sub
        End If
        Try
            Dim En As New DBData.MapEntity
            En.MapID = MapID
            En.Name = txt_Name.Text.Trim
            En.Note = txt_Note.Text.Trim
            En.Photo = Tools.ImageToBytesArray(pic_Image.Image)
            Dim Points As New List(Of DBData.MapPointEntity)
            ' Any child control that is not a LightControl is skipped. Each remaining door adds
            ' one point, so the saved points are exactly the doors on the map.
            For Each ctr As Control In pic_Image.Controls
                If Not (TypeOf ctr Is LightControl) Then Continue For
                Dim door As LightControl = ctr
                Points.Add(New DBData.MapPointEntity With {.DoorID = door.DoorID, .X = door.X, .Y = door.Y})
            Next
            If IsAdd Then
                DBStore.AddMap(En, Points)
            Else
                DBStore.UpdateMap(En, Points)
            End If
            ' Raised before the form closes and only on success. A failed store call goes to the
            ' Catch, the form stays open and no refresh is signalled.
            RaiseEvent OnRefreshEvent()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub
End Class
