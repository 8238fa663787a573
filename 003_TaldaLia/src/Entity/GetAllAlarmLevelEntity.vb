' Carries a list of SetAlarmLevelRequest.AlarmLevel items, created empty, and reports only their
' count through ToMyString.
Imports TaldaLia.Request
Namespace Entity
	Public Class GetAllAlarmLevelEntity
		Inherits IEntity

		Public ValueList As New List(Of SetAlarmLevelRequest.AlarmLevel)

		Public Overrides ReadOnly Property ToMyString() As String
			Get
				Return "Items count:" & ValueList.Count.ToString
			End Get
		End Property
	End Class
End Namespace
