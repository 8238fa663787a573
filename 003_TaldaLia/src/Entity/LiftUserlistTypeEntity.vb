' Wraps a LiftUserType value defined in the SetLiftUserlistTypeRequest class. The only constructor
' takes that value, so every instance is created with its type already set.
Imports TaldaLia.Request.SetLiftUserlistTypeRequest

Namespace Entity

    Public Class LiftUserlistTypeEntity
        Inherits IEntity

        Public UserlistType As LiftUserType

        Public Sub New(ByVal T As LiftUserType)
            UserlistType = T
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Userlist Type:" + UserlistType.ToString
            End Get
        End Property

    End Class

End Namespace
