' Wraps a list of card numbers behind a read-only property. Callers can add to or read the list it
' returns, but they cannot replace the list itself.
Namespace Entity

    Public Class GetBF50CardNoEntity
        Inherits IEntity

        Private _CardNoList As List(Of String)

        Public Sub New()
            _CardNoList = New List(Of String)
        End Sub

        Public ReadOnly Property CardNoList() As List(Of String)
            Get
                Return _CardNoList
            End Get
        End Property

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Dim S As String = "CardNo Amount:" + CardNoList.Count.ToString
                For I As Integer = 0 To _CardNoList.Count - 1
                    ' The summary lists only indexes 0 to 3. With six cards it prints the count,
                    ' four numbers, then "...".
                    If I > 3 Then
                        S = S + "..."
                        Exit For
                    End If
                    S = S + "," + _CardNoList(I).ToString
                Next
                Return S
            End Get
        End Property

    End Class

End Namespace
