' Pairs an account with a password, both empty by default. The summary prints both in full,
' separated by a comma.
Namespace Entity

    Public Class GetWebLogonPasswordEntity
        Inherits IEntity

        Public Account, Password As String

        Public Sub New()
            Me.Account = String.Empty
            Me.Password = String.Empty
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Account:" + Account + ",Password:" + Password
            End Get
        End Property

    End Class

End Namespace
