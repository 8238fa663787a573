Namespace DBData
    ''' <summary>
    ''' A row of Visitor with the persons who came along (VisitorMinor).
    ''' </summary>
    Public Class Visitor
        ''' <summary>
        ''' One person who came with the visitor; it repeats the visitor's identity fields but has
        ''' no work unit, reason, head count or car.
        ''' </summary>
        Public Class Others
            Public UserName As String = String.Empty
            Public Sex As String = String.Empty
            Public CredentialType As Para.TypeOfCredential = Para.TypeOfCredential.None
            Public CredentialNo As String = String.Empty
            Public CardNo As String = String.Empty
            Public Address As String = String.Empty
            Public Belonging As String = String.Empty
            Public Note As String = String.Empty
            ''' <summary>
            ''' Nothing until a photo is set, unlike the string fields, which start empty.
            ''' </summary>
            Public PhotoBytes As Byte()
        End Class

        Public UserName As String = String.Empty
        Public Sex As String = String.Empty
        Public CredentialType As Para.TypeOfCredential = Para.TypeOfCredential.None
        Public CredentialNo As String = String.Empty
        Public Address As String = String.Empty
        Public CardNo As String = String.Empty
        Public WorkUnit As String = String.Empty
        Public Reason As String = String.Empty
        ''' <summary>
        ''' Set on its own; nothing here keeps it equal to OtherPersons.Count.
        ''' </summary>
        Public TotalNumber As Integer = 0
        Public CarType As Integer = 0
        Public CarNo As String = String.Empty
        Public Belonging As String = String.Empty
        Public Note As String = String.Empty
        Public OwnerID As ULong = 0
        Public PhotoBytes As Byte()
        ''' <summary>
        ''' Starts as an empty list, never Nothing, so a visitor who came alone has zero Others.
        ''' </summary>
        Public OtherPersons As New List(Of Others)
    End Class
End Namespace
