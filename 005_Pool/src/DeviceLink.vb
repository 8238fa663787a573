''' <summary>
''' A TCP connection to a device: the card reader, the SMS modem (through a serial device server,
''' which carries a COM port over TCP) or the ID-card reader. The device's address "host:port" is in
''' a node of the settings file. Text goes both ways as UTF-8, and lines end in CR, LF or both.
''' Mono's SerialPort cannot open a pseudo-terminal on a kernel that answers its line-signal call
''' with ENOTTY, so a serial device is reached the way a serial device server offers it: a socket.
''' </summary>
Friend Class DeviceLink
    Implements IDisposable

    ' Milliseconds for the connection and for each reply.
    Private Const Timeout As Integer = 10000
    Private ReadOnly Client As New Net.Sockets.TcpClient
    Private ReadOnly Stream As Net.Sockets.NetworkStream
    Private ReadOnly Reader As IO.BufferedStream

    ''' <summary>
    ''' Name is the device's name in error texts.
    ''' </summary>
    Public Sub New(ByVal Node As String, ByVal Name As String)
        Dim Address As String = Func.GetNodeValue(Node).Trim
        Dim i As Integer = Address.LastIndexOf(":"c)
        Dim Port As Integer
        If i <= 0 OrElse Not Integer.TryParse(Address.Substring(i + 1), Port) Then Throw New Exception(String.Format("{0}的地址(设置文件 {1})不是 主机:端口", Name, Node))
        Client.SendTimeout = Timeout
        Client.ReceiveTimeout = Timeout
        Try
            If Not Client.ConnectAsync(Address.Substring(0, i), Port).Wait(Timeout) Then Throw New TimeoutException
        Catch ex As Exception
            Client.Close()
            Throw New Exception(String.Format("{0}连接失败({1}): {2}", Name, Address, ex.GetBaseException.Message))
        End Try
        Stream = Client.GetStream
        Reader = New IO.BufferedStream(Stream)
    End Sub

    Public Sub Write(ByVal Text As String)
        Dim B As Byte() = System.Text.Encoding.UTF8.GetBytes(Text)
        Stream.Write(B, 0, B.Length)
    End Sub

    ''' <summary>
    ''' The next line that is not empty, without its line end. A Prompt that the device sends
    ''' without a line end (the modem's "> ") is returned as a line of its own.
    ''' </summary>
    Public Function ReadLine(Optional ByVal Prompt As String = Nothing) As String
        Dim Buf As New List(Of Byte)
        Do
            Dim b As Integer = Reader.ReadByte
            If b < 0 Then Throw New IO.IOException("设备断开了连接")
            If b = 10 OrElse b = 13 Then
                If Buf.Count > 0 Then Exit Do
            Else
                Buf.Add(CByte(b))
                If Prompt IsNot Nothing AndAlso Buf.Count = Prompt.Length AndAlso System.Text.Encoding.UTF8.GetString(Buf.ToArray) = Prompt Then Exit Do
            End If
        Loop
        Return System.Text.Encoding.UTF8.GetString(Buf.ToArray)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Client.Close()
    End Sub
End Class
