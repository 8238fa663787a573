' Holds a list of unsigned user IDs. Count just returns the list's count, and the summary prints
' only that number, never the IDs themselves.
Namespace Entity

    Public Class RetrievingUserIDListEntity
        Inherits IEntity

        Public Items As List(Of UInt32)

        Public Sub New()
            Items = New List(Of UInt32)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "UserID Count:" + CStr(Items.Count)
            End Get
        End Property

    End Class

End Namespace
