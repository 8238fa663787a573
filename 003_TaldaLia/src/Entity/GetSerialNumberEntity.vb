' Carries one serial number string. It starts empty, so an unfilled entity prints just "Serial
' Number:".
Namespace Entity

    Public Class GetSerialNumberEntity
        Inherits IEntity

        Public SerialNumber As String

        Public Sub New()
            Me.SerialNumber = String.Empty
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Serial Number:" + SerialNumber
            End Get
        End Property

    End Class

End Namespace
