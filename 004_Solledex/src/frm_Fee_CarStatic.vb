' Runs a Windows Forms screen that charges a company car's fixed parking fee and its shared water
' or electricity fee. A car is loaded either from the owner search dialog or by reading its card,
' and FindInfo fills the fields and sets CarID, which every fee, undo and print action requires.
' Monthly amounts are worked out in txtMonthCount_TextChanged from the rate kept in FeeEn and
' adjusted by CheckDiscount. After a fee is stored or undone, RefreshLatestFee copies the latest
' expiry onto the person row and WriteBlueCardExpireDate pushes it to a Bluetooth card over
' SerialPort1. Shared fees are written straight to DetaiFeeCommonStaticCar, where an undo adds a
' negated row and flags the original.
Imports Solledex.DBData
Imports System.Threading
Imports System.IO.Ports
Public Class frm_Fee_CarStatic
    Implements Pool.IForm
    ''' <summary>
    ''' Filled once in the constructor with the car fee rates.
    ''' </summary>
    Private FeeRatioTbl As DataTable = Nothing
    ''' <summary>
    ''' ID of the loaded car's persons row. 0 means no car, and the fee, undo, print and month-count
    ''' handlers refuse to run while it is 0.
    ''' </summary>
    Private CarID As ULong = 0
    ''' <summary>
    ''' Department of the loaded car. It is shown in every confirmation prompt and copied onto fee
    ''' records and receipts.
    ''' </summary>
    Private CurrentDep As String = String.Empty
    ''' <summary>
    ''' Rate found by the last month-count calculation. FindInfo resets it so a new car never reuses
    ''' the previous car's rate. Locals of the same name in WriteBlueCardExpireDate and the print
    ''' handlers hide this field.
    ''' </summary>
    Dim FeeEn As Solledex.DBData.FeeRatioCar = Nothing
    ''' <summary>
    ''' Monthly price derived from FeeEn. CheckDiscount reuses it for month discounts, so the month
    ''' calculation has to run first.
    ''' </summary>
    Dim FeeEveryMonth As Decimal
    ''' <summary>
    ''' Fee-history grid docked in pnlBottom. RefreshLog reloads it for CarID.
    ''' </summary>
    Dim LogCtr As OwnerFeeDetailControl


    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' 此调用是 Windows 窗体设计器所必需的。
        FeeRatioTbl = Module1.DBStore.LoadFeeRatioCar
        ' The history control is created for car fees, not house fees.
        LogCtr = New OwnerFeeDetailControl(Para.TypeOfFeeKind.Car)
        With LogCtr
            .Dock = DockStyle.Fill
        End With

        pnlBottom.Controls.Add(LogCtr)

        Panel1.BackColor = Color.White
        ' Each child gets the panel's white background explicitly, so controls with their own
        ' colour match it too.
        For Each ctl As Control In Panel1.Controls
            ctl.BackColor = Panel1.BackColor
        Next
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        AddHandler btnFee.Click, AddressOf btnFee_Click
    End Sub
    Private Sub frm_Fee_CarStatic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ini()

    End Sub
    Private Sub ini()
        Dim TBL As DataTable = Module1.DBStore.LoadFeeRatioCar
        ' DisplayMember and ValueMember are set before DataSource, so the binding uses Note and
        ' FID from the start. cmbFee.SelectedValue is therefore an FID.
        cmbFee.DisplayMember = "Note"
        cmbFee.ValueMember = "FID"
        cmbFee.DataSource = TBL
    End Sub

    Private Sub radFee1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFee2.CheckedChanged, radFee1.CheckedChanged

        ' Only the panel of the checked option accepts input. Both radios share this handler, so
        ' it runs for the unchecked one and for the checked one.
        pnlFee1.Enabled = Me.radFee1.Checked
        pnlFee2.Enabled = Me.radFee2.Checked

        If pnlFee1.Enabled Then
            Me.txtMonthCount.Focus()
            Me.txtMonthCount.SelectAll()

        ElseIf pnlFee2.Enabled Then
            Me.txtFeeValue2.Focus()
            Me.txtFeeValue2.SelectAll()
        End If

    End Sub
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim oFrm As New frmFindOwner(Para.TypeOfPerson.CompanyCar)
            If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim PID As ULong = oFrm.SelectedPersonID
                ' LoadAllCar appends this text to its query, so the condition must start with "
                ' AND ".
                Dim FindStr As String = " AND Persons.ID=" & PID
                Me.FindInfo(FindStr)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the first matching car into the form. It looks up the car's parking place by car
    ''' number to preselect its rate, then resets the month calculation and the stored rate and
    ''' reloads the latest-fee and shared-fee views. With no match, CarID becomes 0 so fee actions
    ''' are blocked, while the previous car's text stays on screen.
    ''' </summary>
    Private Sub FindInfo(ByVal FindStr As String)
        Dim TBL As DataTable = Module1.DBStore.LoadAllCar(FindStr)
        Try

            If TBL.Rows.Count > 0 Then
                Dim oRow As DataRow = TBL.Rows(0)
                With Me
                    .txtDepartment.Text = oRow.Item("Department").ToString
                    .txtUserID.Text = oRow.Item("UserID").ToString
                    .txtUserName.Text = oRow.Item("UserName").ToString
                    .txtCardNo.Text = oRow.Item("CardNo").ToString
                    ' CDate throws on a DBNull expiry. The exception leaves this method and is
                    ' caught by the calling button handler.
                    .txtCardExpireDate.Text = CDate(oRow.Item("CardExpireDate")).ToString("d")
                    .txtCarNo.Text = oRow.Item("CarNo").ToString
                    .txtCarStyle.Text = oRow.Item("CarStyleString").ToString
                    .txtCarColor.Text = oRow.Item("CarColor").ToString
                    .txtPersonalPhone.Text = oRow.Item("PersonalPhone").ToString
                    .txtCardState.Text = Para.GetCardStatusString(oRow.Item("CardState"))
                    .chkCheckExpire.Checked = CBool(oRow.Item("CheckExpire"))

                    Dim CarPlaceEn As CarPlace = Module1.DBStore.GetOneCarPlaceEntityByCarNo(.txtCarNo.Text.Trim)
                    If Not IsNothing(CarPlaceEn) Then
                        .txtCarPlaceNo.Text = CarPlaceEn.PlaceNo
                        ' txtFee then takes the combo's text after this selection, so it shows the
                        ' Note of the chosen rate.
                        .cmbFee.SelectedValue = CarPlaceEn.FeeRatio
                        .txtFee.Text = cmbFee.Text
                    Else
                        .txtCarPlaceNo.Text = String.Empty
                        .txtFee.Text = String.Empty
                    End If

                    CurrentDep = oRow.Item("Department").ToString
                    .txtEmail.Text = oRow.Item("Email").ToString

                End With
                ' Clearing the month count raises txtMonthCount_TextChanged, which empties the
                ' should-fee, amount and expiry boxes.
                Me.txtMonthCount.Text = String.Empty

                ' CarID is set before the refresh calls because both of them query by it.
                CarID = oRow.Item("ID")
                ' Forces 缴费方式1 to recompute the rate for this car before btnFee_Click accepts it.
                FeeEn = Nothing
                Me.RefreshLatestFee()
                Me.RefreshLatestFeeCommon()

            Else
                CarID = 0
                MessageBox.Show("未找到相关信息")
            End If
        Finally
            ' The table is disposed even when filling a field throws.
            If TBL IsNot Nothing Then TBL.Dispose()
        End Try

    End Sub
    Private Sub RefreshLatestFeeCommon()
        ' Returns the ten newest shared-fee rows of the car, newest first. SQL translates Flag and
        ' feeStyle into status and type text, and the Chinese column aliases become the grid
        ' headers.
        Dim sql As String = "select top 10 fcIndate 起缴日期,fcOutdate 截至日期,fcFee 缴费总额,adddate 缴费日期,case Flag when 0 then '正常' when 1 then '已撤销' when 2 then '撤销记录' end as  状态,Operator 操作员,case feeStyle when 0 then '水费' else '电费' end as 类型 from DetaiFeeCommonStaticCar where HouseID=" & Me.CarID & " order by AddDate DESC"
        Dim tbl As DataTable = Pool.DBCommon.GetDatatable(sql)
        Me.dgv_commonlist.DataSource = tbl
    End Sub
    ''' <summary>
    ''' With no record, the summary clears and the start date can be chosen freely. Otherwise the
    ''' start date is locked to the latest expiry, so the next payment continues from it. That
    ''' expiry is also written to persons.CardExpireDate, which WriteBlueCardExpireDate reads back.
    ''' The history grid is reloaded in both cases.
    ''' </summary>
    Private Sub RefreshLatestFee()
        Dim En As DetailFeeOwner = Module1.DBStore.GetLatestStaticCarFeeDetail(CarID)
        If IsNothing(En) Then
            With Me
                .txtHouseLatestFeeAmount.Text = String.Empty
                .txtHouseLatestFeeDate.Text = String.Empty
                .txtHouseExpireDate.Text = String.Empty
                .dtpStartDate.Enabled = True
            End With

        Else
            With En
                Me.txtHouseLatestFeeAmount.Text = .Amount
                Me.txtHouseLatestFeeDate.Text = .AddDate.ToString("d")
                Me.txtHouseExpireDate.Text = .ExpireDate.ToString("d")
                ' Changing Value raises dtpStartDate_ValueChanged, which reruns the month
                ' calculation from the new start.
                Me.dtpStartDate.Value = .ExpireDate
                Me.dtpStartDate.Enabled = False
                ' The date is formatted as the current culture's short date before it goes into
                ' the SQL text.
                Dim sql As String = "update persons set CardExpireDate='" & .ExpireDate.ToString("d") & "' where id=" & CarID
                Pool.DBCommon.ExecuteNonQuery(sql)
            End With


        End If
        Me.RefreshLog()
    End Sub
    Private Sub RefreshLog()
        Try
            ' Lets pending window messages such as repaints run before the history loads.
            Application.DoEvents()

            Me.LogCtr.LoadDataByHouseID(Me.CarID)

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Sends a read command on the already opened SerialPort1 and waits 400 ms. It reads a 12-byte
    ''' reply and takes three reply bytes, located from the value in the reply's third byte, as a
    ''' hex number. It returns that number as a decimal string. On an exception it shows the message
    ''' and returns -1, converted to the string "-1".
    ''' </summary>
    Private Function getBuletoothCardno() As String
        Dim byteArray() As Byte
        Dim Length As Integer

        Try


            Dim strCmd As String = "F02100"
            Dim chksum As Integer
            Dim myCmd() As Byte

            ' ReDim n gives n + 1 bytes: one per hex pair of the command plus a spare last slot
            ' for the checksum. For example, a 6-character command makes a 4-byte array.
            ReDim myCmd(CInt((strCmd.Length / 2)))
            For i As Integer = 1 To strCmd.Length - 1 Step 2
                ' Mid is 1-based, so i = 1, 3, 5 reads the pairs, and (i - 1) / 2 maps them to
                ' indexes 0, 1, 2.
                myCmd(CInt(((i - 1) / 2))) = CByte(Val("&H" + Mid(strCmd, i, 2)))
            Next

            'chksum计算
            chksum = 0
            ' The sum covers every byte except the spare checksum slot.
            For i As Integer = 0 To myCmd.Length - 2
                chksum += CInt(myCmd(i))
            Next

            'chksum添加
            myCmd(CInt((myCmd(2) + 3))) = CByte((chksum Mod 256))

            ' The checksum sits at index myCmd(2) + 3, and myCmd(2) + 4 bytes are sent. The third
            ' command byte must therefore equal the number of hex pairs after the first three, so
            ' that the checksum lands in the spare slot and the whole frame is sent.
            SerialPort1.Write(myCmd, 0, CInt((myCmd(2) + 4)))

            ' A fixed pause gives the reader time to answer before the read.
            Thread.Sleep(400)

            ' Read can return fewer bytes than asked for, leaving the rest of the array at zero.
            ' It waits up to ReadTimeout for the first byte.
            Length = 12
            ReDim byteArray(Length - 1)

            Dim strBuilder As String = ""


            '接收buffer

            SerialPort1.Read(byteArray, 0, Length)

            For Each myByte As Byte In byteArray
                strBuilder += String.Format("{0:X2}", myByte)
            Next myByte

            If strBuilder = "" Then

                Return "0"

            End If

            ' With r as reply byte 2, bytes r - 2, r - 3 and r - 4 are joined most significant
            ' first. For example, r = 9 joins bytes 7, 6 and 5. An r below 4 gives a negative
            ' index, which throws into the Catch.
            strBuilder = String.Format("{0:X2}", byteArray((byteArray(2) - 2))) + String.Format("{0:X2}", byteArray((byteArray(2) - 3))) + String.Format("{0:X2}", byteArray((byteArray(2) - 4)))

            ' The three bytes form a six-digit hex string, which becomes a decimal string.
            Return Me.ConvertString(strBuilder, 16, 10)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return -1
        End Try

     
    End Function
    ''' <summary>
    ''' Sends the current time and reports success when the reply's status byte is zero. Each
    ''' two-digit field of yyMMddHHmmss is parsed as a hex pair, so the decimal digits "12" become
    ''' the byte &amp;H12. getBuletoothComport uses this command to find the port that answers.
    ''' </summary>
    Private Function setBuletoothTime() As Boolean
        Dim byteArray() As Byte
        Dim Length As Integer

        Try


            Dim strCmd As String = "F01006" & DateTime.Now.ToString("yyMMddHHmmss")
            Dim chksum As Integer
            Dim myCmd() As Byte

            ReDim myCmd(CInt((strCmd.Length / 2)))
            For i As Integer = 1 To strCmd.Length - 1 Step 2
                myCmd(CInt(((i - 1) / 2))) = CByte(Val("&H" + Mid(strCmd, i, 2)))
            Next

            'chksum计算
            chksum = 0
            For i As Integer = 0 To myCmd.Length - 2
                chksum += CInt(myCmd(i))
            Next

            'chksum添加
            myCmd(CInt((myCmd(2) + 3))) = CByte((chksum Mod 256))

            SerialPort1.Write(myCmd, 0, CInt((myCmd(2) + 4)))

            Thread.Sleep(300)

            ' Reads whatever arrived within 300 ms. When nothing arrived, Length is 0, ReDim gives
            ' an empty array, and the empty-string check returns False.
            Length = SerialPort1.BytesToRead
            ReDim byteArray(Length - 1)

            Dim strBuilder As String = ""


            '接收buffer

            SerialPort1.Read(byteArray, 0, Length)

            For Each myByte As Byte In byteArray
                strBuilder += String.Format("{0:X2}", myByte)
            Next myByte

            If strBuilder = "" Then
                Return False
            End If


            ' The status byte is found at index reply(2) + 2. A reply too short for that index
            ' throws into the Catch, which returns False.
            If byteArray(byteArray(2) + 2) = 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Converts through Int32, so the value must fit 32 bits and toBase must be 2, 8, 10 or 16. For
    ''' example, ("00FF", 16, 10) gives "255".
    ''' </summary>
    Public Function ConvertString(ByVal value As String, ByVal fromBase As Integer, ByVal toBase As Integer) As String
        Dim number As Integer

        number = Convert.ToInt32(value, fromBase)

        Return Convert.ToString(number, toBase)
    End Function

    ''' <summary>
    ''' Tries every serial port with the same 9600-8-N-1 settings and returns the first one that
    ''' accepts the time command, closing the port either way. Each successful probe also sets the
    ''' device's clock. If no port answers, or there are no ports, it returns "COM1". An exception
    ''' from Open is not caught here and reaches the caller's Try.
    ''' </summary>
    Private Function getBuletoothComport() As String
        Dim sPorts As String() = SerialPort.GetPortNames()
        Dim portName As String
        For Each portName In sPorts

            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If

            ' The port must be closed before PortName can change, which is why any open port is
            ' closed first.
            SerialPort1.PortName = portName
            SerialPort1.BaudRate = 9600
            SerialPort1.DataBits = 8
            SerialPort1.StopBits = StopBits.One
            SerialPort1.Parity = Parity.None
            SerialPort1.ReadTimeout = 5000
            SerialPort1.WriteTimeout = 5000

            SerialPort1.Open()

            If SerialPort1.IsOpen = False Then
                Continue For
            End If

            If setBuletoothTime() = True Then
                SerialPort1.Close()
                Return portName
            Else
                SerialPort1.Close()
            End If

        Next

        Return "COM1"


    End Function


    ''' <summary>
    ''' carCardType 1 reads the card through the Bluetooth reader; any other value reads it through
    ''' the Mifare reader. When the column is DBNull, neither reader runs, and the lookup below
    ''' searches for an empty card number. The first row of LoadSysPara is assumed to exist.
    ''' </summary>
    Private Sub btnReadCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadCard.Click
        Dim cardNo As String = String.Empty
        Dim ErrInfor As String = String.Empty

        Dim tblSet As DataTable = Module1.DBStore.LoadSysPara
        If tblSet.Rows(0).Item("carCardType") IsNot System.DBNull.Value Then
            If tblSet.Rows(0).Item("carCardType") = 1 Then
                Try

                    ' getBuletoothComport leaves the port closed, so the settings are applied
                    ' again and the port is reopened here.
                    SerialPort1.PortName = getBuletoothComport()
                    SerialPort1.BaudRate = 9600
                    SerialPort1.DataBits = 8
                    SerialPort1.StopBits = StopBits.One
                    SerialPort1.Parity = Parity.None
                    SerialPort1.ReadTimeout = 5000
                    SerialPort1.WriteTimeout = 5000
                    If SerialPort1.IsOpen Then
                        SerialPort1.Close()
                    End If

                    SerialPort1.Open()

                Catch ex As Exception
                    MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try

                If SerialPort1.IsOpen = False Then

                    MsgBox("串口未打开")
                    Return

                End If

                cardNo = Me.getBuletoothCardno()
                ' The port is closed right after reading, so the next read or write reopens it.
                SerialPort1.Close()

                ' Only the result "0" stops here; any other value goes on to the lookup.
                If cardNo = "0" Then

                    MsgBox("读取卡号失败")
                    Return

                End If

            Else
                If Pool.MifareCenter.ReadCardNo(cardNo, ErrInfor) = False Then
                    MessageBox.Show(ErrInfor)
                    Return
                End If

            End If


        End If


        Try
            ' Single quotes are doubled so the card number stays one SQL string literal.
            Dim FindStr As String = " AND Persons.CardNo='" & If(cardNo, String.Empty).Replace("'", "''") & "'"
            FindInfo(FindStr)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Writes a card number and expiry date to the card, then reads a 9-byte reply. Success means
    ''' the status byte at reply(2) + 2 is zero. Year, month and day go as binary bytes, unlike
    ''' setBuletoothTime, which sends decimal digits as hex pairs. For example, month 12 is sent as
    ''' &amp;H0C.
    ''' </summary>
    Private Function setBuletoothCardInfo(ByVal kh As Integer, ByVal enddate As DateTime) As Boolean
        Dim byteArray() As Byte
        Dim Length As Integer

        Try


            ' The card number becomes eight hex digits, zero-padded on the left. For example, 4660
            ' becomes "00001234".
            Dim skh As String = Strings.Right("00000000" & Me.ConvertString(kh.ToString(), 10, 16), 8)
            ' Reverses the byte order, so "00001234" becomes "34120000", least significant byte
            ' first.
            skh = skh.Substring(6, 2) & skh.Substring(4, 2) & skh.Substring(2, 2) & skh.Substring(0, 2)
            Dim sYear As String = Microsoft.VisualBasic.Strings.Right("00" & Hex(Integer.Parse(enddate.ToString("yy"))), 2)
            Dim sMonth As String = String.Format("{0:X2}", enddate.Month)
            Dim sDay As String = String.Format("{0:X2}", enddate.Day)
            ' The card number and the three date bytes follow the fixed command header.
            Dim strCmd As String = "F01E0801" & skh & sYear & sMonth & sDay
            Dim chksum As Integer
            Dim myCmd() As Byte

            ReDim myCmd(CInt((strCmd.Length / 2)))
            For i As Integer = 1 To strCmd.Length - 1 Step 2
                myCmd(CInt(((i - 1) / 2))) = CByte(Val("&H" + Mid(strCmd, i, 2)))
            Next

            'chksum计算
            chksum = 0
            For i As Integer = 0 To myCmd.Length - 2
                chksum += CInt(myCmd(i))
            Next

            'chksum添加
            myCmd(CInt((myCmd(2) + 3))) = CByte((chksum Mod 256))

            SerialPort1.Write(myCmd, 0, CInt((myCmd(2) + 4)))

            Thread.Sleep(400)


            Length = 9
            ReDim byteArray(Length - 1)

            Dim strBuilder As String = ""


            '接收buffer

            SerialPort1.Read(byteArray, 0, Length)

            For Each myByte As Byte In byteArray
                strBuilder += String.Format("{0:X2}", myByte)
            Next myByte

            If strBuilder = "" Then
                Return False
            End If

            If byteArray((byteArray(2) + 2)) = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Copies the latest fee record's expiry onto a Bluetooth card. It only does this when
    ''' carCardType is 1 and the car's expiry check is on, and it first asks for the card to be
    ''' placed on the writer. Without any fee record, such as after undoing the last one, it returns
    ''' without writing. The port is closed after the write, whether it succeeded or failed.
    ''' </summary>
    Private Sub WriteBlueCardExpireDate()

        Dim tblExpireDate As DataTable = Pool.DBCommon.GetDatatable("select CardExpireDate from persons where id=" & CarID)
        If tblExpireDate.Rows.Count <= 0 Then
            Return
        End If
        ' Shows the expiry that RefreshLatestFee stored on the person row. CDate throws if that
        ' value is DBNull.
        Me.dtpCardExpireDate.Value = CDate(tblExpireDate.Rows(0).Item(0))

        Dim ExpireDate As Date = Me.dtpCardExpireDate.Value

        Dim FeeEn As DetailFeeOwner = Module1.DBStore.GetLatestStaticCarFeeDetail(CarID)

        If IsNothing(FeeEn) Then Return

        ' The date written to the card comes from the fee record; it replaces the value taken from
        ' the picker.
        ExpireDate = FeeEn.ExpireDate


        Dim tblSet As DataTable = Module1.DBStore.LoadSysPara
        If tblSet.Rows(0).Item("carCardType") IsNot System.DBNull.Value Then
            If tblSet.Rows(0).Item("carCardType") = 1 And Me.chkCheckExpire.Checked Then
                If MessageBox.Show("请在发卡器上放好蓝牙卡", "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Return
                End If

                Try

                    SerialPort1.PortName = getBuletoothComport()
                    SerialPort1.BaudRate = 9600
                    SerialPort1.DataBits = 8
                    SerialPort1.StopBits = StopBits.One
                    SerialPort1.Parity = Parity.None
                    SerialPort1.ReadTimeout = 5000
                    SerialPort1.WriteTimeout = 5000
                    If SerialPort1.IsOpen Then
                        SerialPort1.Close()
                    End If

                    SerialPort1.Open()

                Catch ex As Exception
                    MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try

                If SerialPort1.IsOpen = False Then

                    MsgBox("串口未打开")
                    Return

                End If


                ' The card number must be a decimal integer. Integer.Parse throws otherwise, and
                ' the calling button's Try catches it.
                If Not setBuletoothCardInfo(Integer.Parse(txtCardNo.Text), ExpireDate) Then

                    SerialPort1.Close()
                    MsgBox("写有效期失败")

                    Return

                End If

                SerialPort1.Close()

            End If
        End If
    End Sub
    ''' <summary>
    ''' A non-empty txtHouseLatestFeeAmount shows that RefreshLatestFee found a record. The record
    ''' is fetched again and given the name and department for the receipt.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If Me.CarID <= 0 Then
            MessageBox.Show("请先选择车辆")
            Return
        End If
        If String.IsNullOrEmpty(Me.txtHouseLatestFeeAmount.Text) Then
            MessageBox.Show("无缴费记录")
            Return
        End If
        Try
            Dim FeeEn As Solledex.DBData.DetailFeeOwner = Module1.DBStore.GetLatestStaticCarFeeDetail(CarID)
            With FeeEn
                .UserName = Me.txtUserName.Text.Trim()
                .OwnerDep = Me.CurrentDep
            End With
            PrintOwnerFee.Print(FeeEn, "固定车辆物业缴费凭条")

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' 缴费方式1 pays what the month calculation left from the car's rate (FeeEn); 缴费方式2 pays the
    ''' amount typed up to the chosen date. As after an undo, the refresh copies the new expiry onto the
    ''' person row and the Bluetooth card is rewritten with it.
    ''' </summary>
    Private Sub btnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.CarID <= 0 Then
            MessageBox.Show("请先选择车辆")
            Return
        End If
        Dim En As New DetailFeeOwner
        With En
            .HouseID = CarID
            .BeginDate = Me.dtpStartDate.Value.Date
            If Me.radFee1.Checked Then
                ' An empty amount means the month calculation has not run or was rejected. FeeEn
                ' is Nothing until that calculation finds a rate for the loaded car.
                If String.IsNullOrEmpty(Me.txtFeeValue1.Text) OrElse IsNothing(FeeEn) Then
                    MessageBox.Show("请输入缴费月数")
                    Me.txtMonthCount.Focus()
                    Return
                End If
                .FeeStyle = Para.TypeOfFeeStyle.Monthly
                .FeeID = FeeEn.FeeID
                .FeeValue = FeeEn.FeeValue
                ' RawAmount keeps the month count; Amount keeps the payable sum after discount.
                .RawAmount = Me.txtMonthCount.Text
                .Amount = Me.txtFeeValue1.Text
                ' The expiry text was formatted as a short date by the month calculation, and
                ' CDate parses it back in the same culture.
                .ExpireDate = CDate(Me.txtExpireDate.Text)
                If Not String.IsNullOrEmpty(Me.txtDiscountValue.Text.Trim) Then
                    ' 个月 (index 0) is TypeOfDiscount.Months, 金额 (index 1) TypeOfDiscount.Money.
                    .DiscountType = Me.cmbDiscountUnit.SelectedIndex + 1
                    .DiscountAmount = Me.txtDiscountValue.Text
                    .Memo = "折扣" & Me.txtDiscountValue.Text.Trim & Me.cmbDiscountUnit.Text
                End If
            Else
                ' The free amount must be from 0.01 to 99999999.
                If Not Pool.Verify.IsNumericInRangeInTextBoxAndNotEmpty(Me.txtFeeValue2, 0.01, 99999999) Then Return
                ' The expiry must be at least one day after the start.
                If Me.dtpExpireDate.Value.Date <= .BeginDate Then
                    MessageBox.Show("截至日期必须晚于起缴日期")
                    Return
                End If
                .FeeStyle = Para.TypeOfFeeStyle.DirectCash
                .Amount = Me.txtFeeValue2.Text
                .ExpireDate = Me.dtpExpireDate.Value.Date
            End If
            .DepType = Para.TypeOfDepartment.Car
            .OwnerDep = CurrentDep
            .UserName = Me.txtUserName.Text.Trim
        End With
        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If

        Try
            Module1.DBStore.AddStaticCarFee(En)
            ' The refresh locks the start date to the new expiry and writes that expiry to the
            ' person row.
            Me.RefreshLatestFee()
            ' Clearing the month count clears the amount and expiry worked out from it.
            Me.txtMonthCount.Text = String.Empty
            Me.txtFeeValue2.Text = String.Empty
            ' Runs after the refresh because it reads the expiry that the refresh stored.
            WriteBlueCardExpireDate()
            If MessageBox.Show("缴费成功，打印缴费凭条吗?", "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Printing reuses the print handler, which fetches the record just added as the
                ' latest one.
                Me.btnPrint_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Undoes the latest parking fee of the car for its department. After the refresh, the start
    ''' date locks to the expiry of the record now latest, or is unlocked if none is left. The card
    ''' is then rewritten with that expiry; WriteBlueCardExpireDate skips the write when no record
    ''' remains.
    ''' </summary>
    Private Sub btnUnFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnFee.Click
        If Me.CarID <= 0 Then
            MessageBox.Show("请先选择车辆")
            Return
        End If
        If String.IsNullOrEmpty(Me.txtHouseLatestFeeAmount.Text) Then
            MessageBox.Show("无缴费记录")
            Return
        End If
        If MessageBox.Show("确定撤销最后一次缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If


        Try
            Module1.DBStore.DeleteStaticCarLatestFee(CarID, CurrentDep)
            Me.RefreshLatestFee()
            MessageBox.Show("撤销成功")

            WriteBlueCardExpireDate()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    Private Sub txtMonthCount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonthCount.TextChanged
        ' Outputs are cleared first, so every early return leaves them empty rather than stale.
        Me.txtShouldFee.Text = String.Empty
        Me.txtFeeValue1.Text = String.Empty
        Me.txtExpireDate.Text = String.Empty

        If String.IsNullOrEmpty(Me.txtMonthCount.Text) Then
            Return
        End If
        If Me.CarID <= 0 Then
            MessageBox.Show("请先选择车辆")
            Me.txtMonthCount.Text = String.Empty
            Return
        End If

      
        ' Month counts from 1 to 255 are accepted.
        If Pool.Verify.IsNumericInRangeInTextBoxAndNotEmpty(Me.txtMonthCount, 1, 255) = False Then Return

        Try

            Dim carplaceNo As String = txtCarPlaceNo.Text.Trim
            ' The rate is chosen as follows: with no parking place, 缴费方式2 is forced; with place
            ' "0", the rate comes from cmbFee; otherwise it comes from the place number.
            If String.IsNullOrEmpty(carplaceNo) Then
                MessageBox.Show("该车辆未设定停车位，请选择""缴费方式2(自由缴费)""")
                Me.txtMonthCount.Text = String.Empty
                ' Checking radFee2 runs radFee1_CheckedChanged, which moves focus to txtFeeValue2.
                radFee2.Checked = True
                Return

            ElseIf carplaceNo = "0" Then
                If String.IsNullOrEmpty(Me.cmbFee.SelectedValue) Then
                    MessageBox.Show("该车辆未设定费率，请选择""缴费方式2(自由缴费)""")

                    Return
                End If

                FeeEn = Module1.DBStore.GetFeeRatioCarByCarFid(Me.cmbFee.SelectedValue)
            Else

                FeeEn = Module1.DBStore.GetFeeRatioCarByCarPlaceNo(carplaceNo)

            End If
            If IsNothing(FeeEn) Then
                MessageBox.Show("找不到该车辆的费率。请选择""缴费方式2(自由缴费)""")
                Me.txtMonthCount.Text = String.Empty
                radFee2.Checked = True
                Return
            End If


            Dim MonthCount As Integer = CInt(Me.txtMonthCount.Text)
            Dim FeeValue As Double = 0
            With FeeEn
                ' A unit other than these three leaves FeeValue at 0, which the check below
                ' rejects.
                Select Case .CountUnit
                    Case FeeRatioCar.UnitDefine.月
                        ' 1000 for 3 months gives 333.33 a month. Buying exactly the package length
                        ' charges the package price (1000). Any other count charges per month, so
                        ' 2 months cost 666.67.
                        Me.FeeEveryMonth = .FeeValue / .CountNumber
                        If MonthCount = .CountNumber Then
                            FeeValue = .FeeValue
                        Else
                            FeeValue = FeeEveryMonth * MonthCount
                        End If
                    Case FeeRatioCar.UnitDefine.季度
                        ' Quarterly rate: 1200 for 1 quarter gives 1200 / 1 / 3 = 400 a month, and
                        ' 3 months charge 1200.
                        Me.FeeEveryMonth = .FeeValue / .CountNumber / 3
                        If MonthCount = .CountNumber * 3 Then
                            FeeValue = .FeeValue
                        Else
                            FeeValue = FeeEveryMonth * MonthCount
                        End If
                    Case FeeRatioCar.UnitDefine.年
                        ' A yearly rate of 2400 for 1 year gives 200 a month. 12 months charge
                        ' 2400, and 6 months charge 1200.
                        Me.FeeEveryMonth = .FeeValue / .CountNumber / 12
                        If MonthCount = .CountNumber * 12 Then
                            FeeValue = .FeeValue
                        Else
                            FeeValue = FeeEveryMonth * MonthCount
                        End If
                End Select
            End With

            ' txtShouldFee keeps the undiscounted price, which CheckDiscount starts from.
            Me.txtShouldFee.Text = Format(FeeValue, "0.00")
            If Not String.IsNullOrEmpty(Me.txtDiscountValue.Text.Trim) Then

                ' A non-numeric discount throws here, and the Catch shows the full exception text.
                Dim Discount As Decimal = Me.txtDiscountValue.Text
                Select Case cmbDiscountUnit.SelectedIndex
                    Case 0
                        ' A month discount prices from the monthly fee and ignores the package
                        ' price: 3 months of a 1000-per-3-months rate with 1 month off charges 333.33
                        ' × 2 = 666.67.
                        Dim newMonthCount As Integer = MonthCount - Discount
                        FeeValue = FeeEveryMonth * newMonthCount
                    Case 1
                        ' A money discount is taken off the computed price, so 1000 with 50 off
                        ' charges 950.
                        FeeValue -= Discount
                    Case Else
                        MessageBox.Show("请选择折扣类型")
                        Return
                End Select


            End If


            ' The payable amount is rounded to one decimal while txtShouldFee shows two. 666.666…
            ' displays as 666.67 and charges 666.7.
            FeeValue = Math.Round(FeeValue, 1)
            If FeeValue <= 0 Then


                MessageBox.Show("折扣不正确")
                ' Clearing the discount raises CheckDiscount, which puts the undiscounted price
                ' back into txtFeeValue1.
                Me.txtDiscountValue.Text = String.Empty
                Me.txtDiscountValue.Focus()
                Return


            End If


            Me.txtFeeValue1.Text = FeeValue
            Dim StartDate As Date = Me.dtpStartDate.Value
            ' AddMonths keeps the day of month when it can. A start on the 31st plus one month
            ' ends on the last day of a shorter month.
            Me.txtExpireDate.Text = StartDate.AddMonths(MonthCount).ToString("d")

            ' Shown as a preview only; WriteBlueCardExpireDate sets this picker again from the
            ' person row.
            dtpCardExpireDate.Value = StartDate.AddMonths(MonthCount)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub cmbDiscountUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDiscountUnit.SelectedIndexChanged
        ' Changing the unit or the value both recompute the discounted amount.
        CheckDiscount()

    End Sub

    Private Sub txtDiscountValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountValue.TextChanged
        CheckDiscount()

    End Sub
    ''' <summary>
    ''' Recomputes txtFeeValue1 from txtShouldFee after a discount change. With no price, the amount
    ''' clears. With no discount, the undiscounted price is used. Without a rate, the amount is left
    ''' unchanged. Month and money discounts follow the same formulas and the same one-decimal
    ''' rounding as the month calculation. Any other unit index keeps the undiscounted price.
    ''' </summary>
    Private Sub CheckDiscount()
        Try


            If String.IsNullOrEmpty(txtShouldFee.Text) Then
                txtFeeValue1.Text = String.Empty
                Return
            End If
            If String.IsNullOrEmpty(txtDiscountValue.Text) Then
                If Not String.IsNullOrEmpty(txtShouldFee.Text) Then
                    txtFeeValue1.Text = txtShouldFee.Text
                End If

                Return
            End If

            If IsNothing(FeeEn) Then
                Return
            End If


            Dim FeeValue As Decimal = txtShouldFee.Text
            Dim Discount As Decimal = Me.txtDiscountValue.Text

            Dim MonthCount, iDis, newMonthCount As Integer

            Select Case cmbDiscountUnit.SelectedIndex
                Case 0
                    MonthCount = txtMonthCount.Text
                    ' Converting to Integer rounds a fractional month discount to a whole number.
                    iDis = txtDiscountValue.Text
                    newMonthCount = MonthCount - iDis

                    FeeValue = FeeEveryMonth * newMonthCount
                Case 1
                    FeeValue = FeeValue - Discount
            End Select
            FeeValue = Math.Round(FeeValue, 1)
            If FeeValue <= 0 Then
                MessageBox.Show("折扣不正确")
                ' Clearing the discount raises this method again, which restores the undiscounted
                ' price.
                Me.txtDiscountValue.Text = String.Empty
                Return
            End If

            Me.txtFeeValue1.Text = FeeValue
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Without read rights, all eight buttons are disabled. Without write rights, all except the
    ''' two print buttons are disabled. Without print rights, the two print buttons are disabled.
    ''' </summary>
    Public Sub SetRight(ByVal Acc As Pool.AppAccession) Implements Pool.IForm.SetRight
        If Not Acc.Read Then
            Me.btnFee.Enabled = False
            Me.btnFind.Enabled = False
            Me.btnUnFee.Enabled = False
            Me.btnReadCard.Enabled = False
            Me.btnPrint.Enabled = False
            Me.btn_feeGongtan.Enabled = False
            Me.btn_feeGongtanUn.Enabled = False
            Me.btn_feeGongtanPrint.Enabled = False

            Return
        End If

        If Not Acc.WriteDatabase Then
            Me.btnFee.Enabled = False
            Me.btnFind.Enabled = False
            Me.btnUnFee.Enabled = False
            Me.btnReadCard.Enabled = False
            Me.btn_feeGongtan.Enabled = False
            Me.btn_feeGongtanUn.Enabled = False

        End If

        If Not Acc.Print Then
            Me.btnPrint.Enabled = False
            Me.btn_feeGongtanPrint.Enabled = False
        End If
    End Sub

    Private Sub dtpStartDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStartDate.ValueChanged

        ' Reruns the month calculation so amount and expiry follow the new start date. Setting the
        ' picker's Value in RefreshLatestFee also raises this event.
        txtMonthCount_TextChanged(sender, e)

    End Sub


    ''' <summary>
    ''' Records a shared water or electricity fee as a normal row, with flag 0 and feeStyle 0 for
    ''' water or 1 for electricity. The server time is the pay date. The confirmation comes before
    ''' the checks that the start is before the end and that the fee is not zero. The success
    ''' message appears only when exactly one row was inserted, and the grid refreshes either way.
    ''' </summary>
    Private Sub btn_feeGongtan_Click(sender As Object, e As EventArgs) Handles btn_feeGongtan.Click
        If Me.CarID <= 0 Then
            MessageBox.Show("请先选择车辆")
            Return
        End If

        If MessageBox.Show("请确认输入的数据是否正确，真的开始缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If
        If Me.edtfcIndate.Value.Date >= Me.edtfcoutdate.Value.Date Then
            MsgBox("起缴日期不能大于等于截至日期")
            Return
        End If
        If Pool.Func.strToDoubleDef(Me.edtfcFee.Text, 0) = 0 Then
            MsgBox("应交总额不能为0")
            Return
        End If
        Dim sql As String = Nothing
        If Me.rbtn_water.Checked Then
            ' The dates go into the SQL as the pickers' displayed text.
            sql = "insert into DetaiFeeCommonStaticCar(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" & _
           Me.CarID & ",'" & Me.edtfcIndate.Text & "','" & Me.edtfcoutdate.Text & "','" & Me.edtfcFee.Text.Replace("'", "''") _
            & "',getdate(),0,0,'" & If(Pool.Func.UserName, String.Empty).Replace("'", "''") & "')"
        Else
            sql = "insert into DetaiFeeCommonStaticCar(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator) values (" & _
           Me.CarID & ",'" & Me.edtfcIndate.Text & "','" & Me.edtfcoutdate.Text & "','" & Me.edtfcFee.Text.Replace("'", "''") _
            & "',getdate(),0,1,'" & If(Pool.Func.UserName, String.Empty).Replace("'", "''") & "')"
        End If
        
        If 1 = Pool.DBCommon.ExecuteNonQuery(sql) Then
            MsgBox("缴费成功")
        End If
        Me.RefreshLatestFeeCommon()
    End Sub

    ''' <summary>
    ''' Finds the newest normal row of the chosen type for the car. It then inserts a copy with the
    ''' fee negated, flag 2, the current time and the current operator. The same batch sets the
    ''' original to flag 1, which removes it from later "latest" lookups, so the next undo reaches
    ''' the payment before it.
    ''' </summary>
    Private Sub btn_feeGongtanUn_Click(sender As Object, e As EventArgs) Handles btn_feeGongtanUn.Click
        Dim sql As String = String.Empty
        If Me.rbtn_water.Checked Then
            sql = "select top 1 * from DetaiFeeCommonStaticCar where HouseID=" & Me.CarID & " and feeStyle=0 and flag=0 order by AddDate DESC"
        Else
            sql = "select top 1 * from DetaiFeeCommonStaticCar where HouseID=" & Me.CarID & " and feeStyle=1 and flag=0 order by AddDate DESC"
        End If
        Dim tbl As DataTable = Pool.DBCommon.GetDatatable(sql)
        If tbl.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Return
        End If
        If MessageBox.Show("只能撤销最后一次缴费记录，真的撤销缴费吗?" & vbCrLf & vbCrLf & CurrentDep, "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If
        sql = "insert into DetaiFeeCommonStaticCar(HouseID,fcIndate,fcOutdate,fcFee,adddate,flag,feeStyle,Operator)  " & _
        "select HouseID,fcIndate,fcOutdate,fcFee*-1,getdate(),2,feeStyle,'" & If(Pool.Func.UserName, String.Empty).Replace("'", "''") & "' from DetaiFeeCommonStaticCar where id=" & tbl.Rows(0).Item("id").ToString() & " update DetaiFeeCommonStaticCar set flag=1 where id=" & tbl.Rows(0).Item("id").ToString()
        ' Both statements travel as one batch in a single call.
        Pool.DBCommon.ExecuteScalar(sql)
        MsgBox("撤销成功")
        Me.RefreshLatestFeeCommon()
    End Sub

    ''' <summary>
    ''' Prints a receipt for the newest normal row of the chosen type, found by the same query as
    ''' the undo. The row's fcFee becomes the amount and fcOutdate the expiry, with the loaded car's
    ''' name and department added.
    ''' </summary>
    Private Sub btn_feeGongtanPrint_Click(sender As Object, e As EventArgs) Handles btn_feeGongtanPrint.Click
        Dim sql As String = String.Empty
        If Me.rbtn_water.Checked Then
            sql = "select top 1 * from DetaiFeeCommonStaticCar where HouseID=" & Me.CarID & " and feeStyle=0 and flag=0 order by AddDate DESC"
        Else
            sql = "select top 1 * from DetaiFeeCommonStaticCar where HouseID=" & Me.CarID & " and feeStyle=1 and flag=0 order by AddDate DESC"
        End If
        Dim tbl As DataTable = Pool.DBCommon.GetDatatable(sql)
        If tbl.Rows.Count <= 0 Then
            MsgBox("无缴费记录")
            Return
        End If
        Try
            Dim FeeEn As New DBData.DetailFeeOwner
            With FeeEn
                .AddDate = tbl.Rows(0).Item("AddDate").ToString
                .Amount = tbl.Rows(0).Item("fcFee").ToString

                If Me.rbtn_water.Checked Then
                    .FeeStyle = Para.TypeOfFeeStyle.GreenWater
                Else
                    .FeeStyle = Para.TypeOfFeeStyle.GreenElectricity
                End If

                .ExpireDate = tbl.Rows(0).Item("fcOutdate").ToString
                .UserName = txtUserName.Text
                .OwnerDep = CurrentDep
            End With
            PrintOwnerFee.Print(FeeEn, "车位公摊费缴费凭条")

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
End Class
