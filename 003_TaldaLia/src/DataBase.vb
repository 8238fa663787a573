Imports TaldaLia.Service
Public Class Tools

    Shared ReadOnly TimeoutMiniseconds As Integer = 300000

#Disable Warning IDE0060 ' Remove unused parameter
    ''' <summary>
    ''' Hands the argument unchanged to the service event; no check for Nothing is made here.
    ''' </summary>
    Public Shared Sub RaiseIPCameraCaptured(Ea As ExecuteArgz)
#Enable Warning IDE0060 ' Remove unused parameter
        Events.RaiseIPCameraCapturedInJPEGEvent(Ea)
    End Sub
End Class
#Disable Warning IDE0040 ' Add accessibility modifiers
Friend Interface iTool
#Enable Warning IDE0040 ' Add accessibility modifiers
    Function GetAll() As ExecuteArgz
End Interface
