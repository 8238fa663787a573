Imports CloudServer.Entity
''' <summary>
''' Handlers run synchronously on the raising thread; for connects that is the accept callback, not
''' the UI thread.
''' </summary>
Public Class Message
    Friend Shared Sub RaiseConnected(ByVal En As ClientInfo)
        RaiseEvent OnClientConnected(En)
    End Sub
    Friend Shared Sub RaiseDisConnected(ByVal ChannelID As String)
        RaiseEvent OnClientDisconnected(ChannelID)
    End Sub
    Public Shared Event OnClientConnected(ByVal En As ClientInfo)
    Public Shared Event OnClientDisconnected(ByVal ChannelID As String)
End Class
