Imports System.IO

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
    Private ReadOnly Server As StandIn

    Public Sub New()
        Port = StandIn.FreePort
        Server = New StandIn("SqlServer", Port, Port.ToString, Folder)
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
        Server.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class

<CollectionDefinition("SqlServer")>
Public Class SqlServerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class
