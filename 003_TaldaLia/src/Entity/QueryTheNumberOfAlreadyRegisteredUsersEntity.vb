' Holds three user-capacity counts, all zero until filled. The summary prints them as registered,
' capacity, available. Available is stored as given and is not worked out from the other two.
Namespace Entity

    Public Class QueryTheNumberOfAlreadyRegisteredUsersEntity
        Inherits IEntity

        Public RegisteredCount As Integer
        Public AvailableCount As Integer
        Public MaxCapacity As Integer

        Public Sub New()
            RegisteredCount = 0
            AvailableCount = 0
            MaxCapacity = 0
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Registered:" + RegisteredCount.ToString + ",MaxCapacity:" + MaxCapacity.ToString + ",Available:" + AvailableCount.ToString
            End Get
        End Property

    End Class

End Namespace
