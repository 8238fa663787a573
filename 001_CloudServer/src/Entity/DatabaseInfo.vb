Namespace Entity

    ''' <summary>
    ''' The body of the GetDatabaseInfo reply.
    ''' </summary>
    Public Class DatabaseInfo
        Implements iEntity

        Public ConnectionString As String = String.Empty
        Public DbType As String = String.Empty
    End Class

End Namespace
