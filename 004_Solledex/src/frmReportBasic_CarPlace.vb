' Builds a car-place report screen around a paged grid whose rows come from
' DBStore.LoadCarPlacePage. The constructor defines the grid columns and headers, then derives the
' search-field list in cmbItem from the visible columns. btnFind_Click turns the checked filter
' boxes into a WHERE fragment of " AND ..." clauses and hands it to the grid's LoadFirstPage.
' Print and export go straight to the grid, and SetRight disables them for accounts without those
' rights. The fee checkbox shows or hides three arrears columns, both at setup and whenever it
' changes.
Imports Pool


Public Class frmReportBasic_CarPlace
    Implements IForm

    ''' <summary>
    ''' Created in ini and used by every button handler, so it is Nothing only until the constructor
    ''' runs ini.
    ''' </summary>
    Private MultiCtr As MultiPageDatagridviewControl = Nothing
    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ini()
        ' Set after ini so both filter combos start on their first entry; btnFind_Click uses these
        ' indices directly as stored codes.
        cmbCarStyle.SelectedIndex = 0
        cmbIsRent.SelectedIndex = 0
    End Sub
    Private Sub frmReportBasic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    
    End Sub
    Private Sub ini()
        ' The grid receives the page loader as a delegate; it decides when to call it, with the
        ' WHERE fragment from btnFind_Click.
        MultiCtr = New MultiPageDatagridviewControl(AddressOf DBStore.LoadCarPlacePage)
        With MultiCtr
            .Dock = DockStyle.Fill
            .AutoGenerateColumns = False

            ' Each name is both the column name and its DataPropertyName, so it must match a
            ' member of the rows the loader returns; later lines look columns up by these exact
            ' names.
            Dim Props As String() = {"ID", "PlaceNo", "Department", "HSize", "OwnerName", "OwnerPhone", "HStyle", "HJFDate", "HLife", "FName", "HRentStateString" _
                                     , "CarNo", "CarStyleString", "CarColor" _
                                     , "CarUserName", "CarUserPhone", "CarUserEmail", "CardNo", "CardState", "CardExpireDate", "Note", "endDate", "feeMoneyCC", "feeMoney"}
            For Each col As String In Props
                Dim dgvc As DataGridViewColumn
                ' Only CardState gets a checkbox cell, so its bound value must suit a checkbox;
                ' every other column is plain text.
                Select Case col
                    Case "CardState"
                        dgvc = New DataGridViewColumn(New DataGridViewCheckBoxCell())
                        dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case Else
                        dgvc = New DataGridViewColumn(New DataGridViewTextBoxCell())
                End Select
                dgvc.Name = col
                dgvc.DataPropertyName = col
                dgvc.SortMode = DataGridViewColumnSortMode.Automatic
                .Columns.Add(dgvc)
            Next
            .Columns("ID").Visible = False
            .Columns("Note").Visible = False

            .Columns("PlaceNo").HeaderText = "车位号"
            .Columns("Department").HeaderText = "物业地址"
            .Columns("HSize").HeaderText = "面积"

            .Columns("OwnerName").HeaderText = "业主姓名"
            .Columns("OwnerPhone").HeaderText = "联系电话"

            .Columns("HStyle").HeaderText = "类型"
            .Columns("HJFDate").HeaderText = "交付日期"
            .Columns("HLife").HeaderText = "产权年限"
            .Columns("FName").HeaderText = "费率"
            .Columns("HRentStateString").HeaderText = "自用/出租"

            .Columns("CarNo").HeaderText = "车牌号"
            .Columns("CarStyleString").HeaderText = "车型"
            .Columns("CarColor").HeaderText = "车身颜色"

            .Columns("CarUserName").HeaderText = "车主姓名"
            .Columns("CarUserPhone").HeaderText = "车主电话"
            .Columns("CarUserEmail").HeaderText = "车主邮箱"

            .Columns("endDate").HeaderText = "最近物业缴费到期日"
            .Columns("feeMoneyCC").HeaderText = "欠费月数"
            .Columns("feeMoney").HeaderText = "欠费金额"


            .Columns("CardNo").Visible = False
            .Columns("CardState").Visible = False
            .Columns("CardExpireDate").Visible = False

            .Columns("FName").Width = 150
            .Columns("PlaceNo").Width = 60
            .Columns("Department").Width = 200
            .Columns("HSize").Width = 60
            .Columns("HStyle").Width = 60
            .Columns("HLife").Width = 60

            ' Reads the checkbox at construction, so the fee columns start in step with its
            ' designer state; chk_FeeMoney_CheckedChanged keeps them in step afterwards.
            .Columns("endDate").Visible = chk_FeeMoney.Checked
            .Columns("feeMoneyCC").Visible = chk_FeeMoney.Checked
            .Columns("feeMoney").Visible = chk_FeeMoney.Checked

        End With
        SplitContainer1.Panel1.Controls.Add(MultiCtr)

        ' Key/Value string table for cmbItem: Key is the column name that btnFind_Click puts into
        ' the query, Value is the header the user sees.
        Dim dt As New DataTable()
        Dim props2() As String = {"Key", "Value"}
        For Each prop As String In props2
            Dim dc As New DataColumn()
            dc.ColumnName = prop
            dc.DataType = GetType(String)
            dt.Columns.Add(dc)
        Next
        For Each col As DataGridViewColumn In MultiCtr.Columns
            ' Visibility is checked only here, so hidden columns never become search items,
            ' including the fee columns if they were hidden at construction and shown later.
            If Not col.Visible Then Continue For

            Dim colName As String = col.Name
            Select Case colName
                ' These visible columns are left out of the search list, so btnFind_Click never
                ' builds a filter on them.
                Case "HRentStateString", "FName", "CarStyleString", "CarColor", "CarUserName", "CarUserPhone", "CarUserEmail"
                    Continue For
            End Select

            Dim dr As DataRow = dt.NewRow()
            With dr
                .Item("Key") = col.Name
                .Item("Value") = col.HeaderText
            End With
            dt.Rows.Add(dr)
        Next

        With cmbItem
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = dt
        End With

    End Sub
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ' Stays empty when no box is checked; each checked filter appends its own " AND ..."
            ' clause.
            Dim strWhere As String = String.Empty
            If chkItem.Checked Then
                If Verify.IsNotEmptyInTextBox(txtValue) = False Then Exit Sub
                Dim txt As String = txtValue.Text.Trim()

                Dim item As String = cmbItem.SelectedValue
                Select Case item
                    Case "HSize"
                        ' Parsed with CDec and written with invariant culture, so "12.5" gives "
                        ' AND HSize=12.5"; non-numeric text makes CDec throw, which the Catch
                        ' below shows as a message.
                        txt = " AND " & item & "=" & CDec(txt).ToString(Globalization.CultureInfo.InvariantCulture)
                    Case "Department"
                        ' Matches department names containing the text through DepartmentCar;
                        ' single quotes are doubled, so O'Neil becomes O''Neil inside the literal.
                        txt = " AND CarPlace.Department IN(select Did from DepartmentCar where Department like N'%" & txt.Replace("'", "''") & "%')"

                    Case Else
                        ' Prefix match on the chosen CarPlace column, e.g. PlaceNo with "A1" gives
                        ' " AND CarPlace.PlaceNo like N'A1%'".
                        txt = " AND CarPlace." & item & " like N'" & txt.Replace("'", "''") & "%'"
                End Select
                strWhere = txt
            End If

            If chkIsRent.Checked Then
                ' The combo position is the stored value, so the second entry gives HRentState=1;
                ' the combo order must match the codes.
                strWhere &= " AND  HRentState=" & cmbIsRent.SelectedIndex.ToString()
            End If
            If chkCarStyle.Checked Then
                ' Same index-as-code rule for car style, matched through the Persons rows linked
                ' by CarPlaceNo.
                strWhere &= " AND  CarPlace.PlaceNo IN(select CarPlaceNo from Persons where Persons.CarStyle=" & cmbCarStyle.SelectedIndex.ToString() & ")"
            End If

            If chk_FeeMoney.Checked Then
                ' Keeps places whose df.endDate, or HJFDate when that is null, falls before today;
                ' style 121 cut to ten characters compares the dates as yyyy-mm-dd text. The alias
                ' df must exist in the loader's query.
                strWhere &= "AND convert(varchar(10),isnull(df.endDate,CarPlace.HJFDate),121) < convert(varchar(10),GETDATE(),121) "
            End If

            MultiCtr.LoadFirstPage(strWhere, Nothing)
        Catch ex As Exception
            ' Any failure, such as a bad number or a database error, is reported only as a message
            ' box.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        MultiCtr.Print(Me.Text)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        MultiCtr.Export()
    End Sub

    ''' <summary>
    ''' These handlers only enable the inputs; btnFind_Click reads the checkboxes themselves.
    ''' </summary>
    Private Sub chkItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItem.CheckedChanged
        cmbItem.Enabled = chkItem.Checked
        txtValue.Enabled = chkItem.Checked
    End Sub

    Private Sub chkIsRent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsRent.CheckedChanged
        cmbIsRent.Enabled = chkIsRent.Checked
    End Sub

    Private Sub chkCarStyle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCarStyle.CheckedChanged
        cmbCarStyle.Enabled = chkCarStyle.Checked
    End Sub
    ''' <summary>
    ''' Only disables buttons and never re-enables them, so a later call can remove rights but
    ''' cannot restore them.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As AppAccession) Implements IForm.SetRight
        If Not Acc.Export Then btnExport.Enabled = False
        If Not Acc.Print Then btnPrint.Enabled = False
    End Sub

    ''' <summary>
    ''' Changes only column visibility; cmbItem keeps the search list built in ini.
    ''' </summary>
    Private Sub chk_FeeMoney_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FeeMoney.CheckedChanged
        With MultiCtr
            .Columns("endDate").Visible = chk_FeeMoney.Checked
            .Columns("feeMoneyCC").Visible = chk_FeeMoney.Checked
            .Columns("feeMoney").Visible = chk_FeeMoney.Checked
        End With

    End Sub
End Class
