' Holds one user's record as public fields: identity, an expiry window, group membership, access
' and verify settings, and fingerprint templates. The summary identifies the user only by ID, card
' number and name.
Namespace Entity

    Public Class GetUserDataEntity
        Inherits IEntity

        Public UserID As UInt32
        Public CardNo As String
        Public UserName As String
        Public CheckExpire As Boolean
        Public ExpireFrom As Date
        Public ExpireTo As Date
        Public Status As Boolean
        Public UserType As Define.UserType
        Public Group01 As Integer
        Public Group02 As Integer
        Public Group03 As Integer
        Public Group04 As Integer
        Public BypassTimeZoneLevel As Define.BypassTimeZoneLevel
        Public PersonalPassword As String
        Public EmployeeID As String
        Public FingerSize As Integer
        Public FingerAmount As Integer
        Public FPList As List(Of Byte())
        Public TimeZoneID As Integer
        Public VerifyMode As Define.VerifyMode

        Public Sub New()
            UserID = 0
            CardNo = String.Empty
            UserName = String.Empty
            CheckExpire = False
            ' Status is a Boolean, so assigning Nothing makes it False.
            Status = Nothing
            Group01 = 0
            Group02 = 0
            Group03 = 0
            Group04 = 0
            PersonalPassword = String.Empty
            EmployeeID = String.Empty
            FingerSize = 0
            FingerAmount = 0
            ' This Nothing is replaced a few lines below, so a new instance always ends with the
            ' ten-slot list.
            FPList = Nothing
            TimeZoneID = 0
            VerifyMode = Define.VerifyMode.None

            ' The list is filled with ten Nothing entries, so FPList(0) to FPList(9) can be
            ' assigned by index without calling Add. A slot that is never assigned stays Nothing.
            FPList = New List(Of Byte())
            For I As Integer = 1 To 10
                FPList.Add(Nothing)
            Next
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "UserID:" + UserID.ToString + ",CardNo:" + CardNo + ",UserName:" + UserName
            End Get
        End Property

    End Class

End Namespace
