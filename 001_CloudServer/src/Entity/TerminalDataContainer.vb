Namespace Entity

    ''' <summary>
    ''' A terminal frame passed through: the client's request in BytesData, then the terminal's
    ''' reply in its place.
    ''' </summary>
    Public Class TerminalDataContainer
        Implements iEntity

        Public TerminalID As Int32 = 0
        Public TerminalCommand As Int32 = 0
        Public BytesData As Byte() = Nothing
        Public IsExecuteSuccess As Boolean = False
        Public ErrorMessage As String = String.Empty
        Public ChannelID As String = String.Empty
    End Class

End Namespace
