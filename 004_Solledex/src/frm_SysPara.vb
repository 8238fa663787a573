Imports System.Text
Imports System.Xml

''' <summary>
''' System parameters: the licence files (terminal MAC addresses, card numbers, the temporary-car
''' card's sector and password) and the lists they hold, the card types, and the names of the
''' Bluetooth entrances and exits.
''' </summary>
Public Class frm_SysPara

    Private Sub frm_SysPara_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Private Sub LoadData()
        Try
            ' The card types sit on the sysPara rows; no row or NULL reads as 0, the IC card.
            cmbPsnCardType.SelectedIndex = 0
            cmbCarCardType.SelectedIndex = 0
            Dim tbl As DataTable = DBStore.LoadSysPara
            If tbl.Rows.Count > 0 Then
                If Not IsDBNull(tbl.Rows(0)("psnCardType")) Then cmbPsnCardType.SelectedIndex = CInt(tbl.Rows(0)("psnCardType"))
                If Not IsDBNull(tbl.Rows(0)("carCardType")) Then cmbCarCardType.SelectedIndex = CInt(tbl.Rows(0)("carCardType"))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Using Dlg As New OpenFileDialog
            If Dlg.ShowDialog = DialogResult.OK Then txtFile.Text = Dlg.FileName
        End Using
    End Sub

    Private Sub btnImportMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportMac.Click
        ImportFile(Para.SysParaType.TerminalMacAddress)
    End Sub

    Private Sub btnImportCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportCard.Click
        ImportFile(Para.SysParaType.CardNo)
    End Sub

    Private Sub btnImportTempCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportTempCard.Click
        ImportFile(Para.SysParaType.TempCardInfo)
    End Sub

    ''' <summary>
    ''' A licence file holds the record as Law.ini reads it back: the lists XML, encrypted. It is
    ''' read through first, so a file that does not decrypt or lacks its nodes is refused and
    ''' nothing is stored or applied.
    ''' </summary>
    Private Sub ImportFile(ByVal T As Para.SysParaType)
        If Not Pool.Verify.IsNotEmptyInTextBox(txtFile) Then Return
        Try
            Dim sValue As String = IO.File.ReadAllText(txtFile.Text.Trim, Encoding.UTF8).Trim(Chr(0)).Trim
            Dim doc As New XmlDocument
            Dim arr() As String = Nothing
            Dim sPsw As String = String.Empty
            Dim iSector As Integer = 0
            Try
                doc.LoadXml(Crypto.Decrypt(sValue))
                If T = Para.SysParaType.TempCardInfo Then
                    iSector = CInt(doc.SelectSingleNode("lists/SectorIndexOfTempCar").InnerText)
                    sPsw = doc.SelectSingleNode("lists/PasswordOfTempCar").InnerText
                Else
                    arr = doc.SelectSingleNode("lists/Data").InnerText.Split(Chr(13))
                End If
            Catch ex As Exception
                MessageBox.Show("无法识别的授权文件")
                Return
            End Try

            DBStore.AddSysPara(New DBData.SysPara With {.Flag = T, .Data = Encoding.UTF8.GetBytes(sValue)})
            Select Case T
                Case Para.SysParaType.TempCardInfo
                    Pool.MifareCenter.SetPasswordOfTempCar(sPsw)
                    Pool.MifareCenter.SetSectorOfTempCar(iSector)
                Case Para.SysParaType.TerminalMacAddress
                    Law.AddMacAddress(arr)
                Case Para.SysParaType.CardNo
                    Law.AddCardNo(arr)
            End Select
            MessageBox.Show("导入成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnViewMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewMac.Click
        Dim f As New frm_SysPara_View(0)
        f.ShowDialog()
    End Sub

    Private Sub btnViewCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewCard.Click
        Dim f As New frm_SysPara_View(1)
        f.ShowDialog()
    End Sub

    Private Sub btnSaveCardType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveCardType.Click
        Try
            ' Index 1 is the Bluetooth card, which frm_Fee_CarStatic reads through the serial reader.
            DBStore.AddSysParaCardType(New DBData.SysParaCardType With {.psnCardType = cmbPsnCardType.SelectedIndex, .carCardType = cmbCarCardType.SelectedIndex})
            MessageBox.Show("保存成功")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' sysblue's stype: 0 the entrances, 1 the exits of the Bluetooth all-in-one readers.
    ''' </summary>
    Private Sub btnBlueIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlueIn.Click
        Dim f As New frm_OwnerCarBlue With {.Stype = "0"}
        f.ShowDialog()
    End Sub

    Private Sub btnBlueOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlueOut.Click
        Dim f As New frm_OwnerCarBlue With {.Stype = "1"}
        f.ShowDialog()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
