Imports System.Xml
Imports CloudServer.Func
Imports CloudServer.Dfn
Imports CloudServer.Entity
''' <summary>
''' Turns the XML body of a command into what its handler needs: an entity, an integer, or a SQL
''' condition string. Every value is read from a child node of the root element lists.
''' </summary>
Friend Class GetEntity
 ''' <summary>
 ''' Returns Nothing for any command other than Login, SetParameters and TerminalDataTransfer.
 ''' </summary>
 Public Shared Function GetOne(ByVal Docu As XmlDocument, ByVal cmd As Dfn.CommandType) As iEntity
  Select Case cmd
   Case Dfn.CommandType.Login
    Return Get_ClientInfoEntity(Docu)
   Case Dfn.CommandType.SetParameters
    Return Get_0x04(Docu)
   Case Dfn.CommandType.TerminalDataTransfer
    Return Get_0x80(Docu)
   Case Else
  End Select
  Return Nothing
 End Function
 ''' <summary>
 ''' Returns 0 for any command it does not handle, since _int is never assigned.
 ''' </summary>
 Public Shared Function GetInteger(ByVal Docu As XmlDocument, ByVal cmd As Dfn.CommandType) As Integer
  Dim _int As Integer
  Select Case cmd
   Case Dfn.CommandType.OpenOneDoor
    Return Get_0x42(Docu)
   Case Dfn.CommandType.SetSysPara
    Return Get_0x05(Docu)
   Case Else
  End Select
  Return _int
 End Function
 ''' <summary>
 ''' Returns an empty string for unhandled commands, which adds no conditions when appended to a
 ''' query.
 ''' </summary>
 Public Shared Function GetString(ByVal Docu As XmlDocument, ByVal cmd As Dfn.CommandType) As String
  Select Case cmd
   Case Dfn.CommandType.QueryEntryLog
    Return Get_0x60(Docu)
   Case Dfn.CommandType.QueryUserFirstInLastOutLog
    Return Get_0x61(Docu)
   Case Else
    Return String.Empty
  End Select
 End Function
 ''' <summary>
 ''' The XPath is relative to the document, so the root element must be named lists. A missing node
 ''' gives an empty string, never Nothing, so callers can use string methods on the result.
 ''' </summary>
 Public Shared Function GetNodeValue(ByVal myDoc As XmlDocument, ByVal NodeName As String) As String
  Dim myElt As XmlElement = myDoc.SelectSingleNode("lists/" & NodeName)
  If IsNothing(myElt) = False Then
   Return myElt.InnerText
  End If
  Return String.Empty
 End Function
 ''' <summary>
 ''' Eight digits, year then month then day, with no separators.
 ''' </summary>
 Private Shared Function ToSQLDateString(ByVal Dt As Date) As String
  Return Dt.ToString("yyyyMMdd")
 End Function
 ''' <summary>
 ''' Each login gets a fresh GUID as its ChannelID, which becomes its key in Current's collections.
 ''' </summary>
 Private Shared Function Get_ClientInfoEntity(ByVal Dc As XmlDocument) As iEntity
  Dim _Client As New ClientInfo
  With _Client
   .ChannelID = Guid.NewGuid.ToString
   .Account = GetNodeValue(Dc, "account")
   .Password = GetNodeValue(Dc, "password")
   Dim pswType As String = GetNodeValue(Dc, "password_type")
   ' Val turns a missing or non-numeric type into 0. Encryption below runs only when the text is
   ' exactly "0", so a missing type gives PasswordType 0 with the password left as sent.
   .PasswordType = CInt(Val(pswType))
   If pswType = "0" Then
    .Password = Encrypt.EncryptString(.Password)
   End If
   .OSName = GetNodeValue(Dc, "client_os_name")
   Dim ipadFlag As String = GetNodeValue(Dc, "client_device_type")
   ' Values other than "0", "1" and "2" leave DeviceType at its default.
   If ipadFlag = CStr(0) Then
    .DeviceType = Dfn.ClientDeviceType.PC
   ElseIf ipadFlag = "1" Then
    .DeviceType = Dfn.ClientDeviceType.Android
   ElseIf ipadFlag = "2" Then
    .DeviceType = Dfn.ClientDeviceType.IOS
   End If
   .OSVersion = GetNodeValue(Dc, "client_os_version")
   Dim _v As String = GetNodeValue(Dc, "receive_realtimelog")
   ' Each receive flag is on only for the exact text "1"; anything else, including a missing node,
   ' turns it off.
   If _v = "1" Then
    .IsReceiveRealtimeDoorLog = True
   Else
    .IsReceiveRealtimeDoorLog = False
   End If
   .MacAddress = GetNodeValue(Dc, "mac_address")
   Dim strIsReceiveCapturedImage As String = GetNodeValue(Dc, "receive_realtime_capturedimage")
   If strIsReceiveCapturedImage = "1" Then
    .IsReceiveRealtimeCapturedImageLog = True
   Else
    .IsReceiveRealtimeCapturedImageLog = False
   End If
   Dim ReceiveTerminalConnectionNotification As String = GetNodeValue(Dc, "receive_terminalconnection_notification")
   If ReceiveTerminalConnectionNotification = "1" Then
    .IsReceiveTerminalConnectionNotification = True
   Else
    .IsReceiveTerminalConnectionNotification = False
   End If
   Dim ReceiveDoorStatusChangeNotification As String = GetNodeValue(Dc, "receive_door_statuschanged_notification")
   If ReceiveDoorStatusChangeNotification = "1" Then
    .IsReceiveDoorStatusChangedNofification = True
   Else
    .IsReceiveDoorStatusChangedNofification = False
   End If
   Dim strTemp As String
   Dim strTempValue() As String
   Dim str As String
   Dim temp As Integer

   ' Example: "3|x||3|7" skips the empty item, the non-numeric item and the repeated 3, leaving
   ' the filter [3, 7] and enabling it. An empty or absent list disables filtering.
   strTemp = GetNodeValue(Dc, "realtimelog_eventfilter")
   If String.IsNullOrEmpty(strTemp) = False Then
    strTempValue = strTemp.Split("|"c)
    For Each str In strTempValue
     If String.IsNullOrEmpty(str) = True Then
      Continue For
     End If
     If Not IsNumeric(str) Then
      Continue For
     End If
     temp = CInt(str)
     If .LogEventFilter.Contains(temp) = False Then
      .LogEventFilter.Add(temp)
     End If
    Next
   End If
   If .LogEventFilter.Count > 0 Then
    .IsEventFilterEnabled = True
   Else
    .IsEventFilterEnabled = False
   End If
  End With
  Return _Client
 End Function
 Private Shared Function Get_0x04(ByVal Dc As XmlDocument) As iEntity
  Dim _SetParameter As New SetParameter
  With _SetParameter
   Dim strTemp As String
   Dim strTempValue() As String
   Dim str As String
   Dim temp As Integer

   ' Unless update_realtimelog_eventfilter is exactly "1", UpdateEventFilter is false and no
   ' filter is read. When it is "1", an empty list still counts as an update, one that disables
   ' filtering.
   strTemp = GetNodeValue(Dc, "update_realtimelog_eventfilter")
   If strTemp = "1" Then
    .UpdateEventFilter = True
    strTemp = GetNodeValue(Dc, "realtimelog_eventfilter")
    If String.IsNullOrEmpty(strTemp) = False Then
     strTempValue = strTemp.Split("|"c)
     For Each str In strTempValue
      If String.IsNullOrEmpty(str) = True Then
       Continue For
      End If
      If Not IsNumeric(str) Then
       Continue For
      End If
      temp = CInt(str)
      If .LogEventFilter.Contains(temp) = False Then
       .LogEventFilter.Add(temp)
      End If
     Next
    End If
    If .LogEventFilter.Count > 0 Then
     .IsEventFilterEnabled = True
    Else
     .IsEventFilterEnabled = False
    End If

   Else
    .UpdateEventFilter = False
   End If
  End With
  Return _SetParameter
 End Function
 Private Shared Function Get_0x05(ByVal Dc As XmlDocument) As Integer
  Dim FlagString As String = GetNodeValue(Dc, "para_flag")
  ' CInt throws on a missing or non-numeric para_flag, so the caller gets an exception rather than
  ' 0.
  Return CInt(FlagString)
 End Function
 Private Shared Function Get_0x42(ByVal Dc As XmlDocument) As Integer
  Dim strDoorId As String = GetNodeValue(Dc, "doorid")
  ' A missing or non-numeric door ID gives 0 instead of throwing.
  If String.IsNullOrEmpty(strDoorId) Then
   Return 0
  Else
   If IsNumeric(strDoorId) = False Then
    Return 0
   Else
    Return CInt(strDoorId)
   End If
  End If
 End Function
 ''' <summary>
 ''' Each condition starts with " AND ", so the result is appended after an existing WHERE clause.
 ''' It is empty when no filter node is set.
 ''' </summary>
 Private Shared Function Get_0x60(ByVal Dc As XmlDocument) As String
  Dim sqlwhere As String = String.Empty
  Dim strValue As String = GetNodeValue(Dc, "terminalid")
  Dim strFrom As String
  Dim strTo As String
  Dim dateFrom As Date
  Dim dateTo As Date
  Select Case strValue
   Case String.Empty
   Case Else
    ' The terminal ID is added only when numeric, since it goes into the SQL unquoted.
    If IsNumeric(strValue) Then
     sqlwhere &= (" AND Doorlog.TerminalID=" & strValue)
    End If
  End Select
  strValue = GetNodeValue(Dc, "personvalue")
  ' Single quotes are doubled so the value stays inside the quoted literal built below.
  strValue = strValue.Replace("'", "''")
  Dim strPersonType As String = GetNodeValue(Dc, "persontype")
  ' persontype picks the column: 1 employee ID, 2 card number, 3 person name, 4 user ID, 5
  ' department. Any other value adds no person condition.
  Select Case strPersonType
   Case "1"
    sqlwhere &= (" AND Doorlog.EmployeeID='" & strValue & "'")
   Case "2"
    sqlwhere &= (" AND Doorlog.CardNo='" & strValue & "'")
   Case "3"
    sqlwhere &= (" AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Name ='" & strValue & "')")
   Case "4"
    sqlwhere &= (" AND Doorlog.UserID='" & strValue & "'")
   Case "5"
    sqlwhere &= (" AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Department ='" & strValue & "')")
   Case Else
  End Select
  strValue = GetNodeValue(Dc, "datefrom")
  ' A date range is added only when both datefrom and dateto are present. CDate throws on text it
  ' cannot parse.
  If String.IsNullOrEmpty(strValue) Then
  Else
   strFrom = strValue
   strValue = GetNodeValue(Dc, "dateto")
   If String.IsNullOrEmpty(strValue) Then
   Else
    strTo = strValue
    dateFrom = CDate(strFrom)
    dateTo = CDate(strTo)
    ' The upper bound is the day after the last date and is exclusive, so the whole last day is
    ' included. Both branches give the same range, since dateFrom equals dateTo in the first;
    ' equal dates cover exactly one day.
    If dateFrom = dateTo Then
     sqlwhere &= " AND DoorLog.[DateTime] >= '" & ToSQLDateString(dateFrom) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(dateFrom.AddDays(1)) & "'"
    Else
     sqlwhere &= " AND DoorLog.[DateTime] >= '" & ToSQLDateString(dateFrom) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(dateTo.AddDays(1)) & "'"
    End If
   End If
  End If
  Return sqlwhere
 End Function
 ''' <summary>
 ''' Applies the same person and date filters as Get_0x60, but with no terminal condition.
 ''' </summary>
 Private Shared Function Get_0x61(ByVal Dc As XmlDocument) As String
  Dim sqlwhere As String = String.Empty
  Dim strValue As String
  Dim strFrom As String
  Dim strTo As String
  Dim dateFrom As Date
  Dim dateTo As Date
  strValue = GetNodeValue(Dc, "personvalue")
  strValue = strValue.Replace("'", "''")
  Dim strPersonType As String = GetNodeValue(Dc, "persontype")
  Select Case strPersonType
   Case "1"
    sqlwhere &= (" AND Doorlog.EmployeeID='" & strValue & "'")
   Case "2"
    sqlwhere &= (" AND Doorlog.CardNo='" & strValue & "'")
   Case "3"
    sqlwhere &= (" AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Name ='" & strValue & "')")
   Case "4"
    sqlwhere &= (" AND Doorlog.UserID='" & strValue & "'")
   Case "5"
    sqlwhere &= (" AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.Department ='" & strValue & "')")
   Case Else
  End Select
  strValue = GetNodeValue(Dc, "datefrom")
  If String.IsNullOrEmpty(strValue) Then
  Else
   strFrom = strValue
   strValue = GetNodeValue(Dc, "dateto")
   If String.IsNullOrEmpty(strValue) Then
   Else
    strTo = strValue
    dateFrom = CDate(strFrom)
    dateTo = CDate(strTo)
    If dateFrom = dateTo Then
     sqlwhere &= " AND DoorLog.[DateTime] >= '" & ToSQLDateString(dateFrom) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(dateFrom.AddDays(1)) & "'"
    Else
     sqlwhere &= " AND DoorLog.[DateTime] >= '" & ToSQLDateString(dateFrom) & "' AND DoorLog.[DateTime] <'" & ToSQLDateString(dateTo.AddDays(1)) & "'"
    End If
   End If
  End If
  Return sqlwhere
 End Function
 Private Shared Function Get_0x80(ByVal Dc As XmlDocument) As iEntity
  Dim _container As New TerminalDataContainer
  Dim strValue As String
  With _container
   ' CInt throws when terminalcommand or terminalid is missing or not numeric, so the exception
   ' reaches the caller instead of a container.
   .TerminalCommand = CInt(GetNodeValue(Dc, "terminalcommand"))
   .TerminalID = CInt(GetNodeValue(Dc, "terminalid"))
   strValue = GetNodeValue(Dc, "bytesdata")
   ' Without bytesdata, BytesData keeps the container's default.
   If String.IsNullOrEmpty(strValue) Then
   Else
    _container.BytesData = GetBytesFromHexString(strValue)
   End If
  End With
  Return _container
 End Function
End Class
