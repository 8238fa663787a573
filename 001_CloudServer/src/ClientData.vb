''' <summary>
''' The clients logged in now, by ChannelID.
''' </summary>
Friend Class ClientData
    ''' <summary>
    ''' Nothing until ini runs, and SyncLock on Nothing throws, so ini must be called before any
    ''' client connects or disconnects.
    ''' </summary>
    Private Shared Clients As Dictionary(Of String, Entity.ClientInfo)

    Friend Shared Sub ini()
        Clients = New Dictionary(Of String, Entity.ClientInfo)
    End Sub

    Friend Shared Sub OnConnected(ByVal En As Entity.ClientInfo)
        SyncLock Clients
            ' Assigning through the indexer replaces an entry that has the same ChannelID, where
            ' Add would throw.
            Clients(En.ChannelID) = En
        End SyncLock
    End Sub

    Friend Shared Sub OnDisconnected(ByVal ChannelID As String)
        SyncLock Clients
            Clients.Remove(ChannelID)
        End SyncLock
    End Sub
End Class
