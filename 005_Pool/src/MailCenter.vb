' Mail through an SMTP server (System.Net.Mail). The server and account are in the EmailNotify
' record (sysPara Flag 5), an XMLFunc document that frm_Email writes. Its layout mirrors the
' SMSNotify record of frm_SMS, under the root Email:
'   Email/IsEnabled                 "1" = automatic mail notices on
'   Email/SmtpServer                host name or address of the SMTP server
'   Email/SmtpPort                  its port; empty is 25
'   Email/EnableSSL                 "1" = STARTTLS
'   Email/Account                   the login; empty = send without one
'   Email/Password                  the login's password, Encrypt.EncryptString-ed
'   Email/From                      the sender's address; empty = Account
'   Email/Trigger1/EventIDList/*    event codes that send a notice
'   Email/Trigger1/NumberList/*     the addresses the notices go to
'   Email/Trigger2/..., Email/BatchSend/...   as in the SMSNotify record
' MailCenter reads SmtpServer to From. A registration request goes the same way to the address in
' the settings file's Register/Mailbox.
Public Class MailCenter
    Private Shared Server As String = String.Empty
    Private Shared Port As Integer = 25
    Private Shared EnableSsl As Boolean = False
    Private Shared Account As String = String.Empty
    Private Shared Password As String = String.Empty
    Private Shared From As String = String.Empty

    ''' <summary>
    ''' Reloads the settings frm_Email saved.
    ''' </summary>
    Public Shared Sub UpdateSetting()
        ApplySetting(New XMLFunc(Tools.GetStringFromBytes(TryCast(DBCommon.ExecuteScalar("select top 1 Data from sysPara where Flag=5"), Byte()))))
    End Sub

    ''' <summary>
    ''' The part of UpdateSetting that reads the record.
    ''' </summary>
    Friend Shared Sub ApplySetting(ByVal Xml As XMLFunc)
        Server = Xml.GetNodeValue("Email/SmtpServer")
        If Not Integer.TryParse(Xml.GetNodeValue("Email/SmtpPort"), Port) Then Port = 25
        EnableSsl = Xml.GetNodeValue("Email/EnableSSL") = "1"
        Account = Xml.GetNodeValue("Email/Account")
        Password = Encrypt.DeEncryptString(Xml.GetNodeValue("Email/Password"))
        From = Xml.GetNodeValue("Email/From")
        If From = String.Empty Then From = Account
    End Sub

    ''' <summary>
    ''' A plain-text mail to one address; the subject is the program's title.
    ''' </summary>
    Public Shared Function Send(ByVal Address As String, ByVal Message As String, ByRef Err As String) As Boolean
        Return SendMail(Address, PubDefine.ApplicationTitle, Message, False, Err)
    End Function

    ''' <summary>
    ''' frm_SendRegApply's registration request (HTML) to the vendor's mailbox.
    ''' </summary>
    Public Shared Function ApplyForSerialNo(ByVal HtmlContent As String, ByRef Err As String) As Boolean
        Return SendMail(Func.GetNodeValue("Register/Mailbox"), "注册申请", HtmlContent, True, Err)
    End Function

    Private Shared Function SendMail(ByVal Address As String, ByVal Subject As String, ByVal Body As String, ByVal IsHtml As Boolean, ByRef Err As String) As Boolean
        Try
            If String.IsNullOrEmpty(Server) Then Throw New Exception("没有设置邮件服务器")
            If String.IsNullOrEmpty(From) Then Throw New Exception("没有设置发件人地址")
            If String.IsNullOrEmpty(Address) Then Throw New Exception("收件人地址为空")
            Using Mail As New Net.Mail.MailMessage(From, Address, Subject, Body), Client As New Net.Mail.SmtpClient(Server, Port)
                Mail.IsBodyHtml = IsHtml
                Mail.SubjectEncoding = Text.Encoding.UTF8
                Mail.BodyEncoding = Text.Encoding.UTF8
                Client.EnableSsl = EnableSsl
                Client.Timeout = 30000
                If Account <> String.Empty Then Client.Credentials = New Net.NetworkCredential(Account, Password)
                Client.Send(Mail)
            End Using
            Return True
        Catch ex As Exception
            Err = ex.Message
            If ex.InnerException IsNot Nothing Then Err &= " " & ex.GetBaseException.Message
            Return False
        End Try
    End Function
End Class
