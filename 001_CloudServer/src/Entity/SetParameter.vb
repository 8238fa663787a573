Namespace Entity

    ''' <summary>
    ''' The body of SetParameters: a new event filter, when UpdateEventFilter.
    ''' </summary>
    Public Class SetParameter
        Implements iEntity

        Public UpdateEventFilter As Boolean = False
        Public IsEventFilterEnabled As Boolean = False
        Public LogEventFilter As New List(Of Int32)
    End Class

End Namespace
