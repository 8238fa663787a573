Namespace Entity

    ''' <summary>
    ''' A door terminal: a row of the terminal list and the connect and disconnect pushes.
    ''' </summary>
    Public Class Terminal
        Implements iEntity

        Public TerminalID As Int32 = 0
        Public TerminalName As String = String.Empty
        Public ModelID As Int32 = 0
        Public ModelName As String = String.Empty
        Public IPAddress As String = String.Empty
        Public FWVersion As String = String.Empty
        Public Note As String = String.Empty
        Public MacAddress As String = String.Empty
        Public ChannelID As String = String.Empty
        Public SerialNo As String = String.Empty
        Public IsOnline As Boolean = False
    End Class

End Namespace
