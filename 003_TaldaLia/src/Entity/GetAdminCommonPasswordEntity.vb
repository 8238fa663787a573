' Carries a single password string, set to empty at creation, and its summary text shows that
' password in full.
Namespace Entity

    Public Class GetAdminCommonPasswordEntity
        Inherits IEntity

        Public Password As String

        Public Sub New()
            Me.Password = String.Empty
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Password:" + Password
            End Get
        End Property

    End Class

End Namespace
