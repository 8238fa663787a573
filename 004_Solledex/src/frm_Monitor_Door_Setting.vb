''' <summary>
''' A dialog that lets the current user choose which person doors and car gates the monitor uses for
''' entry and exit. On load it fills four combo boxes with "[ID]Name" entries from the door table
''' and preselects the IDs saved in config. OK parses the IDs back out of the chosen text and writes
''' all four to config. It then passes the non-empty IDs to the door binding update and raises the
''' shared OnRefresh event.
''' </summary>
Public Class frm_Monitor_Door_Setting
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        TabControl1.TabPages.Remove(TabCapture)
    End Sub

    ''' <summary>
    ''' Shared, so subscribers get it from any instance without holding a reference to this form.
    ''' </summary>
    Public Shared Event OnRefresh()

    Private Sub frm_Monitor_Door_Setting_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Call LoadData()
    End Sub

    Private Sub LoadData()
        Try
            cmbInDoor.Items.Clear()
            cmbOutDoor.Items.Clear()
            cmbInCar.Items.Clear()
            cmbOutCar.Items.Clear()

            ' The placeholder is index 0 of every list. SetDoorID selects it when nothing is
            ' stored, and GetDoorID turns it back into an empty ID because its bracket text is not
            ' numeric.
            Dim NotSet As String = "[未设定]"
            cmbInDoor.Items.Add(NotSet)
            cmbOutDoor.Items.Add(NotSet)
            cmbInCar.Items.Add(NotSet)
            cmbOutCar.Items.Add(NotSet)

            Using dt As DataTable = DBStore.LoadDoor(String.Empty)
                For Each dr As DataRow In dt.Rows

                    Dim BindInfo As Object = dr("BindInfo")
                    ' A door stays listed when it has no binding or is bound to the current user
                    ' name; a door bound to any other user is left out of all four lists.
                    If BindInfo IsNot DBNull.Value Then
                        If Not String.IsNullOrEmpty(BindInfo) AndAlso Not (BindInfo = Pool.Func.UserName) Then
                            Continue For
                        End If
                    End If

                    Dim str As String = "[" & dr("DoorID") & "]" & dr("DoorName")
                    Dim DoorType As Object = dr("DoorType")
                    ' Type 0 feeds both person-door lists and type 1 both car-gate lists; any
                    ' other type is listed nowhere.
                    If DoorType = 0 Then
                        cmbInDoor.Items.Add(str)
                        cmbOutDoor.Items.Add(str)
                    ElseIf DoorType = 1 Then
                        cmbInCar.Items.Add(str)
                        cmbOutCar.Items.Add(str)
                    End If
                Next
            End Using

            Dim S As String
            S = Pool.Func.GetNodeValue("Monitor/Door/InDoorID")
            Call SetDoorID(S, cmbInDoor)

            S = Pool.Func.GetNodeValue("Monitor/Door/OutDoorID")
            Call SetDoorID(S, cmbOutDoor)

            S = Pool.Func.GetNodeValue("Monitor/Door/InCarID")
            Call SetDoorID(S, cmbInCar)

            S = Pool.Func.GetNodeValue("Monitor/Door/OutCarID")
            Call SetDoorID(S, cmbOutCar)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Matching is by prefix, so a stored ID of 3 becomes "[3]" and picks "[3]Front" but not
    ''' "[13]Back". If no item matches, the current selection is kept.
    ''' </summary>
    Private Sub SetDoorID(ByVal S As String, ByVal cmb As ComboBox)
        If String.IsNullOrEmpty(S) Then
            cmb.SelectedIndex = 0
            Exit Sub
        End If

        S = "[" & S & "]"
        For Each str As String In cmb.Items
            If str.IndexOf(S) = 0 Then
                cmb.Text = str
                Exit Sub
            End If
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            Dim PicPath As String = txtCapturedImagePath.Text.Trim

            Dim InDoorID As String = GetDoorID(cmbInDoor.Text)
            Dim OutDoorID As String = GetDoorID(cmbOutDoor.Text)
            Dim InCarID As String = GetDoorID(cmbInCar.Text)
            Dim OutCarID As String = GetDoorID(cmbOutCar.Text)

            ' Only filled IDs go into this list. Config below still receives all four, so an unset
            ' slot is saved as an empty value.
            Dim lst As New List(Of String)
            If Not String.IsNullOrEmpty(InDoorID) Then
                lst.Add(InDoorID)
            End If
            If Not String.IsNullOrEmpty(OutDoorID) Then
                lst.Add(OutDoorID)
            End If
            If Not String.IsNullOrEmpty(InCarID) Then
                lst.Add(InCarID)
            End If
            If Not String.IsNullOrEmpty(OutCarID) Then
                lst.Add(OutCarID)
            End If

            Pool.Func.WriteConfig("Monitor/Door/InDoorID", InDoorID)
            Pool.Func.WriteConfig("Monitor/Door/OutDoorID", OutDoorID)
            Pool.Func.WriteConfig("Monitor/Door/InCarID", InCarID)
            Pool.Func.WriteConfig("Monitor/Door/OutCarID", OutCarID)

            ' Each ID string converts implicitly to Integer, relying on the numeric check in
            ' GetDoorID.
            Dim lstDoorID As New List(Of Integer)
            For i As Integer = 0 To lst.Count - 1
                lstDoorID.Add(lst(i))
            Next
            Call DBStore.UpdateDoorBindInfo(lstDoorID)

            ' Raised before closing, once config and bindings are already written, so listeners
            ' reload the new choices.
            RaiseEvent OnRefresh()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text between the first character and the first "]", so "[12]Gate A" gives "12".
    ''' Empty input or non-numeric content gives an empty string.
    ''' </summary>
    Private Function GetDoorID(ByVal s As String) As String
        If String.IsNullOrEmpty(s) Then
            Return String.Empty
        End If
        Dim lst As Integer = s.IndexOf("]")
        s = s.Substring(1, lst - 1)
        If Not IsNumeric(s) Then
            Return String.Empty
        End If
        Return s
    End Function

    ''' <summary>
    ''' Only fills the text box; btnOK reads and trims the path from it.
    ''' </summary>
    Private Sub btnBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowse.Click
        Dim fbd As New FolderBrowserDialog
        If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtCapturedImagePath.Text = fbd.SelectedPath
        End If
    End Sub

End Class
