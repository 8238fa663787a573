Namespace Entity

    Public Class AskingCurrentTimeAndDateEntity
        Inherits IEntity

        ''' <summary>
        ''' Inside this class the name DateTime refers to this field, so any use of the
        ''' System.DateTime type here must be fully qualified.
        ''' </summary>
        Public DateTime As Date

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                ' 24-hour clock. An unset Date prints as 0001-01-01 00:00:00.
                Return "Date&Time:" + DateTime.ToString("yyyy-MM-dd HH:mm:ss")
            End Get
        End Property

    End Class

End Namespace
