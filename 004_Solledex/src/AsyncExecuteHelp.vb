' Relays the end of one terminal's batch, raised by AsyncExecuteControl, as a shared event.
Option Strict On
Option Explicit On
Friend Class AsyncExecuteHelp
#Region "声明事件"
    Public Shared Event OnExecuteFinished(ByVal TerminalID As Integer)
#End Region

    Public Shared Sub Raise_ExecuteFinished(ByVal Tid As Integer)
        RaiseEvent OnExecuteFinished(Tid)
    End Sub
End Class
