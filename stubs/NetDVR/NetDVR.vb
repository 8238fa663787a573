' Stands in for the IP-camera SDK that 004's WelsarexEventCenter calls to take a picture at a door
' (NetDVR.Para, NetDVR.Current.CapturePicture). It asks the camera the way an IP camera's HTTP
' interface is asked: a GET of http://<IP>:<Port>/snapshot with the user name and password as an
' HTTP Basic login; the answer is the picture's file. stubs/Camera is such a camera.
Namespace Global
    Public Class NetDVR
        Public Class Para
            Public IP As String
            Public Port As Integer
            Public UserName As String
            Public Password As String
        End Class

        Public Shared ReadOnly Property Current As New NetDVR

        ''' <summary>
        ''' Buffer gets the picture (JPEG from an IP camera); False with the reason when the camera
        ''' cannot be reached or refuses.
        ''' </summary>
        Public Function CapturePicture(ByVal P As Para, ByRef Buffer As Byte(), ByRef Reason As String) As Boolean
            Try
                Using Client As New Net.WebClient
                    Client.Headers(Net.HttpRequestHeader.Authorization) = "Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(P.UserName & ":" & P.Password))
                    Buffer = Client.DownloadData(String.Format("http://{0}:{1}/snapshot", P.IP, P.Port))
                End Using
                Return True
            Catch ex As Exception
                Reason = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
