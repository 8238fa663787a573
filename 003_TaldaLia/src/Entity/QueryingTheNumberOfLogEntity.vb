' Holds the current log count and the maximum log capacity, both zero by default. The summary
' prints both through CStr.
Namespace Entity

    Public Class QueryingTheNumberOfLogEntity
        Inherits IEntity

        Public LogNumber As Integer
        Public MaxLogCapacity As Integer

        Public Sub New()
            LogNumber = 0
            MaxLogCapacity = 0
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Log number:" + CStr(LogNumber) + ",Max log capacity:" + CStr(MaxLogCapacity)
            End Get
        End Property

    End Class

End Namespace
