Namespace Entity

    Public Class QueryThatACardNoIsAlreadyAssignedEntity
        Inherits IEntity

        Public IsAssinged As Boolean

        ''' <summary>
        ''' The flag starts False, so a result that is never filled reads as not assigned, and
        ''' ToMyString prints False.
        ''' </summary>
        Public Sub New()
            IsAssinged = False
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                ' Prints only True or False, with no label.
                Return IsAssinged.ToString
            End Get
        End Property

    End Class

End Namespace
