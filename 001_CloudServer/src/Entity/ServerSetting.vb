Namespace Entity

    ''' <summary>
    ''' The body of the login reply.
    ''' </summary>
    Public Class ServerSetting
        Implements iEntity

        Public KeepAliveInterval As Int32 = 0
    End Class

End Namespace
