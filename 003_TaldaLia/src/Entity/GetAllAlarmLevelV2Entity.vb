' Groups five SetAlarmLevelRequestV2.AlarmGroup settings (three relays, an IP camera alert and an
' email alert), each Nothing until assigned, and logs Relay1's latched time.
Imports TaldaLia.Request
Namespace Entity
	Public Class GetAllAlarmLevelV2Entity
		Inherits IEntity

		Public Relay1 As SetAlarmLevelRequestV2.AlarmGroup = Nothing
		Public Relay2 As SetAlarmLevelRequestV2.AlarmGroup = Nothing
		Public Relay3 As SetAlarmLevelRequestV2.AlarmGroup = Nothing
		Public IPCameraAlert As SetAlarmLevelRequestV2.AlarmGroup = Nothing
		Public EmailAlert As SetAlarmLevelRequestV2.AlarmGroup = Nothing

		Public Overrides ReadOnly Property ToMyString() As String
			Get
				' Only Relay1 is tested, so when Relay1 is Nothing the result is "Null/Nothing"
				' even if other groups are set.
				If IsNothing(Relay1) = False Then
					Return "Relay1 latched time:" & Relay1.LatchedTime.ToString & ",..."
				Else
					Return "Null/Nothing"
				End If
			End Get
		End Property

	End Class
End Namespace
