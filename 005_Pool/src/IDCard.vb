' The second-generation ID-card reader. It is reached over TCP at the settings file's
' Devices/IDCardReader ("host:port"), one connection a read. The vendor's protocol is not in the
' tree, so this one is chosen: one UTF-8 line each way,
'   READ -> OK<TAB>name<TAB>sex<TAB>nation<TAB>ID number<TAB>address<TAB>photo
'        | ERR <text>          (no card on the reader, or it cannot be read)
' where sex is the card's text (男 or 女) and photo is the picture's image file in Base64, or
' empty when the card gives none.
Public Class IDCard
    Public Class IDEntity
        Public Property UserName As String
        Public Property Sex As String
        Public Property Nation As String
        Public Property IDNo As String
        Public Property Address As String
        Public Property Photo As Image
    End Class

    ''' <summary>
    ''' The card on the reader, or Nothing with the reason in Msg.
    ''' </summary>
    Public Shared Function Read(ByRef Msg As String) As IDEntity
        Try
            Using Link As New DeviceLink("Devices/IDCardReader", "身份证阅读器")
                Link.Write("READ" & vbCrLf)
                Dim Line As String = Link.ReadLine
                If Line.StartsWith("ERR") Then Throw New Exception("身份证阅读器: " & Line.Substring(3).Trim)
                Dim F As String() = Line.Split(ControlChars.Tab)
                If F.Length <> 7 OrElse F(0) <> "OK" Then Throw New Exception("身份证阅读器的应答无效")
                Return New IDEntity With {.UserName = F(1), .Sex = F(2), .Nation = F(3), .IDNo = F(4), .Address = F(5),
                                          .Photo = If(F(6) = String.Empty, Nothing, Tools.ByteArrayToImage(Convert.FromBase64String(F(6))))}
            End Using
        Catch ex As Exception
            Msg = ex.Message
            Return Nothing
        End Try
    End Function
End Class
