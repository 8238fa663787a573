''' <summary>
''' Shared, writable defaults: the keep-alive interval that Worker counts in seconds, and a flag
''' value.
''' </summary>
Public Class Settings
    Public Shared KeepAliveInterval As Int32 = 60

    Friend Shared Flag As Dfn.FlagType = Dfn.FlagType.TripleDES

End Class
