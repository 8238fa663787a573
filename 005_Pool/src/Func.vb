Imports System.Data.SqlClient

''' <summary>
''' The settings file, the operation log (SystemLog table) and small helpers. A Module, because
''' 004 calls its members unqualified where it imports Pool.
''' </summary>
Public Module Func
    ''' <summary>
    ''' The settings file beside the executable. Every path is below its root element, so
    ''' "Option/dtgl" is /Config/Option/dtgl. The application base is the executable's folder
    ''' (Application.StartupPath) when the program runs, and the tests' folder under a test host.
    ''' </summary>
    Private ReadOnly ConfigFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config.xml")
    Friend Const ConfigRoot As String = "Config"
    ' Settings are read from timer and worker threads, so each call loads and saves under this lock.
    Private ReadOnly ConfigLock As New Object
    Private _ClientIP As String = Nothing

    ''' <summary>
    ''' The logged-on operator, set by frm_Logon; Nothing before logon.
    ''' </summary>
    Public Property UserName As String

    Private Function LoadConfig() As XMLFunc
        If Not IO.File.Exists(ConfigFile) Then Return New XMLFunc(String.Empty)
        Return New XMLFunc(IO.File.ReadAllText(ConfigFile))
    End Function

    ''' <summary>
    ''' A missing node or file reads as "".
    ''' </summary>
    Public Function GetNodeValue(ByVal Path As String) As String
        SyncLock ConfigLock
            Return LoadConfig().GetNodeValue(Path)
        End SyncLock
    End Function

    Public Function GetNodeChildrenValues(ByVal Path As String) As List(Of String)
        SyncLock ConfigLock
            Return LoadConfig().GetNodeChildrenValues(Path)
        End SyncLock
    End Function

    ''' <summary>
    ''' Each write is saved at once, so a later failure leaves the earlier writes in the file.
    ''' </summary>
    Public Sub WriteConfig(ByVal Path As String, ByVal Value As String)
        SyncLock ConfigLock
            Dim Xml As XMLFunc = LoadConfig()
            Xml.WriteConfig(Path, Value)
            Xml.Doc.Save(ConfigFile)
        End SyncLock
    End Sub

    Public Sub WriteConfig(ByVal Values As Dictionary(Of String, String), ByVal ParentPath As String)
        SyncLock ConfigLock
            Dim Xml As XMLFunc = LoadConfig()
            Xml.WriteConfig(Values, ParentPath)
            Xml.Doc.Save(ConfigFile)
        End SyncLock
    End Sub

    Public Sub WriteConfigChildrenValue(ByVal Values As Dictionary(Of String, String), ByVal Path As String)
        SyncLock ConfigLock
            Dim Xml As XMLFunc = LoadConfig()
            Xml.WriteConfigChildrenValue(Values, Path)
            Xml.Doc.Save(ConfigFile)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Adds a row to SystemLog with the operator, this machine's IPv4 address and the time. It is
    ''' called from Catch blocks and worker threads, also while the database is down, so it never
    ''' throws: a log that cannot be written is dropped.
    ''' </summary>
    Public Sub WriteLog(ByVal Operation As String, ByVal Detail As String)
        Try
            If _ClientIP Is Nothing Then _ClientIP = GetClientIP()
            Using Conn As SqlConnection = DBFactory.CreateConnection, Cmd As New SqlCommand("insert into [SystemLog]([UserName],[ClientIP],[LogDate],[Operation],[Detail]) values(@UserName,@ClientIP,@LogDate,@Operation,@Detail)", Conn)
                Cmd.Parameters.AddWithValue("@UserName", If(UserName, String.Empty))
                Cmd.Parameters.AddWithValue("@ClientIP", _ClientIP)
                Cmd.Parameters.AddWithValue("@LogDate", Now)
                Cmd.Parameters.AddWithValue("@Operation", If(Operation, String.Empty))
                Cmd.Parameters.AddWithValue("@Detail", If(Detail, String.Empty))
                Conn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Function GetClientIP() As String
        Try
            For Each Ip As Net.IPAddress In Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
                If Ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then Return Ip.ToString
            Next
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

    Public Function strToDoubleDef(ByVal S As String, ByVal DefaultValue As Double) As Double
        Dim Rs As Double
        If Double.TryParse(S, Rs) Then Return Rs
        Return DefaultValue
    End Function

    ''' <summary>
    ''' The house tree path of a department (Persons.Department holds its Did), or "" when there is
    ''' none.
    ''' </summary>
    Public Function GetDepartmentHouseName(ByVal Did As Integer) As String
        Using Conn As SqlConnection = DBFactory.CreateConnection, Cmd As New SqlCommand("select Department from DepartmentHouse where Did=@Did", Conn)
            Cmd.Parameters.AddWithValue("@Did", Did.ToString)
            Conn.Open()
            Dim Rs As Object = Cmd.ExecuteScalar
            If Rs Is Nothing OrElse Rs Is DBNull.Value Then Return String.Empty
            Return Rs.ToString
        End Using
    End Function
End Module
