' Carries the mail settings for alarm notifications: location, server, sender, two recipient
' addresses, and the SMTP auth flag with its credentials. ToMyString logs only the server and the
' sender.
Namespace Entity
	Public Class GetAlarmEmailAddressEntity
		Inherits IEntity

		Public Enum AuthType
			No
			Yes
		End Enum

		Public DORTAVOLocation As String = String.Empty
		Public MailServer As String = String.Empty
		Public MailFrom As String = String.Empty
		Public AlarmEmailAddress01 As String = String.Empty
		Public AlarmEmailAddress02 As String = String.Empty
		''' <summary>
		''' There is no initializer, so this field defaults to No (0).
		''' </summary>
		Public SMTPServerRequireAuth As AuthType
		Public SMTPUserName As String = String.Empty
		Public SMTPPassword As String = String.Empty

		Public Overrides ReadOnly Property ToMyString() As String
			Get
				' The user name and password never appear in this string.
				Return "MailServer:" & MailServer & ",MailFrom:" & MailFrom & " ..."
			End Get
		End Property

	End Class
End Namespace
