' Holds a list of MultiBadgeUserID groups, a type defined in the SetMultiBadgeIDRequest class, so
' this result uses the same record shape as that request.
Imports TaldaLia.Request.SetMultiBadgeIDRequest

Namespace Entity

    Public Class GetMultiBadgeIDEntity
        Inherits IEntity

        Public ValueList As List(Of MultiBadgeUserID)

        Public Sub New()
            ValueList = New List(Of MultiBadgeUserID)
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Dim S As String = "Account:" + ValueList.Count.ToString
                ' An empty list prints only the count. Otherwise the first group's three IDs are
                ' printed, and any further groups shrink to ",Group02:...".
                If ValueList.Count > 0 Then
                    S += ",Group01:" + ValueList(0).UserID01.ToString + "," + ValueList(0).UserID02.ToString + "," + ValueList(0).UserID03.ToString
                    If ValueList.Count > 1 Then
                        S += ",Group02:..."
                    End If
                End If
                Return S
            End Get
        End Property

    End Class

End Namespace
