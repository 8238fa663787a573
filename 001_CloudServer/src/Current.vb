Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Linq
Imports System.Windows.Forms
Imports CloudServer.Entity
Imports CloudServer.Dfn
Imports CloudServer.Func
Imports CloudServer.GetBuffer
Module Module1
 ''' <summary>
 ''' Set only by Current.Initialize and read by DoAccepted for the database login checks, so
 ''' Initialize must run before any client is accepted.
 ''' </summary>
 Public DBFunction As iFunction = Nothing
End Module
 Public Class Current
  Private Shared ListenSocket As Socket
  Private Shared _IPAddress As String = String.Empty
  Private Shared _ListenPort As Integer = 2001
  Private Shared listenThread As Thread
  ''' <summary>
  ''' Keyed by ChannelID; this dictionary is also the lock object for itself and AccountCollection.
  ''' </summary>
  Private Shared channelCollection As New Dictionary(Of String, Worker)
  ''' <summary>
  ''' Minimum byte count of the first packet; DoAccepted drops anything shorter without replying.
  ''' </summary>
  Friend Shared ReadOnly StaticLength As Integer = 10
  ' Changed under the lock of channelCollection, as the two change together.
  Private Shared AccountCollection As New Dictionary(Of String, String)
  ''' <summary>
  ''' An account named here counts as logged in, so DoAccepted refuses it and IsAccountLogin reports
  ''' it.
  ''' </summary>
  Public Shared ServerAccount As String = String.Empty
  ''' <summary>
  ''' Stores the database functions used by login and initialises ClientData; call it before Open.
  ''' </summary>
  Public Shared Sub Initialize(ByVal Fun As iFunction)
   DBFunction = Fun
   ClientData.ini()
  End Sub
#Region "Sub Open"
  Public Shared Sub Open()
   BeginListen()
  End Sub
  Public Shared Sub Open(ByVal IP As String)
   _IPAddress = IP
   BeginListen()
  End Sub
  Public Shared Sub Open(ByVal Port As UInt16)
   _ListenPort = Port
   BeginListen()
  End Sub
  Public Shared Sub Open(ByVal IP As String, ByVal Port As UInt16)
   _IPAddress = IP
   _ListenPort = Port
   BeginListen()
  End Sub
#End Region
  ''' <summary>
  ''' Stops any earlier listen thread and waits for it to end. The new one runs in the background so
  ''' it does not keep the process alive.
  ''' </summary>
  Private Shared Sub BeginListen()
   If listenThread Is Nothing = False Then
    listenThread.Abort()
    listenThread.Join()
    listenThread = Nothing
   End If
   'start listening....
   listenThread = New Thread(AddressOf BeginTo)
   listenThread.IsBackground = True
   listenThread.Start()
  End Sub
  ''' <summary>
  ''' Returns at once while a bound listen socket exists, so an Open with a new IP or port only
  ''' takes effect after Close has cleared ListenSocket.
  ''' </summary>
  Private Shared Sub BeginTo(ByVal ob As Object)
   Try
    If ListenSocket Is Nothing = False Then
     If ListenSocket.IsBound = True Then
      Exit Sub
     End If
    End If
    Dim localEndPoint As IPEndPoint = Nothing
    ' With no IP set, the first IPv4 address of the local host is used, or loopback if none is
    ' found. It is stored in _IPAddress, so later Opens reuse it.
    If String.IsNullOrEmpty(_IPAddress) = True Then
     Dim ipHost As IPHostEntry = Dns.GetHostEntry("")
     For Each item As IPAddress In ipHost.AddressList
      If item.AddressFamily = Sockets.AddressFamily.InterNetwork Then
       localEndPoint = New IPEndPoint(item, _ListenPort)
       _IPAddress = item.ToString
       Exit For
      End If
     Next
     If String.IsNullOrEmpty(_IPAddress) = True Then
      localEndPoint = New IPEndPoint(IPAddress.Parse("127.0.0.1"), _ListenPort)
      _IPAddress = "127.0.0.1"
     End If
    Else
     localEndPoint = New IPEndPoint(IPAddress.Parse(_IPAddress), _ListenPort)
    End If
    ListenSocket = New Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
    'Listen Socket
    ListenSocket.Bind(localEndPoint)
    ListenSocket.Listen(1000)
    ListenSocket.BeginAccept(AddressOf OnSocketAccepted, ListenSocket)
   Catch ex As Exception
    ' A failure is only shown in a message box; nothing retries the listen.
    MessageBox.Show(ex.Message, "Current.BeginListen", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Exit Sub
   End Try
  End Sub
  Private Shared Sub OnSocketAccepted(ByVal ia As IAsyncResult)
   Try
    Dim sck As Socket = ia.AsyncState
    Dim sckAccept As Socket = sck.EndAccept(ia)
    ' The next accept is armed before this socket is handled, because DoAccepted can block for up
    ' to five seconds on its first receive.
    sck.BeginAccept(AddressOf OnSocketAccepted, ListenSocket)
    DoAccepted(sckAccept)
   Catch ex As Exception
    Try
     ' Re-arms the listener after a failure; if ListenSocket was closed or cleared this throws
     ' too, the error is ignored, and accepting stops.
     ListenSocket.BeginAccept(AddressOf OnSocketAccepted, ListenSocket)
    Catch ex1 As Exception
    End Try
   End Try
  End Sub
  ''' <summary>
  ''' The first packet must be a whole login frame read in a single Receive; anything else closes
  ''' the socket without a reply.
  ''' </summary>
  Private Shared Sub DoAccepted(ByVal sck As Socket)
   Dim channelid As String = String.Empty
   Try
    Dim cmd As CommandType
    Dim Buf() As Byte
    Dim Recv As Integer
    Dim Doc As Xml.XmlDocument
    Dim _Client As ClientInfo
    Dim _Setting As ServerSetting
    Dim _StateObject As StateObject
    Dim clientWorker As Worker
    Buf = New Byte(10000) {}
    sck.ReceiveTimeout = 5000
    Recv = sck.Receive(Buf)
    If Recv < StaticLength Then
     sck.Close()
     sck = Nothing
     Exit Sub
    End If
    'the first package must be login cmd
    ReDim Preserve Buf(Recv - 1)
    ' Buf was trimmed to the received length above, so Buf.Length - 1 is the last byte received.
    If Buf(0) <> ACK OrElse Buf(1) <> STX OrElse Buf(Buf.Length - 1) <> ETX Then
     sck.Close()
     sck = Nothing
     Exit Sub
    End If
    cmd = GetCommandType(Buf)
    Select Case cmd
     Case CommandType.Login
      Doc = GetXMLDocument(Buf)
      If IsNothing(Doc) Then
       sck.Send(GetReturnByte_Error(CommandType.Login, ErrorCode.WrongXMLData))
       Thread.Sleep(1000)
       sck.Close()
       sck = Nothing
       Exit Sub
      End If
      Try
       _Client = GetEntity.GetOne(Doc, cmd)
       ' Refuses an account held by another channel, the server's own account, or one the database
       ' reports as logged in.
       If AccountCollection.ContainsValue(_Client.Account) OrElse ServerAccount = _Client.Account OrElse DBFunction.IsAccountLogIn(_Client.Account) Then
        'already logined by other ip
        sck.Send(GetReturnByte_Error(CommandType.Login, ErrorCode.AccountAlreadyLogin))
        ' Each error reply is followed by a one-second pause so the client can read it before the
        ' socket closes.
        Thread.Sleep(1000)
        sck.Close()
        sck = Nothing
        Exit Sub
       End If
       If DBFunction.IsAccountPasswordMatch(_Client.Account, _Client.Password, _Client.PasswordType) = False Then
        sck.Send(GetReturnByte_Error(CommandType.Login, ErrorCode.AccountPasswordIsNotMatch))
        Thread.Sleep(1000)
        sck.Close()
        sck = Nothing
        Exit Sub
       End If
       _Setting = New ServerSetting
       With _Setting
        .KeepAliveInterval = Settings.KeepAliveInterval
       End With
       sck.Send(GetBuffer.GetOne(_Setting, CommandType.Login, 0))
       _Client.IP = sck.RemoteEndPoint.ToString
       clientWorker = New Worker(_Client.Clone)
       clientWorker.WorkSocket = sck
       clientWorker.ChannelID = _Client.ChannelID
       _StateObject = New StateObject
       _StateObject.workSocket = sck
       ' From here the worker's ReadCallback handles further reads on this socket, using the
       ' StateObject as its buffer.
       sck.BeginReceive(_StateObject.Buffer, 0, _StateObject.BufferSize, SocketFlags.None, AddressOf clientWorker.ReadCallback, _StateObject)
       SyncLock channelCollection
        AccountCollection.Add(_Client.ChannelID, _Client.Account)
        channelCollection.Add(clientWorker.ChannelID, clientWorker)
       End SyncLock
       ' Set only after registration, so the outer handler calls ShutDown only for a channel that
       ' was added.
       channelid = clientWorker.ChannelID
       'call onconnected event
       ClientData.OnConnected(_Client)
       Message.RaiseConnected(_Client)
      Catch ex As Exception
       sck.Send(GetReturnByte_Error(CommandType.Login, ErrorCode.UnknownError))
       Thread.Sleep(1000)
       sck.Close()
       sck = Nothing
       Exit Sub
      End Try
     Case Else
      sck.Close()
      sck = Nothing
     End Select
   Catch ex As Exception
    Try
     If sck Is Nothing = False Then
      sck.Close()
      sck = Nothing
     End If
    Catch ex1 As Exception
    End Try
    If String.IsNullOrEmpty(channelid) = False Then
     ShutDown(channelid)
    End If
   End Try
  End Sub
  ''' <summary>
  ''' Disposes the worker and drops its account, then notifies subscribers. The notifications run
  ''' even for an unknown ChannelID, and any exceptions they throw are swallowed.
  ''' </summary>
  Public Shared Sub ShutDown(ByVal ChannelID As String)
   SyncLock channelCollection
    If channelCollection.ContainsKey(ChannelID) = True Then
     channelCollection(ChannelID).Dispose()
     channelCollection.Remove(ChannelID)
    End If
   End SyncLock
   Try
    SyncLock channelCollection
     If AccountCollection.ContainsKey(ChannelID) = True Then
      AccountCollection.Remove(ChannelID)
     End If
    End SyncLock
    ClientData.OnDisconnected(ChannelID)
    Message.RaiseDisConnected(ChannelID)
   Catch ex As Exception
   End Try
  End Sub
  ''' <summary>
  ''' Only stops accepting; connected channels stay open. Clearing ListenSocket lets the next Open
  ''' bind again.
  ''' </summary>
  Friend Shared Sub Close()
   Try
    If IsNothing(ListenSocket) = False Then
     ListenSocket.Close()
     ListenSocket = Nothing
    End If
   Catch ex As Exception
   End Try
  End Sub
  ''' <summary>
  ''' Notifications are raised while the lock is held, before both dictionaries are cleared.
  ''' </summary>
  Friend Shared Sub ShutDownAll()
   SyncLock channelCollection
    For Each kvp In channelCollection
     kvp.Value.Dispose()
     ClientData.OnDisconnected(kvp.Key)
     Message.RaiseDisConnected(kvp.Key)
    Next
    channelCollection.Clear()
    AccountCollection.Clear()
   End SyncLock
  End Sub
  ''' <summary>
  ''' Checks only this server's in-memory logins and ServerAccount, not the database.
  ''' </summary>
  Public Shared Function IsAccountLogin(ByVal Account As String) As Boolean
   If AccountCollection.ContainsValue(Account) = True OrElse ServerAccount = Account Then
    Return True
   End If
   Return False
  End Function
 End Class
 ''' <summary>
 ''' Per-connection receive state passed to BeginReceive; Buffer has BufferSize + 1 elements, one
 ''' more than each read requests.
 ''' </summary>
 Friend Class StateObject
  Public workSocket As Socket = Nothing
  Public BufferSize As Integer = 65555
  Public Buffer() As Byte = New Byte(BufferSize) {}
  Public SB As New System.Text.StringBuilder
 End Class
