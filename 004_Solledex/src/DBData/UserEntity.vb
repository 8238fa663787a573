Namespace DBData
    ''' <summary>
    ''' A row of [Users], plus the house, company, car-place and terminal scope that the logon copies
    ''' from the user's role.
    ''' </summary>
    Public Class UserEntity
        Public Enum LogonUserType
            Administrator = 0
            Normal = 1
        End Enum

        Public UserName As String = String.Empty
        Public NickName As String = String.Empty
        Public Password As String = String.Empty
        Public RoleID As Integer = 0
        Public Note As String = String.Empty

        Public IsHouseEnabled As Boolean = False
        Public HouseID As ULong = 0
        Public HouseName As String = String.Empty
        Public IsCompanyEnabled As Boolean = False
        Public CompanyID As ULong = 0
        Public CompanyName As String = String.Empty
        Public IsCarPlaceEnabled As Boolean = False
        Public CarPlaceID As ULong = 0
        Public CarPlaceName As String = String.Empty
        Public IsTerminalEnabled As Boolean = False
        Public TerminalList As New List(Of Integer)

        ''' <summary>
        ''' Role IDs run from 1 (frm_Roles_Add); the admin account is saved with RoleID 0
        ''' (frm_Users_Add), and so logs on "system" on an empty user table. Any other user has
        ''' RoleID 0 only when its role was deleted (DeleteRole), which leaves it no rights.
        ''' </summary>
        Public ReadOnly Property UserType() As LogonUserType
            Get
                If RoleID = 0 AndAlso (UserName.ToLower = "admin" OrElse UserName.ToLower = "system") Then Return LogonUserType.Administrator
                Return LogonUserType.Normal
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A row of [Roles] with its module rights (RoleAccession) and its scope (RoleDepartment,
    ''' RoleTerminal).
    ''' </summary>
    Public Class RoleEntity
        Public Class RoleAccession
            Public ModuleID As Integer = 0
            Public Accession As Integer = 0
            Public Note As String = String.Empty
        End Class

        Public RoleID As Integer = 0
        Public RoleName As String = String.Empty
        Public Note As String = String.Empty
        Public AccessionList As New List(Of RoleAccession)

        Public IsHouseEnabled As Boolean = False
        Public HouseID As ULong = 0
        Public HouseName As String = String.Empty
        Public IsCompanyEnabled As Boolean = False
        Public CompanyID As ULong = 0
        Public CompanyName As String = String.Empty
        Public IsCarPlaceEnabled As Boolean = False
        Public CarPlaceID As ULong = 0
        Public CarPlaceName As String = String.Empty
        Public IsTerminalEnabled As Boolean = False
        Public TerminalList As New List(Of Integer)
    End Class
End Namespace
