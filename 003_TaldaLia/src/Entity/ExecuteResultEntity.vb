' Stands for a result that carries no fields, and its summary text is always empty.
Namespace Entity

    Public Class ExecuteResultEntity
        Inherits IEntity

        Public Sub New()

        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return String.Empty
            End Get
        End Property

    End Class

End Namespace
