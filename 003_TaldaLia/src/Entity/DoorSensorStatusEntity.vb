' Holds a ModelType and a Define.DoorSensorStatus for each of eight doors, all starting as
' Unknown, and gives a short log line through ToMyString.
Namespace Entity
	Public Class DoorSensorStatusEntity
		Inherits IEntity

		Public ModelType As Define.ModelType = Define.ModelType.Unkown

		Public Door01 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown
		Public Door02 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown
		Public Door03 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown
		Public Door04 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown
		Public Door05 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown
		Public Door06 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown
		Public Door07 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown
		Public Door08 As Define.DoorSensorStatus = Define.DoorSensorStatus.Unknown

		Public Overrides ReadOnly Property ToMyString() As String
			Get
				' Only ModelType and Door01 are printed. Door02 through Door08 are left out, and
				' the text ends with the literal ",...".
				Return "ModelType:" & ModelType.ToString & ",Door01:" & Door01.ToString & ",..."
			End Get
		End Property

	End Class

End Namespace
