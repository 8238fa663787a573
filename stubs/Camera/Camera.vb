Imports System.IO
Imports System.Net

' Stands in for the cameras: the desk camera behind Pool.GrabCameraImage (the settings file's
' Devices/Camera is its URL) and the IP cameras that the NetDVR stand-in asks for a picture. A GET
' of any path on 127.0.0.1:<port> answers with the newest picture (.jpg, .png or .bmp) put in its
' folder; with <user>:<password> given, only to a request with that HTTP Basic login.
'   Camera <port> <folder> [<user>:<password>]
Module Camera
    Sub Main(ByVal Args As String())
        Dim Folder As String = Args(1)
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Args(0)))
        If Args.Length > 2 Then Listener.AuthenticationSchemes = AuthenticationSchemes.Basic
        Listener.Start()
        Console.WriteLine("Camera on http://127.0.0.1:{0}/, pictures from {1}", Args(0), Folder)
        Do
            Dim Context As HttpListenerContext = Listener.GetContext
            Try
                Using Response As HttpListenerResponse = Context.Response
                    Dim Login As HttpListenerBasicIdentity = TryCast(Context.User?.Identity, HttpListenerBasicIdentity)
                    Dim Picture As FileInfo = New DirectoryInfo(Folder).GetFiles.Where(Function(f) {".jpg", ".png", ".bmp"}.Contains(f.Extension.ToLowerInvariant)).OrderByDescending(Function(f) f.LastWriteTimeUtc).FirstOrDefault
                    If Args.Length > 2 AndAlso (Login Is Nothing OrElse Login.Name & ":" & Login.Password <> Args(2)) Then
                        Response.StatusCode = 401
                    ElseIf Picture Is Nothing Then
                        Response.StatusCode = 404
                    Else
                        Dim B As Byte() = File.ReadAllBytes(Picture.FullName)
                        Response.ContentType = If(Picture.Extension.ToLowerInvariant = ".jpg", "image/jpeg", "image/" & Picture.Extension.Substring(1).ToLowerInvariant)
                        Response.OutputStream.Write(B, 0, B.Length)
                        Console.WriteLine("{0} {1}: {2}", Context.Request.HttpMethod, Context.Request.Url.AbsolutePath, Picture.Name)
                    End If
                End Using
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Loop
    End Sub
End Module
