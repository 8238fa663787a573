''' <summary>
''' Lets the user search owners or cars by one visible grid column and hand the chosen row back to
''' the caller. The constructor fixes the person type, hides or relabels columns for that type, then
''' fills the search combo from the columns left visible. Find turns the entry into an SQL filter
''' fragment and passes it to the DBStore loader that matches the type. OK or a double-click stores
''' the row's ID and CarNo, which the caller reads through the two properties once DialogResult is
''' OK.
''' </summary>
Public Class frmFindOwner
    Private myT As Para.TypeOfPerson = Para.TypeOfPerson.CompanyCar

    Sub New(ByVal tp As Para.TypeOfPerson)
        InitializeComponent()

        myT = tp

        DataGridView1.AutoGenerateColumns = False

        ' Car types hide only the credential column, while every other type relabels the shared
        ' headers and hides the three car columns.
        Select Case myT
            Case Para.TypeOfPerson.HouseCar, Para.TypeOfPerson.CompanyCar
                Me.CredentialNO.Visible = False
            Case Else
                UserID.HeaderText = "编号"
                UserName.HeaderText = "业主姓名"
                PersonalPhone.HeaderText = "手机号码"
                Email.HeaderText = "邮箱号码"
                CarNo.Visible = False
                CarPlaceNo.Visible = False
                CarColor.Visible = False
        End Select

        Dim dt As New DataTable
        Dim Cols() As String = {"Key", "Value"}
        For Each colname As String In Cols
            Dim dc As New DataColumn
            dc.ColumnName = colname
            dc.DataType = GetType(String)
            dt.Columns.Add(dc)
        Next
        Dim dr As DataRow


        Dim dic As Dictionary(Of String, String) = New Dictionary(Of String, String)

        ' Hidden columns are skipped, so the combo offers only what the user can see; this must
        ' run after the visibility switch above.
        For Each column As DataGridViewColumn In DataGridView1.Columns
            If Not column.Visible Then Continue For
            dr = dt.NewRow()
            With dr
                .Item("Key") = column.Name
                .Item("Value") = column.HeaderText
            End With
            dt.Rows.Add(dr)
        Next

        With cmbBox
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = dt
        End With

    End Sub

    Private Sub frmFindOwner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SelectedPersonID stays 0 when the dialog closes without OK.
        _HouseID = 0
    End Sub

    Private Sub cmbBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBox.SelectedIndexChanged
        txtValue.Focus()
        txtValue.SelectAll()
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If Not (Pool.Verify.IsNotEmptyInTextBox(txtValue)) Then Exit Sub
        Try
            Dim val As String = txtValue.Text.Trim
            Dim col As String = cmbBox.SelectedValue
            ' HSize is matched numerically: Conversion.Val reads the leading number, so "12.5m"
            ' becomes "=12.5" and non-numeric text becomes "=0". Every other column gets a prefix
            ' LIKE with quotes doubled, so O'Neil becomes like N'O''Neil%'.
            Select Case col
                Case "HSize"
                    val = " AND " & col & "=" & Conversion.Val(val).ToString(Globalization.CultureInfo.InvariantCulture)
                Case Else
                    val = " AND " & col & " like N'" & val.Replace("'", "''") & "%'"
            End Select
            Select Case myT
                Case Para.TypeOfPerson.HouseCar, Para.TypeOfPerson.CompanyCar
                    DataGridView1.DataSource = DBStore.LoadAllCar(val)
                Case Else
                    DataGridView1.DataSource = DBStore.LoadAllOwner(val)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not (Pool.Verify.IsRowsSelected(DataGridView1)) Then Exit Sub
        ' Only the first selected row is used, and the grid must hold columns named ID and CarNo.
        _HouseID = DataGridView1.SelectedRows(0).Cells("ID").Value
        _Col_CarNo = DataGridView1.SelectedRows(0).Cells("CarNo").Value

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Public ReadOnly Property SelectedPersonID() As ULong
        Get
            Return _HouseID
        End Get
    End Property
    Private _HouseID As ULong

    Public ReadOnly Property SelectedCarNo() As String
        Get
            Return _Col_CarNo
        End Get
    End Property
    Private _Col_CarNo As String

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If DataGridView1.SelectedRows.Count > 0 Then
            ' Passing Nothing as the event args works because btnOK_Click never reads them.
            btnOK_Click(sender, Nothing)
        End If
    End Sub
End Class
