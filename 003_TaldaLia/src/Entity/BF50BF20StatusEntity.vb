' Holds a ModelType and one FoundType value for each of eight doors, all starting as Unkown or
' NotFound, and renders the door values as one line for logging.
Namespace Entity
	Public Class BF50BF20StatusEntity
		Inherits IEntity

		''' <summary>
		''' The implicit values are NotFound=0, Alive=1 and NoResponse=2.
		''' </summary>
		Public Enum FoundType
			NotFound
			Alive
			NoResponse
		End Enum

		''' <summary>
		''' ModelType is not included in ToMyString, so the logged line shows only the eight door
		''' values.
		''' </summary>
		Public ModelType As Define.ModelType = Define.ModelType.Unkown

		Public Door01 As FoundType = FoundType.NotFound
		Public Door02 As FoundType = FoundType.NotFound
		Public Door03 As FoundType = FoundType.NotFound
		Public Door04 As FoundType = FoundType.NotFound
		Public Door05 As FoundType = FoundType.NotFound
		Public Door06 As FoundType = FoundType.NotFound
		Public Door07 As FoundType = FoundType.NotFound
		Public Door08 As FoundType = FoundType.NotFound

		Public Overrides ReadOnly Property ToMyString() As String
			Get
				Return "Door01:" & Door01.ToString & ",Door02:" & Door02.ToString & ",Door03:" & Door03.ToString & ",Door04:" & Door04.ToString & _
				",Door05:" & Door05.ToString & ",Door06:" & Door06.ToString & ",Door07:" & Door07.ToString & ",Door08:" & Door08.ToString
			End Get
		End Property

	End Class

End Namespace
