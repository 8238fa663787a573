' Stands in for Microsoft SQL Server, which the program reaches through System.Data.SqlClient.
' It listens on 127.0.0.1, speaks TDS (Session.vb) and runs the T-SQL it is sent on SQLite, one file per
' database in the data folder (Engine.vb).  Start: dotnet SqlServer.dll <port> <data folder>
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(args As String())
        Dim folder = Path.GetFullPath(args(1))
        Directory.CreateDirectory(folder)
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0) & ", data in " & folder)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim s As New Session(client, folder)
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module
