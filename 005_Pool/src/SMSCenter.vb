' The GSM modem that sends the SMS. It sits on COM port ComPort (1-based; frm_SMS keeps it in the
' SMSNotify record as SMS/COMPort), which a serial device server carries over TCP: the settings
' file's Devices/COM<n> holds its "host:port". One connection a call. The modem takes GSM 07.05
' text-mode AT commands, each ended by CR and answered by lines ending in OK, ERROR or +CMS ERROR:
'   AT                     -> OK      (the modem answers)
'   AT+CMGF=1              -> OK      (text mode)
'   AT+CSCS="UCS2"         -> OK      (number and text go as 4 hex digits a UTF-16 unit)
'   AT+CSMP=17,167,0,8     -> OK      (data coding 8: UCS-2, so Chinese text passes)
'   AT+CMGS="<number>"     -> "> "    then the text and Ctrl-Z -> +CMGS: <reference>, OK
' A UCS-2 message holds 70 characters, so a longer text goes as several messages.
Public Class SMSCenter
    Private Const PartLength As Integer = 70
    ' The modem is one device; callers on the UI, timer and event threads take turns.
    Private Shared ReadOnly ModemLock As New Object

    Public Shared Property ComPort As Integer = 1

    ''' <summary>
    ''' Reloads the settings frm_SMS saved (sysPara Flag 6, SMSNotify).
    ''' </summary>
    Public Shared Sub UpdateSetting()
        ApplySetting(New XMLFunc(Tools.GetStringFromBytes(TryCast(DBCommon.ExecuteScalar("select top 1 Data from sysPara where Flag=6"), Byte()))))
    End Sub

    ''' <summary>
    ''' The part of UpdateSetting that reads the record; a missing port is COM1, as in frm_SMS.
    ''' </summary>
    Friend Shared Sub ApplySetting(ByVal Xml As XMLFunc)
        Dim Port As Integer
        If Not Integer.TryParse(Xml.GetNodeValue("SMS/COMPort"), Port) Then Port = 1
        ComPort = Port
    End Sub

    ''' <summary>
    ''' An empty Phone only checks that the modem answers (frm_SMS's test button).
    ''' </summary>
    Public Shared Function Send(ByVal Phone As String, ByVal Message As String, ByRef Err As String) As Boolean
        Return Send(New List(Of String) From {Phone}, Message, Err)
    End Function

    ''' <summary>
    ''' Sends to each number in turn. False with the last error when a number failed; the others
    ''' are still sent.
    ''' </summary>
    Public Shared Function Send(ByVal Phones As List(Of String), ByVal Message As String, ByRef Err As String) As Boolean
        SyncLock ModemLock
            Try
                Dim Rs As Boolean = True
                Using Link As New DeviceLink("Devices/COM" & ComPort, "短信猫(COM" & ComPort & ")")
                    For Each Cmd As String In {"AT", "AT+CMGF=1", "AT+CSCS=""UCS2""", "AT+CSMP=17,167,0,8"}
                        Command(Link, Cmd)
                    Next
                    For Each Phone As String In Phones
                        If String.IsNullOrEmpty(Phone) Then Continue For
                        Try
                            For i As Integer = 0 To Math.Max(0, Message.Length - 1) \ PartLength
                                If Command(Link, String.Format("AT+CMGS=""{0}""", ToUCS2(Phone.Trim))) <> ">" Then Throw New Exception("短信猫没有要求输入短信内容")
                                Command(Link, ToUCS2(Mid(Message, i * PartLength + 1, PartLength)), Chr(26))
                            Next
                        Catch ex As Exception
                            Err = Phone & ": " & ex.Message
                            Rs = False
                        End Try
                    Next
                End Using
                Return Rs
            Catch ex As Exception
                Err = ex.Message
                Return False
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Sends Text with its ending and returns the final reply: "OK" or the prompt ">".
    ''' </summary>
    Private Shared Function Command(ByVal Link As DeviceLink, ByVal Text As String, Optional ByVal Ending As String = vbCr) As String
        Link.Write(Text & Ending)
        Do
            Dim Line As String = Link.ReadLine("> ").Trim
            If Line = "OK" OrElse Line = ">" Then Return Line
            If Line = "ERROR" OrElse Line.StartsWith("+CMS ERROR") OrElse Line.StartsWith("+CME ERROR") Then Throw New Exception("短信猫应答 " & Line)
        Loop
    End Function

    Private Shared Function ToUCS2(ByVal S As String) As String
        Dim Sb As New Text.StringBuilder
        For Each c As Char In S
            Sb.Append(Convert.ToInt32(c).ToString("X4"))
        Next
        Return Sb.ToString
    End Function
End Class
