''' <summary>
''' A stand-in from stubs/ run as its own process (dotnet stubs/Name/bin/.../Name.dll), as its
''' README line says; the solution build has built it beside the tests. Its output lines are kept in
''' Output; Tell writes a line to its input.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Public ReadOnly Proc As Process
    Public ReadOnly Output As New Concurrent.ConcurrentQueue(Of String)

    ''' <summary>
    ''' Starts the stand-in and, for one that serves (Port above 0), waits until it takes connections
    ''' on Port.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal Port As Integer, ByVal ParamArray Args As String())
        Proc = Start(Name, Args, Output)
        If Port = 0 Then Return
        For i As Integer = 1 To 300
            Try
                Using Probe As New Net.Sockets.TcpClient("127.0.0.1", Port)
                End Using
                Return
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Dispose()
        Throw New TimeoutException(Name & " does not listen on " & Port)
    End Sub

    Public Sub Tell(ByVal Line As String)
        Proc.StandardInput.WriteLine(Line)
        Proc.StandardInput.Flush()
    End Sub

    ''' <summary>
    ''' Runs a command of a stand-in to its end (e.g. MifareReader's put).
    ''' </summary>
    Public Shared Sub Run(ByVal Name As String, ByVal ParamArray Args As String())
        Using P As Process = Start(Name, Args, New Concurrent.ConcurrentQueue(Of String))
            If Not P.WaitForExit(30000) OrElse P.ExitCode <> 0 Then Throw New Exception(Name & " " & String.Join(" ", Args) & " failed")
        End Using
    End Sub

    ''' <summary>
    ''' A loopback port that nothing listens on now.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        L.Start()
        FreePort = CType(L.LocalEndpoint, Net.IPEndPoint).Port
        L.Stop()
    End Function

    Private Shared Function Start(ByVal Name As String, ByVal Args As String(), ByVal Output As Concurrent.ConcurrentQueue(Of String)) As Process
        ' The tests run in tests/Enterprise.Tests/bin/<Configuration>/net48.
        Dim Dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        Dim Dll As String = IO.Path.Combine(Dir.Parent.Parent.Parent.Parent.Parent.FullName, "stubs", Name, "bin", Dir.Parent.Name, "net10.0", Name & ".dll")
        Dim Info As New ProcessStartInfo("dotnet", String.Join(" ", {Dll}.Concat(Args).Select(Function(a) """" & a & """"))) With
            {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Dim P As Process = Process.Start(Info)
        AddHandler P.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then Output.Enqueue(e.Data)
        P.BeginOutputReadLine()
        Return P
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proc.HasExited Then Proc.Kill()
        Proc.WaitForExit()
        Proc.Dispose()
    End Sub
End Class
