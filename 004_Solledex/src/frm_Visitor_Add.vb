' Registers visitors and their companions, and records a visitor's departure, with one form doing
' both jobs: IsAdd chooses the mode and must be set before the form is shown. In add mode the main
' visitor's fields, photo and chosen host, plus the companion rows held in MinorTbl and bound to
' dgvBelonging, are packed into a DBData.Visitor and handed to DBStore.AddVisitor. In leave mode,
' btnLeave opens a second instance of this form, and SetValue fills it from a row picked in
' frm_Visitor_Find. MakeVisitorOut then receives the visitor ID and every distinct card number in
' use. ID cards, card readers, cameras and image files fill the inputs, and SetRight narrows what
' the user may do.
Option Explicit On

Imports System.Data.SqlClient
Imports Pool
Imports Solledex.DBData
Imports System.Linq
Imports System.Collections.Generic

Public Class frm_Visitor_Add
    Implements Pool.IForm
    ''' <summary>
    ''' Registration mode when True, departure mode when False; read by Load, btnOK and the grid's
    ''' selection handler, so it must be set before the form is shown.
    ''' </summary>
    Public IsAdd As Boolean = True
    ''' <summary>
    ''' Companion rows bound to dgvBelonging. Created in ini, so it exists before SetValue or any
    ''' button handler can use it.
    ''' </summary>
    Private MinorTbl As DataTable = Nothing
    ''' <summary>
    ''' Host chosen through btnFindOwner. Being unsigned, zero is its only "not chosen" value, which
    ''' btnOK checks before saving.
    ''' </summary>
    Private OwnerID As ULong = 0
    Private VisitorID As ULong = 0
    ''' <summary>
    ''' ini runs before the combo defaults are set, so the grid is already bound when the form is
    ''' first built.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.ini()
        ' Index 1 is also the index the ID-card readers select, so a freshly opened form and a
        ' scanned card start on the same credential type.
        cmbCredentialType_B.SelectedIndex = 1
        cmbCredentialType_V.SelectedIndex = 1
    End Sub

    Private Sub frm_Visitor_Add_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' In departure mode every button that adds, reads or grants access is hidden, and the card
        ' number is made read-only, leaving only review and the confirm button.
        If Me.IsAdd Then
            Me.Text = "访客登记"
        Else
            Me.Text = "访客离开"
            Me.btnOK.Text = "确认离开"
            Me.btnLeave.Visible = False
            Me.btnFindOwner.Visible = False
            Me.btnAccessVisitor.Visible = False
            Me.btnAccessMinor.Visible = False
            Me.btnReadCardNO_V.Visible = False
            Me.btnReadCardNo_B.Visible = False
            Me.btnAddBelonging.Visible = False
            Me.btnDeleteBelonging.Visible = False
            Me.Photo.Visible = False
            Me.txtCardNo_V.ReadOnly = True
        End If
    End Sub
    ''' <summary>
    ''' 用于访客离开
    ''' </summary>
    Public Sub SetValue(ByVal Row As DataGridViewRow)
        Try
            ' Missing columns or cells that cannot be converted throw here, and the handler below
            ' then disables btnOK, so a half-filled departure cannot be confirmed.
            With Row
                ' VisitorID is taken first because both the photo lookup and the companion query
                ' below are keyed by it.
                Me.VisitorID = CType(.Cells("ID").Value, ULong)
                Me.txtUserName_V.Text = CType(.Cells("UserName").Value, String)
                Me.txtCredentialNo_V.Text = CType(.Cells("CredentialNo").Value, String)
                Me.cmbCredentialType_V.Text = CType(.Cells("CredentialTypeString").Value, String)
                Me.cmbSex_V.Text = CType(.Cells("Sex").Value, String)
                Me.numAmount.Value = CType(.Cells("TotalNumber").Value, Decimal)
                Me.txtReason_V.Text = CType(.Cells("Reason").Value, String)
                Me.txtWorkUnit_V.Text = CType(.Cells("WorkUnit").Value, String)
                Me.txtAddress_V.Text = CType(.Cells("Address").Value, String)
                Me.cmbCarType.Text = CType(.Cells("CarTypeString").Value, String)
                Me.txtCarNo.Text = CType(.Cells("CarNo").Value, String)
                Me.txtBelonging_V.Text = CType(.Cells("Belonging").Value, String)
                Me.txtNote_V.Text = CType(.Cells("Note").Value, String)
                Me.txtCardNo_V.Text = CType(.Cells("CardNo").Value, String)

                ' Host details are copied only when the joined host name is not DBNull; otherwise
                ' the host boxes stay empty.
                If Not (.Cells("OwnerName").Value Is DBNull.Value) Then
                    Me.txtUserName_O.Text = CType(.Cells("OwnerName").Value, String)
                    Me.txtPhone_O.Text = CType(.Cells("OwnerPersonalPhone").Value, String)
                    Me.txtOwnerdep_O.Text = CType(.Cells("OwnerDepartment").Value, String)
                End If
                ' Lets the form repaint with the filled text before the slower photo and companion
                ' queries run.
                Application.DoEvents()
                Me.picV.Image = Module1.DBStore.GetVisitorPhoto(Me.VisitorID)
                Using dtMinors As DataTable = Module1.DBStore.LoadVisitorMinorByVisitorID(Me.VisitorID)
                    For Each drFrom As DataRow In dtMinors.Rows
                        Dim drTo As DataRow = Me.MinorTbl.NewRow()
                        With drTo
                            .Item("UserName") = drFrom.Item("UserName")
                            .Item("Sex") = drFrom.Item("Sex")
                            .Item("CredentialNo") = drFrom.Item("CredentialNo")
                            .Item("Belonging") = drFrom.Item("Belonging")
                            .Item("Address") = drFrom.Item("Address")
                            .Item("CardNo") = drFrom.Item("CardNo")
                            ' The display column CredentialType receives the source's text form,
                            ' while CredentialID receives the numeric type, matching how
                            ' btnAddBelonging fills the same two columns.
                            .Item("CredentialType") = drFrom.Item("CredentialTypeString")
                            .Item("CredentialID") = drFrom.Item("CredentialType")
                            ' UniqueID is kept so the selection handler can fetch the companion's
                            ' photo later.
                            .Item("UniqueID") = drFrom.Item("UniqueID")
                        End With
                        Me.MinorTbl.Rows.Add(drTo)
                    Next
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Me.btnOK.Enabled = False
        End Try
    End Sub
    Private Sub ini()
        Me.MinorTbl = New DataTable

        ' Every column is a string except Photo, whose default is DBNull; btnOK relies on that
        ' DBNull to tell rows without a photo apart.
        For Each col As String In New String() {"UniqueID", "CredentialType", "CredentialNo", "UserName", "Sex", "Address", "CardNo", "Belonging", "CredentialID", "Photo"}
            Dim dc As New DataColumn
            With dc
                .ColumnName = col
                Select Case col
                    Case "Photo"
                        .DataType = GetType(Byte())
                        .DefaultValue = DBNull.Value
                    Case Else
                        .DataType = GetType(String)
                End Select
            End With
            Me.MinorTbl.Columns.Add(dc)
        Next
        ' Binding makes the grid show MinorTbl, so rows added to or cleared from the table appear
        ' in the grid, and btnOK reads companions back through the grid rows.
        Me.dgvBelonging.DataSource = Me.MinorTbl
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Me.IsAdd = False Then
            Try
                ' Departure path: the remark joins name and credential number, and the card list
                ' collects the main card plus each companion's card, skipping duplicates so the
                ' same card is passed only once.
                Dim remark As String = "姓名:" & Me.txtUserName_V.Text & ",证件号码:" & Me.txtCredentialNo_V.Text
                Dim lst As New List(Of String)
                If Not String.IsNullOrEmpty(Me.txtCardNo_V.Text) Then lst.Add(Me.txtCardNo_V.Text)
                For Each r As DataGridViewRow In Me.dgvBelonging.Rows
                    Dim cardNoTemp As String = CType(r.Cells("CardNo").Value, String)
                    If Not lst.Contains(cardNoTemp) Then
                        lst.Add(cardNoTemp)
                    End If
                Next
                ' The form closes only after MakeVisitorOut returns; if it throws, the message is
                ' shown and the form stays open.
                Module1.DBStore.MakeVisitorOut(Me.VisitorID, remark, lst)
                MessageBox.Show("操作成功")
                Me.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' Registration needs at least one of credential number or name for the main visitor;
            ' both empty stops here before any other check.
            If String.IsNullOrEmpty(Me.txtCredentialNo_V.Text) AndAlso String.IsNullOrEmpty(Me.txtUserName_V.Text) Then
                MessageBox.Show("请至少输入主访客人的证件号码或姓名")
                Me.txtCredentialNo_V.Focus()
                Return
            End If

            Try
                ' As OwnerID is unsigned, this only catches 0, its value until a host is found.
                If Me.OwnerID <= 0 Then
                    MessageBox.Show("请选择被访人员")
                    Me.btnFindOwner.Focus()
                    Return
                End If

                Dim v As New DBData.Visitor
                With v
                    .CredentialNo = Me.txtCredentialNo_V.Text.Trim
                    ' The last combo entry always maps to Others. Any other index is cast straight
                    ' to the enum, so the combo order must match the enum order; for example index
                    ' 1 becomes enum value 1.
                    If Me.cmbCredentialType_V.SelectedIndex = Me.cmbCredentialType_V.Items.Count - 1 Then
                        .CredentialType = Para.TypeOfCredential.Others
                    Else
                        .CredentialType = CType(Me.cmbCredentialType_V.SelectedIndex, Para.TypeOfCredential)
                    End If
                    .UserName = Me.txtUserName_V.Text.Trim
                    .Sex = Me.cmbSex_V.Text
                    ' Converting the Decimal to Int32 rounds any fraction, so 2.6 becomes 3.
                    .TotalNumber = CType(Me.numAmount.Value, Int32)
                    .Reason = Me.txtReason_V.Text
                    .WorkUnit = Me.txtWorkUnit_V.Text
                    .Address = Me.txtAddress_V.Text
                    ' The car type is stored as the combo index, so the combo order fixes the
                    ' stored value.
                    .CarType = Me.cmbCarType.SelectedIndex
                    .CarNo = Me.txtCarNo.Text
                    .CardNo = Me.txtCardNo_V.Text.Trim
                    .Belonging = Me.txtBelonging_V.Text
                    .Note = Me.txtNote_V.Text

                    ' Without an image, PhotoBytes is left at whatever the Visitor type defaults
                    ' to.
                    If Not IsNothing(Me.picV.Image) Then
                        v.PhotoBytes = Tools.ImageToBytesArray(Me.picV.Image)
                    End If
                    If Me.dgvBelonging.RowCount > 0 Then
                        ' Each grid row becomes one Others entry; CredentialID holds the numeric
                        ' type that btnAddBelonging or SetValue put there, not the display text.
                        For Each dgvR As DataGridViewRow In Me.dgvBelonging.Rows
                            Dim other As New DBData.Visitor.Others
                            With other
                                .UserName = CType(dgvR.Cells("UserName").Value, String)
                                .Sex = CType(dgvR.Cells("Sex").Value, String)
                                .CredentialType = CType(dgvR.Cells("CredentialID").Value, Para.TypeOfCredential)
                                .CredentialNo = CType(dgvR.Cells("CredentialNo").Value, String)
                                .CardNo = CType(dgvR.Cells("CardNo").Value, String)
                                .Address = CType(dgvR.Cells("Address").Value, String)
                                .Belonging = CType(dgvR.Cells("Belonging").Value, String)
                                ' Rows added without a picture still hold the column's DBNull
                                ' default, which is skipped here.
                                If Not (dgvR.Cells("Photo").Value Is DBNull.Value) Then
                                    .PhotoBytes = CType(dgvR.Cells("Photo").Value, Byte())
                                End If
                            End With
                            v.OtherPersons.Add(other)
                        Next
                    End If

                    .OwnerID = Me.OwnerID
                End With
                Module1.DBStore.AddVisitor(v)

                ' Any answer other than Yes closes the form; Yes clears it for the next visitor,
                ' host included.
                If MessageBox.Show("添加成功" & vbCrLf & vbCrLf & "是否继续添加?", "成功", MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.Yes Then
                    Me.Close()
                Else
                    Me.ClearAll()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub
    Private Sub ClearAll()
        ' Forces registration mode and clears OwnerID, so the next save needs a fresh host choice.
        Me.IsAdd = True
        Me.OwnerID = 0
        Me.txtCredentialNo_V.Text = String.Empty
        Me.txtUserName_V.Text = String.Empty
        Me.numAmount.Value = 1
        Me.txtReason_V.Text = String.Empty
        Me.txtWorkUnit_V.Text = String.Empty
        Me.txtAddress_V.Text = String.Empty
        Me.cmbCarType.SelectedIndex = 0
        Me.txtCarNo.Text = String.Empty
        Me.txtCardNo_V.Text = String.Empty
        Me.txtBelonging_V.Text = String.Empty
        Me.txtNote_V.Text = String.Empty
        Me.picV.Image = Nothing
        Me.txtUserName_O.Text = String.Empty
        Me.txtOwnerdep_O.Text = String.Empty
        Me.txtPhone_O.Text = String.Empty
        ' Clearing the table also empties the bound grid.
        Me.MinorTbl.Rows.Clear()
        Me.txtCredentialNo_B.Text = String.Empty
        Me.txtUserName_B.Text = String.Empty
        Me.txtCardNo_B.Text = String.Empty
        Me.txtBelonging_B.Text = String.Empty
        Me.txtAddress_B.Text = String.Empty
        Me.picB.Image = Nothing
    End Sub
    Private Sub btnAddBelonging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBelonging.Click
        ' Same rule as for the main visitor: a companion needs a credential number or a name.
        If String.IsNullOrEmpty(Me.txtCredentialNo_B.Text) AndAlso String.IsNullOrEmpty(Me.txtUserName_B.Text) Then
            MessageBox.Show("请至少输入随行人员的证件号码或姓名")
            Me.txtCredentialNo_B.Focus()
            Return
        End If

        Try
            Dim dr As DataRow = Me.MinorTbl.NewRow
            With dr
                .Item("UserName") = Me.txtUserName_B.Text.Trim
                .Item("Sex") = Me.cmbSex_B.Text
                .Item("CardNo") = Me.txtCardNo_B.Text
                ' The combo text goes to the display column; the numeric ID stored below is what
                ' btnOK later casts to the credential enum.
                .Item("CredentialType") = Me.cmbCredentialType_B.Text

                ' The last entry is stored as the fixed value 9 rather than its index; any other
                ' entry stores its index.
                If Me.cmbCredentialType_B.SelectedIndex = Me.cmbCredentialType_B.Items.Count - 1 Then
                    .Item("CredentialID") = 9
                Else
                    .Item("CredentialID") = Me.cmbCredentialType_B.SelectedIndex
                End If
                .Item("CredentialNo") = Me.txtCredentialNo_B.Text
                .Item("Address") = Me.txtAddress_B.Text
                .Item("Belonging") = Me.txtBelonging_B.Text
                If Not IsNothing(Me.picB.Image) Then .Item("Photo") = Pool.Tools.ImageToBytesArray(Me.picB.Image)
            End With
            ' After the row is added the companion inputs are cleared and focus returns to the
            ' credential number, ready for the next companion.
            Me.MinorTbl.Rows.Add(dr)
            Me.txtUserName_B.Text = String.Empty
            Me.txtCredentialNo_B.Text = String.Empty
            Me.picB.Image = Nothing
            Me.txtCardNo_B.Text = String.Empty
            Me.txtBelonging_B.Text = String.Empty
            Me.txtAddress_B.Text = String.Empty
            Me.txtCredentialNo_B.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnDeleteBelonging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteBelonging.Click
        ' Only the first selected row is removed, even if several are selected.
        If Not Verify.IsRowsSelected(Me.dgvBelonging) Then Exit Sub
        Try
            Me.dgvBelonging.Rows.Remove(Me.dgvBelonging.SelectedRows(0))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnFindOwner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindOwner.Click
        ' The finder is limited to persons of type Company.
        Dim frmO As New frmFindOwner(Para.TypeOfPerson.Company)
        If frmO.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim selectedID As ULong = frmO.SelectedPersonID
            ' The chosen ID is appended to the query's filter text; as it is a ULong it can only
            ' contribute digits.
            Dim dt As DataTable = Module1.DBStore.LoadAllOwner(" AND Persons.ID=" & selectedID)
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    With dt.Rows(0)
                        Me.txtUserName_O.Text = CType(.Item("UserName"), String)
                        Me.txtPhone_O.Text = CType(.Item("PersonalPhone"), String)
                        Me.txtOwnerdep_O.Text = CType(.Item("Department"), String)
                    End With
                    ' OwnerID changes only when the lookup returns a row, so a failed lookup keeps
                    ' any earlier host.
                    Me.OwnerID = selectedID
                End If
            End If
        End If
    End Sub

    Private Sub btnAccessVisitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccessVisitor.Click
        ' Granting access needs a card number; IsCardNoInLaw must also accept it, or the handler
        ' quits.
        If String.IsNullOrEmpty(Me.txtCardNo_V.Text) Then
            MessageBox.Show("请先输入卡号")
            Me.txtCardNo_V.Focus()
            Exit Sub
        End If
        Try
            Dim cardno As String = Me.txtCardNo_V.Text.Trim
            If Not Law.IsCardNoInLaw(cardno, True) Then Exit Sub
            ' Builds a temporary owner record for the card, with a free user ID taken from the
            ' store and the department fixed to the temporary-visitor-card label, and hands it to
            ' the access-setting dialog.
            Dim o As New DBData.Owner
            With o
                .UserID = Module1.DBStore.GetVisitorOneAvailableUserID(cardno)
                .CardNo = cardno
                .DepType = Para.TypeOfPerson.House
                .Department = "访客临时卡"
            End With

            Dim frm As New frmSetAccession(o)
            frm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnAccessVisitor_Click, but using the companion's card number box.
    ''' </summary>
    Private Sub btnAccessMinor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccessMinor.Click
        If String.IsNullOrEmpty(Me.txtCardNo_B.Text) Then
            MessageBox.Show("请先输入卡号")
            Me.txtCardNo_B.Focus()
            Exit Sub
        End If
        Try
            Dim cardno As String = Me.txtCardNo_B.Text.Trim
            If Not Law.IsCardNoInLaw(cardno, True) Then Exit Sub
            Dim o As New DBData.Owner
            With o
                .UserID = Module1.DBStore.GetVisitorOneAvailableUserID(cardno)
                .CardNo = cardno
                .DepType = Para.TypeOfPerson.House
                .Department = "访客临时卡"
            End With

            Dim frm As New frmSetAccession(o)
            frm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The camera image replaces the current photo only when the dialog returns OK with an image;
    ''' on any error the photo is cleared.
    ''' </summary>
    Private Sub btn_FromCameraV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FromCameraV.Click
        Try
            Dim gci As New GrabCameraImage
            If gci.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not IsNothing(gci.Image) Then
                    Me.picV.Image = gci.Image
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.picV.Image = Nothing
        End Try
    End Sub

    Private Sub btn_SelectPictureV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectPictureV.Click
        Try
            Dim bib As New BrowseImageBox
            If bib.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The file is read into memory, so it is not kept open while the image is in use.
                Me.picV.Image = Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(bib.FileName)))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.picV.Image = Nothing
        End Try
    End Sub

    Private Sub btn_RemovePictureV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemovePictureV.Click
        ' Clearing the photo here means btnOK saves no photo for the main visitor.
        If Not IsNothing(Me.picV.Image) Then Me.picV.Image = Nothing
    End Sub

    ''' <summary>
    ''' Companion photo from the camera, with the same rules as the main visitor's camera button.
    ''' </summary>
    Private Sub btnCameraB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCameraB.Click
        Try
            Dim gci As New GrabCameraImage
            If gci.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not IsNothing(gci.Image) Then
                    Me.picB.Image = gci.Image
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.picB.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Companion photo from a file, loaded from memory the same way as the main visitor's photo.
    ''' </summary>
    Private Sub btnFromFileB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFromFileB.Click
        Try
            Dim bib As New BrowseImageBox
            If bib.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.picB.Image = Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(bib.FileName)))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.picB.Image = Nothing
        End Try
    End Sub

    Private Sub btnRemoveB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveB.Click
        If Not IsNothing(Me.picB.Image) Then Me.picB.Image = Nothing
    End Sub

    ''' <summary>
    ''' Only in departure mode does selecting a companion copy its details and stored photo into the
    ''' companion inputs; in registration mode the inputs stay free for typing the next companion.
    ''' </summary>
    Private Sub dgvBelonging_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBelonging.SelectionChanged
        If Me.IsAdd Then Exit Sub
        If Me.dgvBelonging.SelectedRows.Count <= 0 Then Exit Sub
        Try
            With Me.dgvBelonging.SelectedRows(0)
                Me.txtCardNo_B.Text = CType(.Cells("CardNo").Value, String)
                Me.txtUserName_B.Text = CType(.Cells("UserName").Value, String)
                Me.cmbSex_B.Text = CType(.Cells("Sex").Value, String)
                Me.txtCredentialNo_B.Text = CType(.Cells("CredentialNo").Value, String)
                Me.cmbCredentialType_B.Text = CType(.Cells("CredentialType").Value, String)
                Me.txtBelonging_B.Text = CType(.Cells("Belonging").Value, String)
                Me.txtAddress_B.Text = CType(.Cells("Address").Value, String)
                ' The photo is fetched from the store by the row's UniqueID, which only rows
                ' loaded by SetValue carry.
                Me.picB.Image = Module1.DBStore.GetVisitorMinorPhoto(CType(.Cells("UniqueID").Value, String))
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        ' Without read rights the whole form is disabled; with read but no write rights, saving
        ' and both access-granting buttons are disabled.
        If Not Acc.Read Then
            Me.Enabled = False
        Else
            If Not Acc.WriteDatabase Then
                Me.btnOK.Enabled = False
                Me.btnAccessMinor.Enabled = False
                Me.btnAccessVisitor.Enabled = False
            End If
        End If
    End Sub

    Private Sub btnReadIDCardV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadIDCardV.Click
        Try
            Dim id As IDCard.IDEntity = Nothing
            Dim msg As String = String.Empty

            ' On failure Read returns Nothing and leaves the reason in msg, which is shown as is.
            id = Pool.IDCard.Read(msg)
            If IsNothing(id) Then
                MessageBox.Show(msg)
                Exit Sub
            End If
            With id
                Me.txtUserName_V.Text = .UserName
                Me.cmbSex_V.Text = .Sex
                ' A scanned card always sets credential index 1, the same index the constructor
                ' selects.
                Me.cmbCredentialType_V.SelectedIndex = 1
                Me.txtCredentialNo_V.Text = .IDNo
                Me.txtAddress_V.Text = .Address
                Me.picV.Image = .Photo
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same as btnReadIDCardV_Click, but fills the companion inputs.
    ''' </summary>
    Private Sub btnReadIDCardB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadIDCardB.Click
        Try
            Dim id As IDCard.IDEntity = Nothing
            Dim msg As String = String.Empty

            id = Pool.IDCard.Read(msg)
            If IsNothing(id) Then
                MessageBox.Show(msg)
                Exit Sub
            End If
            With id
                Me.txtUserName_B.Text = .UserName
                Me.cmbSex_B.Text = .Sex
                Me.cmbCredentialType_B.SelectedIndex = 1
                Me.txtCredentialNo_B.Text = .IDNo
                Me.txtAddress_B.Text = .Address
                Me.picB.Image = .Photo
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnReadCardNO_V_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadCardNO_V.Click
        Dim temp As String = String.Empty
        Dim err As String = String.Empty
        ' ReadCardNo reports success through its return value, putting the number in temp or the
        ' reason in err.
        If Not Pool.MifareCenter.ReadCardNo(temp, err) Then
            MessageBox.Show(err)
        Else
            Me.txtCardNo_V.Text = temp
        End If
    End Sub

    ''' <summary>
    ''' Same as btnReadCardNO_V_Click, but fills the companion's card box.
    ''' </summary>
    Private Sub btnReadCardNo_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadCardNo_B.Click
        Dim temp As String = String.Empty
        Dim err As String = String.Empty
        If Not Pool.MifareCenter.ReadCardNo(temp, err) Then
            MessageBox.Show(err)
        Else
            Me.txtCardNo_B.Text = temp
        End If
    End Sub

    Private Sub btnLeave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeave.Click
        Try
            ' The finder is used through its default instance, so SelectedRow is read from the
            ' same instance that was just shown.
            If frm_Visitor_Find.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim f As New frm_Visitor_Add()
            ' IsAdd is set before ShowDialog because the Load handler, which runs during
            ' ShowDialog, reads it to switch the layout.
            f.IsAdd = False
            f.SetValue(frm_Visitor_Find.SelectedRow)
            f.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
