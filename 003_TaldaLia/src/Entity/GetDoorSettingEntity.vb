' Carries one door's access configuration: time-zone indexes for each authentication mode,
' two-or-three-badge choices, lock release and exit timing, anti-passback levels and logging and
' sensor modes. The enums name the small coded values these fields hold.
Namespace Entity
	Public Class GetDoorSettingEntity
		Inherits IEntity

		Public Enum DoorSensorType
			None
			Normal
			Circoit
		End Enum
		''' <summary>
		''' Two=0 and Three=1, so the underlying number is not the badge count itself.
		''' </summary>
		Public Enum DoubleTripleType
			Two
			Three
		End Enum
		Public Enum NeedType
			NoNeed
			Needed
		End Enum
		Public Enum EnabledType
			Disabled
			Enabled
		End Enum
		''' <summary>
		''' The values are Ignored=0, Recorded=1 and IA=2.
		''' </summary>
		Public Enum RecordableType
			Ignored
			Recorded
			IA
		End Enum

		''' <summary>
		''' These fields have no initializers, so a new instance holds 0 and the first enum member:
		''' Two, NoNeed, Disabled, Ignored and None.
		''' </summary>
		Public DoorNo As Integer

		Public FirstSpecifiedCardINTimeZoneIndex As Integer

		Public MultipleBadgeAndAdminPasswordTimeZoneIndex As Integer
		Public MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple As DoubleTripleType

		Public MultipleBadgeAndPersonalPasswordTimeZoneIndex As Integer
		Public MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple As DoubleTripleType

		Public MultipleBadgeTimeZoneIndex As Integer
		Public MultipleBadgeTimeZoneIndex_DoubleTriple As DoubleTripleType

		Public CardAndAdminPasswordTimeZoneIndex As Integer
		Public AdminPasswordTimeZoneIndex As Integer
		Public CardAndPersonalPasswordTimeZoneIndex As Integer
		Public CommonPasswordTimeZoneIndex As Integer
		Public CardOnlyTimeZoneIndex As Integer
		Public CardOrCommonPasswordTimeZoneIndex As Integer

		Public LockReleaseTimeZoneIndex As Integer
		Public LockReleaseTimeZoneIndex_AfterFirstCardNeeded As NeedType
		Public ExitButtonTimeZoneIndex As Integer

		Public AntiPassBackINLevel As Integer
		Public AntiPassBackOutLevel As Integer

		Public DualInterlockingChecking As EnabledType
		Public RemoteGrantNeeded As EnabledType

		Public LockReleaseTime As Integer
		Public DoorOpenDelayTime As Integer

		Public AccessLogRecord As RecordableType

		Public DoorSensorMode As DoorSensorType
		Public TwoWayControlforTimeZonelimitation As Integer

		Public Overrides ReadOnly Property ToMyString() As String
			Get
				' Only DoorNo is printed, followed by a literal "...".
				Return "DoorNo:" & DoorNo.ToString & "..."
			End Get
		End Property

	End Class

End Namespace
