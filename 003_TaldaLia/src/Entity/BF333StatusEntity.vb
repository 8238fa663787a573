' Holds one status value for each of eight doors, all NotFound until set, and renders them as a
' single comma-separated line through ToMyString.
Namespace Entity
	Public Class BF333StatusEntity
		Inherits IEntity

		''' <summary>
		''' The members take the implicit values 0, 1 and 2, so a numeric status maps to NotFound=0,
		''' Alive=1 and NoResponse=2.
		''' </summary>
		Public Enum BF333Status
			NotFound
			Alive
			NoResponse
		End Enum

		Public Door01 As BF333Status = BF333Status.NotFound
		Public Door02 As BF333Status = BF333Status.NotFound
		Public Door03 As BF333Status = BF333Status.NotFound
		Public Door04 As BF333Status = BF333Status.NotFound
		Public Door05 As BF333Status = BF333Status.NotFound
		Public Door06 As BF333Status = BF333Status.NotFound
		Public Door07 As BF333Status = BF333Status.NotFound
		Public Door08 As BF333Status = BF333Status.NotFound

		Public Overrides ReadOnly Property ToMyString() As String
			Get
				' Enum ToString gives member names, so the output reads like
				' "Door01:Alive,Door02:NotFound,..." through Door08.
				Return "Door01:" & Door01.ToString & ",Door02:" & Door02.ToString & ",Door03:" & Door03.ToString & ",Door04:" & Door04.ToString & _
				",Door05:" & Door05.ToString & ",Door06:" & Door06.ToString & ",Door07:" & Door07.ToString & ",Door08:" & Door08.ToString
			End Get
		End Property

	End Class

End Namespace
