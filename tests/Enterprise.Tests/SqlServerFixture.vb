Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Tests of the program's own wiring run in this collection: Pool's EventCenter reads the database
''' on every real-time log, so the listener's tests need it running too.
''' Starts the SQL Server stand-in (stubs/SqlServer, built with the solution) on a free 127.0.0.1 port with a
''' fresh data folder, creates the program's database there the way frm_DatabaseConnection does (CREATE DATABASE
''' on master, then Pool.DBFactory.CreateDatabase on the same command), writes the settings file's Connection/*
''' nodes that point the program at it (a SQL login), and stops it afterwards. Tests that share it join the
''' "SqlServer" collection.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    Public Const Database As String = "Solledex"
    Public ReadOnly Port As Integer
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "sqlserver-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Server As Process

    Public Sub New()
        Dim Root = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(Root, "Enterprise.sln"))
            Root = Path.GetDirectoryName(Root.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim Dll = Directory.GetFiles(Path.Combine(Root, "stubs", "SqlServer", "bin"), "SqlServer.dll", SearchOption.AllDirectories).
            OrderByDescending(Function(f) File.GetLastWriteTime(f)).First()
        Dim Free As New TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Port = CType(Free.LocalEndpoint, IPEndPoint).Port
        Free.Stop()
        Server = Process.Start(New ProcessStartInfo("dotnet", """" & Dll & """ " & Port & " """ & Folder & """") With {.UseShellExecute = False})
        Dim Started As Boolean = False
        For i = 1 To 300
            Try
                Using c As New TcpClient("127.0.0.1", Port)
                End Using
                Started = True
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        If Not Started Then Throw New TimeoutException("the SQL Server stand-in did not start")
        Using Conn As New SqlClient.SqlConnection(ConnectionString()), Cmd As SqlClient.SqlCommand = Conn.CreateCommand
            Conn.Open()
            Cmd.CommandText = "CREATE DATABASE [" & Database & "]"
            Cmd.ExecuteNonQuery()
            Pool.DBFactory.CreateDatabase(Database, Cmd)
        End Using
        PointProgramAt("127.0.0.1," & Port)
    End Sub

    ''' <summary>The Connection/* nodes as frm_DatabaseConnection writes them.</summary>
    Public Shared Sub PointProgramAt(ByVal ServerName As String)
        Pool.Func.WriteConfig(New Dictionary(Of String, String) From {
            {"DBType", "3"}, {"ServerName", ServerName}, {"DatabaseName", Database}, {"IsNT", "0"},
            {"Account", "sa"}, {"Password", Pool.Encrypt.EncryptString("sa")}}, "Connection")
    End Sub

    ''' <summary>A SQL login connection string in the program's own form.</summary>
    Public Function ConnectionString(Optional ByVal Database As String = "master") As String
        Return "Data Source=127.0.0.1," & Port & ";Initial Catalog=" & Database & ";User ID=sa;Password=""sa"";Persist Security Info=True"
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub
End Class

<CollectionDefinition("SqlServer")>
Public Class SqlServerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class
