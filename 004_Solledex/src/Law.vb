Imports System.Text
Imports System.Xml


''' <summary>
''' Holds the license state loaded from sysPara: allowed terminal MAC addresses, imported card
''' numbers and the trial period. ini fills it once, and shared members query or extend it
''' afterwards.
''' </summary>
Friend Class Law

#Region " ==================== 导入法律数据 - "

    ''' <summary>
    ''' Upper-cased MAC addresses without duplicates; after ini the same list object is also the one
    ''' in TaldaLia.Settings.
    ''' </summary>
    Private Shared MacList As New List(Of String)
    ''' <summary>
    ''' Trimmed card numbers without duplicates, the set IsCardNoInLaw checks against.
    ''' </summary>
    Private Shared CardNoList As New List(Of String)

    ''' <summary>
    ''' Reads every sysPara row in Flag order, decrypts its payload into XML and dispatches on the
    ''' flag. If still in trial afterwards, it either starts a fresh trial on an empty table or
    ''' checks expiry by date and by elapsed minutes. Any exception shows the full text and ends the
    ''' process.
    ''' </summary>
    Public Shared Sub ini()

        Try
            Dim sqlc As String = "select * from sysPara order by Flag ASC"
            Using obj As DataTable = Pool.DBCommon.GetDatatable(sqlc)

                Dim vData As Byte()
                Dim sValue As String
                Dim iPort As Integer
                Dim sPsw As String, doc As XmlDocument

                Dim e As Para.SysParaType
                Dim dRow As DataRow

                For Each dRow In obj.Rows
                    e = CType(dRow("Flag"), Para.SysParaType)

                    Select Case e
                        ' Disk-serial rows are skipped; their payload is never decrypted or
                        ' parsed.
                        Case Para.SysParaType.DiskSerialNoForThisApplySoftware_Teacher, Para.SysParaType.DiskSerialNoForThisApplySoftware_Student

                        Case Else
                            ' The payload is UTF-8 text padded with NUL characters, which are
                            ' stripped so the Base64 decryption sees only the encoded text.
                            vData = CType(dRow("Data"), Byte())
                            sValue = Encoding.UTF8.GetString(vData)
                            sValue = sValue.Trim(Chr(0))

                            sValue = Crypto.Decrypt(sValue)
                            doc = New XmlDocument
                            doc.LoadXml(sValue)

                            Select Case e
                                Case Para.SysParaType.TempCardInfo
                                    iPort = CType(doc.SelectSingleNode("lists/SectorIndexOfTempCar").InnerText, Integer)
                                    sPsw = doc.SelectSingleNode("lists/PasswordOfTempCar").InnerText
                                    Pool.MifareCenter.SetPasswordOfTempCar(sPsw)
                                    Pool.MifareCenter.SetSectorOfTempCar(iPort)
                                Case Para.SysParaType.TerminalMacAddress
                                    sValue = doc.SelectSingleNode("lists/Data").InnerText
                                    ' Entries are split on carriage returns. Trim also drops the
                                    ' line feed of a CR LF pair, so "aa-bb" CR LF "cc-dd" yields
                                    ' AA-BB and CC-DD.
                                    Dim arr() As String = sValue.Split(Chr(13))
                                    For Each s As String In arr
                                        s = s.Trim.ToUpper
                                        If String.IsNullOrEmpty(s) Then
                                            Continue For
                                        End If
                                        If MacList.Contains(s) = False Then
                                            MacList.Add(s)
                                        End If
                                    Next

                                Case Para.SysParaType.TrialInfo
                                    TrialExpireDay = CDate(doc.SelectSingleNode("lists/ExpireDate").InnerText)
                                    TimeUsed = CLng(doc.SelectSingleNode("lists/TimeElapsed").InnerText)
                                Case Para.SysParaType.RegInfo
                                    sValue = doc.SelectSingleNode("lists/ApplyCode").InnerText
                                    ' Registration counts only when its apply code equals this
                                    ' machine's disk serial. A match ends trial mode and raises
                                    ' OnReleaseTrial.
                                    If sValue = Para.GetDiskSerialNo() Then
                                        Call Law.ReleaseTrial()
                                    End If

                                Case Para.SysParaType.CardNo
                                    sValue = doc.SelectSingleNode("lists/Data").InnerText
                                    Dim arr() As String = sValue.Split(Chr(13))
                                    For Each s As String In arr
                                        s = s.Trim
                                        If String.IsNullOrEmpty(s) Then
                                            Continue For
                                        End If
                                        If CardNoList.Contains(s) = False Then
                                            CardNoList.Add(s)
                                        End If
                                    Next

                            End Select

                    End Select

                Next
            End Using

            ' Assigns the list itself rather than a copy, so AddMacAddress later grows the same
            ' list MacList refers to.
            TaldaLia.Settings.MacAddressList = Law.MacList

            If IsTrial Then
                ' A zero expiry date means no TrialInfo row was read. Only a completely empty
                ' sysPara is treated as a first run: the expiry is set TrialDays ahead and zero
                ' minutes are persisted. Otherwise the data is reported as inconsistent and the
                ' process ends.
                If TrialExpireDay = #12:00:00 AM# Then
                    Dim iCount As Integer = CInt(Pool.DBCommon.ExecuteScalar("select count(*) from sysPara"))
                    Dim iITCount As Integer = 0
                    If iCount = 0 AndAlso iITCount = 0 Then

                        Dim dNow As Date = Now
                        TrialExpireDay = dNow.AddDays(TrialDays)

                        TrialCheckControl.WriteAll(0)

                    Else
                        MessageBox.Show("系统数据错误!")
                        End
                    End If
                Else
                    ' Either limit ends the trial: the calendar expiry is reached, or the
                    ' accumulated minutes reach TrialTime.
                    If Now >= TrialExpireDay Then
                        MessageBox.Show("试用期已到,谢谢使用!")
                        IsTrialEnd = True
                    Else
                        If TimeUsed >= Law.TrialTime Then
                            MessageBox.Show("试用期已到,谢谢使用!")
                            IsTrialEnd = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
            End
        End Try

    End Sub
#End Region

#Region " -试用期方案- "
    Public Shared ReadOnly TrialDays As Integer = 3
    Private Shared IsTrial As Boolean = True
    Private Shared IsTrialEnd As Boolean = False

    ''' <summary>
    ''' Measured in minutes, the unit TrialCheckControl counts in: 1440 per day times 3 days gives
    ''' 4320.
    ''' </summary>
    Private Shared ReadOnly TrialTime As Integer = 1440 * TrialDays

    Private Shared TrialExpireDay As Date = #12:00:00 AM#
    Private Shared TimeUsed As Long = 0

    Public Shared Event OnReleaseTrial()

    ''' <summary>
    ''' Applies the same normalization as loading (trim, skip empty, no duplicates) to card numbers
    ''' added at runtime.
    ''' </summary>
    Public Shared Sub AddCardNo(ByVal Arr As String())
        For Each s As String In Arr
            s = s.Trim
            If String.IsNullOrEmpty(s) Then
                Continue For
            End If
            If CardNoList.Contains(s) = False Then
                CardNoList.Add(s)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes into TaldaLia.Settings.MacAddressList, upper-cased and deduplicated; after ini this
    ''' is the same list as MacList.
    ''' </summary>
    Public Shared Sub AddMacAddress(ByVal Arr As String())
        For Each s As String In Arr
            s = s.Trim.ToUpper
            If String.IsNullOrEmpty(s) Then
                Continue For
            End If
            If TaldaLia.Settings.MacAddressList.Contains(s) = False Then
                TaldaLia.Settings.MacAddressList.Add(s)
            End If
        Next
    End Sub


    Public Shared Sub ReleaseTrial()
        IsTrial = False
        RaiseEvent OnReleaseTrial()
    End Sub
    Public Shared ReadOnly Property IsInTrial() As Boolean
        Get
            Return IsTrial
        End Get
    End Property

    Public Shared ReadOnly Property IsInTrialEnd() As Boolean
        Get
            Return IsTrialEnd
        End Get
    End Property

    Public Shared ReadOnly Property TrialMaxTime() As Integer
        Get
            Return TrialTime
        End Get
    End Property

    Public Shared ReadOnly Property TrialMaxDate() As Date
        Get
            Return TrialExpireDay
        End Get
    End Property

    ''' <summary>
    ''' Day difference between now and the stored expiry, clamped to zero once the expiry has
    ''' passed.
    ''' </summary>
    Public Shared ReadOnly Property GetAvailableTrialDays() As Integer
        Get
            Dim dCount As Integer = CInt(DateDiff(DateInterval.Day, Now, Law.TrialMaxDate))

            If dCount < 0 Then
                dCount = 0
            End If

            Return dCount
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing card number counts as present. Otherwise the match is exact and
    ''' case-sensitive, since stored numbers are trimmed but not upper-cased.
    ''' </summary>
    Public Shared Function IsCardNoInLaw(ByVal CardNO As String) As Boolean

        If String.IsNullOrEmpty(CardNO) Then
            Return True
        End If

        Return CardNoList.Contains(CardNO)

    End Function

    ''' <summary>
    ''' Same rule, but it shows a message naming the card when the card is missing.
    ''' </summary>
    Public Shared Function IsCardNoInLaw(ByVal CardNO As String, ByVal PopMsg As Boolean) As Boolean

        If String.IsNullOrEmpty(CardNO) Then
            Return True
        End If

        If CardNoList.Contains(CardNO) = False Then

            MessageBox.Show("卡号未导入系统！卡号:" & CardNO, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Returns a copy, so callers can change the result without touching the stored list.
    ''' </summary>
    Public Shared ReadOnly Property GetMACList() As List(Of String)
        Get
            Dim tResult As New List(Of String)
            For i As Integer = 0 To Law.MacList.Count - 1
                tResult.Add(MacList(i))
            Next
            Return tResult
        End Get
    End Property

    ''' <summary>
    ''' Also returns a copy, leaving CardNoList changeable only through AddCardNo and ini.
    ''' </summary>
    Public Shared ReadOnly Property GetCardNoList() As List(Of String)
        Get
            Dim tResult As New List(Of String)
            For i As Integer = 0 To Law.CardNoList.Count - 1
                tResult.Add(CardNoList(i))
            Next
            Return tResult
        End Get
    End Property

End Class
