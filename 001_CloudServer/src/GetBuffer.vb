''' <summary>
''' Builds the byte frames the server sends back for each command. GetOne and GetOneByList choose a
''' private builder by command type, for a single entity or for a list of entities. Each builder
''' fills the "lists" element of a new document from Func.GetDefaultXMLDocument, turns it into bytes
''' with Func.GenerateBytesByXML, then stamps the command and the result, and writes the checksum
''' last. GetReturnByte_Error and GetReturnByte_Success build a fixed 13-byte frame with no XML
''' body. The class keeps no state: every member is Shared and each call builds its own document and
''' array.
''' </summary>
Public Class GetBuffer
    ''' <summary>
    ''' Picks the single-entity builder for cmd. Result only reaches the Login builder; every other
    ''' builder stamps result 0 whatever the caller passes.
    ''' </summary>
    Public Shared Function GetOne(ByVal En As iEntity, ByVal cmd As Dfn.CommandType, ByVal Result As Integer) As Byte()
        Dim bt As Byte() = Nothing
        Select Case cmd
            Case Dfn.CommandType.Login
                ' En is declared as iEntity, but each builder takes a concrete entity class, so
                ' the narrowing happens at run time. An entity of the wrong class for cmd raises
                ' InvalidCastException here rather than producing a frame.
                bt = Get_0x01(En, Result)
            Case Dfn.CommandType.RealtimeLogTransaction
                bt = Get_0x20(En)
            Case Dfn.CommandType.RealtimeCapturedImageTransaction
                bt = Get_0x21(En)
            Case Dfn.CommandType.TerminalConnected
                bt = Get_0x22(En)
            Case Dfn.CommandType.TerminalDisconnected
                bt = Get_0x23(En)
            Case Dfn.CommandType.DoorStatusChanged
                bt = Get_0x24(En)
            Case Dfn.CommandType.TerminalDataTransfer
                bt = Get_0x80(En)
            Case Dfn.CommandType.GetDatabaseInfo
                bt = Get_0x81(En)
            Case Else
                ' Commands without a single-entity builder, including the list commands, give
                ' Nothing, so callers must check for Nothing before sending.
                Return Nothing
        End Select
        Return bt
    End Function

    ''' <summary>
    ''' Picks the builder for commands whose reply carries many records. Each element of Lst must be
    ''' the entity class that the chosen builder iterates with, or the For Each cast fails at run
    ''' time.
    ''' </summary>
    Public Shared Function GetOneByList(ByVal Lst As List(Of iEntity), ByVal cmd As Dfn.CommandType, ByVal Result As Integer) As Byte()
        Select Case cmd
            Case Dfn.CommandType.GetTerminalList
                Return Get_0x40(Lst)
            Case Dfn.CommandType.GetDoorList
                Return Get_0x41(Lst)
            Case Dfn.CommandType.QueryEntryLog
                Return Get_0x60(Lst)
            Case Dfn.CommandType.QueryUserFirstInLastOutLog
                Return Get_0x61(Lst)
            Case Else
        End Select
        ' Reached by every command not matched above, so an unknown or single-entity command gives
        ' Nothing instead of a frame.
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a reply with no XML body, carrying only the command and a result code, for example a
    ''' failed Login.
    ''' </summary>
    Public Shared Function GetReturnByte_Error(ByVal cmd As Dfn.CommandType, ByVal Result As Integer) As Byte()
        ' New Byte(12) gives indices 0 to 12, so the frame is 13 bytes long and every byte starts
        ' at zero.
        Dim bt As Byte() = New Byte(12) {}
        bt(0) = Func.ACK
        bt(1) = Func.STX
        ' The length field holds the size of the whole frame, 13, including the leading ACK/STX
        ' and the trailing ETX, written as a UInt32 starting at offset 2.
        Func.SetUInt32IntoBytes(bt, 2, CUInt(bt.Length))
        Func.SetCommand(bt, cmd)
        Func.SetFlag(bt)
        Func.SetResult(bt, Result)
        ' The checksum is written after the command, flag and result, so every field it may cover
        ' already holds its final value; moving a Set call below this line would leave the
        ' checksum stale.
        Func.SetCheckSum(bt)
        ' ETX goes in the last byte, index 12 of the 13-byte array.
        bt(bt.Length - 1) = Func.ETX
        Return bt
    End Function

    ''' <summary>
    ''' Same 13-byte layout as the error frame, but there is no SetResult call. The bytes that
    ''' SetResult would fill keep the zeros the new array starts with.
    ''' </summary>
    Public Shared Function GetReturnByte_Success(ByVal cmd As Dfn.CommandType) As Byte()
        Dim bt As Byte() = New Byte(12) {}
        bt(0) = Func.ACK
        bt(1) = Func.STX
        Func.SetUInt32IntoBytes(bt, 2, CUInt(bt.Length))
        Func.SetCommand(bt, cmd)
        Func.SetFlag(bt)
        Func.SetCheckSum(bt)
        bt(bt.Length - 1) = Func.ETX
        Return bt
    End Function

    ''' <summary>
    ''' Login reply. Result 0 gives an XML body holding the keep-alive interval; any other value
    ''' gives the bare error frame carrying that result.
    ''' </summary>
    Private Shared Function Get_0x01(ByVal En As Entity.ServerSetting, ByVal result As Integer) As Byte()
        Select Case result
            Case 0 '成功
                'Data: keepalive_interval(0-65535)

                Dim xmldoc As Xml.XmlDocument
                Dim xmllists As Xml.XmlElement
                Dim nodeKeepAliveInterval As Xml.XmlElement
                xmldoc = Func.GetDefaultXMLDocument()
                ' The XPath "lists" is relative to the document, so it matches the root element
                ' only if GetDefaultXMLDocument names it "lists". The XmlNode it returns is
                ' narrowed to XmlElement, and a missing node would make the AppendChild below
                ' fail.
                xmllists = xmldoc.SelectSingleNode("lists")
                nodeKeepAliveInterval = xmldoc.CreateElement("keepalive_interval")
                ' KeepAliveInterval is converted to text implicitly, so the interval goes out as
                ' its decimal digits.
                nodeKeepAliveInterval.InnerText = En.KeepAliveInterval

                xmllists.AppendChild(nodeKeepAliveInterval)

                Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
                ' GenerateBytesByXML produces the frame first. The command, the result and then
                ' the checksum are stamped onto that array afterwards, in the same order as in the
                ' fixed frames.
                Func.SetCommand(bt, Dfn.CommandType.Login)
                Func.SetResult(bt, result)
                Func.SetCheckSum(bt)

                Return bt
            Case Else '失敗
                ' A failure carries no body, only the command and the non-zero result.
                Return GetReturnByte_Error(Dfn.CommandType.Login, result)
        End Select
    End Function

    ''' <summary>
    ''' Realtime log event. One element per field goes directly under "lists", with no wrapping
    ''' record element, because the frame carries exactly one log.
    ''' </summary>
    Private Shared Function Get_0x20(ByVal En As Entity.TerminalLog) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        ' The order of this array sets the order of the XML children. A name added here without a
        ' matching Case produces an empty element, and a Case without a name here is never
        ' reached.
        Dim Nodes As String() = New String() {"logid", "userid", "employeeid", "cardno", "username", "department", "datetime", _
                                                        "terminalid", "doorname", "doorno", "doorid", "inoutindication", _
                                                        "eventdescription", "verification", "functionkey", "eventid"}
        For Each nodestr As String In Nodes
            Dim listnode As Xml.XmlElement
            listnode = xmldoc.CreateElement(nodestr)
            Select Case nodestr
                Case "logid"
                    listnode.InnerText = En.LogID
                Case "userid"
                    listnode.InnerText = En.UserID
                Case "employeeid"
                    listnode.InnerText = En.EmployeeID
                Case "cardno"
                    listnode.InnerText = En.CardNo
                Case "username"
                    listnode.InnerText = En.UserName
                Case "department"
                    listnode.InnerText = En.Department
                Case "datetime"
                    ' HH gives a 24-hour clock, so 2 PM is written as 14. In .NET custom formats,
                    ' "/" and ":" are replaced by the current culture's date and time separators,
                    ' so the text can vary with the machine's culture.
                    listnode.InnerText = En.DateTime.ToString("yyyy/MM/dd HH:mm:ss")
                Case "terminalid"
                    listnode.InnerText = En.TerminalID
                Case "doorname"
                    listnode.InnerText = En.DoorName
                Case "doorno"
                    listnode.InnerText = En.DoorNo
                Case "doorid"
                    listnode.InnerText = En.DoorID
                Case "inoutindication"
                    listnode.InnerText = En.InOutIndication
                Case "eventdescription"
                    listnode.InnerText = En.EventDescription
                Case "verification"
                    listnode.InnerText = En.Verification
                Case "functionkey"
                    listnode.InnerText = En.FunctionKey
                Case "eventid"
                    ' EventID is turned into text explicitly. The other fields rely on VB's
                    ' implicit conversion to String.
                    listnode.InnerText = En.EventID.ToString()
            End Select
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.RealtimeLogTransaction)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' Realtime log with captured images. It uses the same kind of flat per-field layout as the
    ''' plain realtime log, but the first field is "logindex" rather than "logid" and two image
    ''' fields are added.
    ''' </summary>
    Private Shared Function Get_0x21(ByVal En As Entity.ImageLog) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        ' Compared with the realtime log frame, this one has no "functionkey" and adds "inoutid"
        ' plus the two image fields at the end.
        Dim Nodes As String() = New String() {"logindex", "userid", "employeeid", "cardno", "username", "department", "datetime", _
                                                        "terminalid", "doorname", "doorno", "doorid", "inoutindication", _
                                                        "eventdescription", "verification", "eventid", "inoutid", _
                                                        "capturedimagebytes", "photobytes"}
        For Each nodestr As String In Nodes
            Dim listnode As Xml.XmlElement
            listnode = xmldoc.CreateElement(nodestr)
            Select Case nodestr
                Case "logindex"
                    listnode.InnerText = En.LogIndex
                Case "userid"
                    listnode.InnerText = En.UserID
                Case "employeeid"
                    listnode.InnerText = En.EmployeeID
                Case "cardno"
                    listnode.InnerText = En.CardNo
                Case "username"
                    listnode.InnerText = En.UserName
                Case "department"
                    listnode.InnerText = En.Department
                Case "datetime"
                    ' Unlike the log frames, EntryDate uses the default ToString with no format,
                    ' so its text follows the current culture's general date and time pattern.
                    listnode.InnerText = En.EntryDate.ToString()
                Case "terminalid"
                    listnode.InnerText = En.TerminalID
                Case "doorname"
                    listnode.InnerText = En.DoorName
                Case "doorno"
                    listnode.InnerText = En.DoorNo
                Case "doorid"
                    listnode.InnerText = En.DoorID
                Case "inoutindication"
                    listnode.InnerText = En.InOutIndication
                Case "eventdescription"
                    listnode.InnerText = En.EventDescription
                Case "verification"
                    listnode.InnerText = En.Verification
                Case "eventid"
                    listnode.InnerText = En.EventID.ToString()
                Case "inoutid"
                    listnode.InnerText = En.InOutID.ToString()
                Case "capturedimagebytes"
                    ' Images are sent as a hex string made by Func.GetHexStringFromBytes. A
                    ' Nothing array still emits the element, left empty, so the receiver always
                    ' sees the same set of children.
                    If Not IsNothing(En.CapturedImageBytes) Then
                        listnode.InnerText = Func.GetHexStringFromBytes(En.CapturedImageBytes)
                    Else
                        listnode.InnerText = String.Empty
                    End If
                Case "photobytes"
                    If Not IsNothing(En.PhotoBytes) Then
                        listnode.InnerText = Func.GetHexStringFromBytes(En.PhotoBytes)
                    Else
                        listnode.InnerText = String.Empty
                    End If
            End Select
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.RealtimeCapturedImageTransaction)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' Terminal-connected event: one terminal's ten descriptive fields, flat under "lists".
    ''' </summary>
    Private Shared Function Get_0x22(ByVal En As Entity.Terminal) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        ' The field order here differs from the terminal list reply, which also inserts
        ' "onlinestatus". Each frame keeps its own order.
        Dim Nodes As String() = New String() {"terminalid", "terminalname", "modelname", "ipaddress", "fwversion", "note", "modelid", "macaddress", "channelid", "serialno"}
        For Each nodestr As String In Nodes
            Dim listnode As Xml.XmlElement
            listnode = xmldoc.CreateElement(nodestr)
            Select Case nodestr
                Case "terminalid"
                    listnode.InnerText = En.TerminalID
                Case "terminalname"
                    listnode.InnerText = En.TerminalName
                Case "modelname"
                    listnode.InnerText = En.ModelName
                Case "ipaddress"
                    listnode.InnerText = En.IPAddress
                Case "fwversion"
                    listnode.InnerText = En.FWVersion
                Case "note"
                    listnode.InnerText = En.Note
                Case "modelid"
                    listnode.InnerText = En.ModelID
                Case "macaddress"
                    listnode.InnerText = En.MacAddress
                Case "channelid"
                    listnode.InnerText = En.ChannelID
                Case "serialno"
                    listnode.InnerText = En.SerialNo
            End Select
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.TerminalConnected)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' Terminal-disconnected event. It carries only the first six fields of the connected event and
    ''' omits modelid, macaddress, channelid and serialno.
    ''' </summary>
    Private Shared Function Get_0x23(ByVal En As Entity.Terminal) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim Nodes As String() = New String() {"terminalid", "terminalname", "modelname", "ipaddress", "fwversion", "note"}
        For Each nodestr As String In Nodes
            Dim listnode As Xml.XmlElement
            listnode = xmldoc.CreateElement(nodestr)
            Select Case nodestr
                Case "terminalid"
                    listnode.InnerText = En.TerminalID
                Case "terminalname"
                    listnode.InnerText = En.TerminalName
                Case "modelname"
                    listnode.InnerText = En.ModelName
                Case "ipaddress"
                    listnode.InnerText = En.IPAddress
                Case "fwversion"
                    listnode.InnerText = En.FWVersion
                Case "note"
                    listnode.InnerText = En.Note
            End Select
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.TerminalDisconnected)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' Door status change: one door's id, online flag and two status codes.
    ''' </summary>
    Private Shared Function Get_0x24(ByVal En As Entity.Door) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim Nodes As String() = New String() {"doorid", "onlinestatus", "door_sensor_status", "door_security_status"}
        For Each nodestr As String In Nodes
            Dim listnode As Xml.XmlElement
            listnode = xmldoc.CreateElement(nodestr)
            Select Case nodestr
                Case "doorid"
                    listnode.InnerText = En.DoorID
                Case "onlinestatus"
                    ' IIf returns Object, so the chosen "1" or "0" is converted back to text. An
                    ' online door is sent as "1" and an offline one as "0".
                    listnode.InnerText = IIf(En.IsOnline, "1", "0")
                Case "door_sensor_status"
                    ' CInt on the status value yields its number, so a status whose underlying
                    ' value is 2 is written as "2" rather than as its member name.
                    listnode.InnerText = CInt(En.DoorSensorStatus)
                Case "door_security_status"
                    listnode.InnerText = CInt(En.DoorSecurityStatus)
            End Select
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.DoorStatusChanged)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function


    ''' <summary>
    ''' Terminal list reply. Each terminal becomes a "terminal" element under "lists", holding one
    ''' child per key. An empty list still gives a valid frame whose "lists" element has no
    ''' children.
    ''' </summary>
    Private Shared Function Get_0x40(ByVal Lst As List(Of iEntity)) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim keys As String() = New String() {"terminalid", "terminalname", "onlinestatus", "modelname", "modelid", "macaddress", "ipaddress", "fwversion", "channelid", "note", "serialno"}
        ' Each item is cast to Entity.Terminal as the loop reads it, so a list holding any other
        ' entity class throws InvalidCastException partway through.
        For Each En As Entity.Terminal In Lst
            Dim listnode As Xml.XmlElement
            Dim nodes As Xml.XmlElement
            listnode = xmldoc.CreateElement("terminal")

            Dim Nodestr As String
            For Each key As String In keys
                nodes = xmldoc.CreateElement(key)
                Nodestr = key
                Select Case Nodestr
                    Case "terminalid"
                        nodes.InnerText = En.TerminalID
                    Case "terminalname"
                        nodes.InnerText = En.TerminalName
                    Case "onlinestatus"
                        nodes.InnerText = IIf(En.IsOnline, "1", "0")
                    Case "modelname"
                        nodes.InnerText = En.ModelName
                    Case "modelid"
                        ' ModelID is turned into text explicitly; the other fields go through
                        ' implicit conversion.
                        nodes.InnerText = En.ModelID.ToString
                    Case "macaddress"
                        nodes.InnerText = En.MacAddress
                    Case "ipaddress"
                        nodes.InnerText = En.IPAddress
                    Case "fwversion"
                        nodes.InnerText = En.FWVersion
                    Case "channelid"
                        nodes.InnerText = En.ChannelID
                    Case "note"
                        nodes.InnerText = En.Note
                    Case "serialno"
                        nodes.InnerText = En.SerialNo
                End Select
                listnode.AppendChild(nodes)
            Next

            ' The record element is attached only after all of its keys are filled, and records
            ' keep the order of Lst.
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.GetTerminalList)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' Door list reply. Each door becomes a "door" element holding the keys in array order.
    ''' </summary>
    Private Shared Function Get_0x41(ByVal Lst As List(Of iEntity)) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim keys As String() = New String() {"doorid", "doorname", "terminalid", "onlinestatus", "door_sensor_status", "door_security_status", "note"}
        For Each En As Entity.Door In Lst
            Dim listnode As Xml.XmlElement
            Dim nodes As Xml.XmlElement
            listnode = xmldoc.CreateElement("door")

            Dim Nodestr As String
            For Each key As String In keys
                nodes = xmldoc.CreateElement(key)
                Nodestr = key
                ' The Case order differs from the keys array, but the children are appended in
                ' keys order, so the array alone decides the layout.
                Select Case Nodestr
                    Case "terminalid"
                        nodes.InnerText = En.TerminalID
                    Case "doorname"
                        nodes.InnerText = En.DoorName
                    Case "onlinestatus"
                        nodes.InnerText = IIf(En.IsOnline, "1", "0")
                    Case "doorid"
                        nodes.InnerText = En.DoorID
                    Case "door_sensor_status"
                        ' The status values are sent as numbers, as in the door status event.
                        nodes.InnerText = CInt(En.DoorSensorStatus)
                    Case "door_security_status"
                        nodes.InnerText = CInt(En.DoorSecurityStatus)
                    Case "note"
                        nodes.InnerText = En.Note
                End Select
                listnode.AppendChild(nodes)
            Next
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.GetDoorList)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' Entry log query reply. Each TerminalLog becomes a "log" element. The same entity class feeds
    ''' the realtime log frame, but some names differ here: "inout_indication",
    ''' "verification_source" and "event_description".
    ''' </summary>
    Private Shared Function Get_0x60(ByVal Lst As List(Of iEntity)) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim keys As String() = New String() {"logid", "datetime", "userid", "username", "employeeid", "cardno", "department", "doorname", "terminalid", "inout_indication", "verification_source", "event_description", "eventid", "functionkey"}
        For Each En As Entity.TerminalLog In Lst
            Dim listnode As Xml.XmlElement
            Dim nodes As Xml.XmlElement
            listnode = xmldoc.CreateElement("log")

            Dim Nodestr As String
            For Each key As String In keys
                nodes = xmldoc.CreateElement(key)
                Nodestr = key
                Select Case Nodestr
                    Case "logid"
                        nodes.InnerText = En.LogID
                    Case "datetime"
                        ' Uses the same culture-dependent "yyyy/MM/dd HH:mm:ss" pattern as the
                        ' realtime log, so both log frames format times the same way.
                        nodes.InnerText = En.DateTime.ToString("yyyy/MM/dd HH:mm:ss")
                    Case "userid"
                        nodes.InnerText = En.UserID
                    Case "username"
                        nodes.InnerText = En.UserName
                    Case "employeeid"
                        nodes.InnerText = En.EmployeeID
                    Case "cardno"
                        nodes.InnerText = En.CardNo
                    Case "department"
                        nodes.InnerText = En.Department
                    Case "doorname"
                        nodes.InnerText = En.DoorName
                    Case "terminalid"
                        nodes.InnerText = En.TerminalID
                    Case "inout_indication"
                        nodes.InnerText = En.InOutIndication
                    Case "verification_source"
                        nodes.InnerText = En.Verification
                    Case "event_description"
                        nodes.InnerText = En.EventDescription
                    Case "eventid"
                        nodes.InnerText = En.EventID.ToString
                    Case "functionkey"
                        nodes.InnerText = En.FunctionKey
                End Select
                listnode.AppendChild(nodes)
            Next
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.QueryEntryLog)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' First-in/last-out reply. There is one "log" element per entry, with the day and the
    ''' first-entry and last-exit time and door.
    ''' </summary>
    Private Shared Function Get_0x61(ByVal Lst As List(Of iEntity)) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim keys As String() = New String() {"date", "userid", "username", "employeeid", _
                   "cardno", "department", "firstin_time", _
                   "firstin_door", "lastout_time", "lastout_door"}
        For Each En As Entity.UserFirstInLastOutLog In Lst
            Dim listnode As Xml.XmlElement
            Dim nodes As Xml.XmlElement
            listnode = xmldoc.CreateElement("log")

            Dim Nodestr As String
            For Each key As String In keys
                nodes = xmldoc.CreateElement(key)
                Nodestr = key
                Select Case Nodestr
                    Case "date"
                        ' Only the date part is written here, by Func.ToDateString. The two time
                        ' fields below carry the time of day separately, through
                        ' Func.ToTimeString.
                        nodes.InnerText = Func.ToDateString(En.Datetime)
                    Case "userid"
                        nodes.InnerText = En.UserID
                    Case "username"
                        nodes.InnerText = En.UserName
                    Case "employeeid"
                        nodes.InnerText = En.EmployeeID
                    Case "cardno"
                        nodes.InnerText = En.CardNo
                    Case "department"
                        nodes.InnerText = En.Department
                    Case "firstin_time"
                        ' Comparing with Nothing compares with the type's default value, so a time
                        ' still at its default gives an empty element rather than a formatted
                        ' default time. This happens, for example, when the user has no entry that
                        ' day.
                        If En.FirstInTime > Nothing Then
                            nodes.InnerText = Func.ToTimeString(En.FirstInTime)
                        Else
                            nodes.InnerText = String.Empty
                        End If
                    Case "firstin_door"
                        nodes.InnerText = En.FirstInDoor
                    Case "lastout_time"
                        ' Same rule for the exit time: a default value gives an empty element, and
                        ' any later value is formatted.
                        If En.LastOutTime > Nothing Then
                            nodes.InnerText = Func.ToTimeString(En.LastOutTime)
                        Else
                            nodes.InnerText = String.Empty
                        End If
                    Case "lastout_door"
                        nodes.InnerText = En.LastOutDoor
                End Select
                listnode.AppendChild(nodes)
            Next
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.QueryUserFirstInLastOutLog)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function



    ''' <summary>
    ''' Reply carrying a terminal command's outcome and any raw data bytes it returned.
    ''' </summary>
    Private Shared Function Get_0x80(ByVal En As Entity.TerminalDataContainer) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim Nodes As String() = New String() {"terminalid", "terminalcommand", "is_execute_success", "error_message", "bytesdata"}
        For Each nodestr As String In Nodes
            Dim listnode As Xml.XmlElement
            listnode = xmldoc.CreateElement(nodestr)
            Select Case nodestr
                Case "terminalid"
                    listnode.InnerText = En.TerminalID
                Case "terminalcommand"
                    listnode.InnerText = En.TerminalCommand
                Case "is_execute_success"
                    ' The success flag travels as "1" or "0", like the online flags elsewhere.
                    listnode.InnerText = IIf(En.IsExecuteSuccess, "1", "0")
                Case "error_message"
                    listnode.InnerText = En.ErrorMessage
                Case "bytesdata"
                    ' Raw data is sent as a hex string. Nothing gives an empty element, so the
                    ' "bytesdata" element is present in every frame.
                    If Not IsNothing(En.BytesData) Then
                        listnode.InnerText = Func.GetHexStringFromBytes(En.BytesData)
                    Else
                        listnode.InnerText = String.Empty
                    End If

            End Select
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.TerminalDataTransfer)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function

    ''' <summary>
    ''' Database info reply: the connection string and the database type as two flat elements,
    ''' stamped with result 0 like the other builders.
    ''' </summary>
    Private Shared Function Get_0x81(ByVal En As Entity.DatabaseInfo) As Byte()
        Dim xmldoc As Xml.XmlDocument
        Dim xmllists As Xml.XmlElement
        xmldoc = Func.GetDefaultXMLDocument()
        xmllists = xmldoc.SelectSingleNode("lists")

        Dim Nodes As String() = New String() {"connectionstring", "dbtype"}
        For Each nodestr As String In Nodes
            Dim listnode As Xml.XmlElement
            listnode = xmldoc.CreateElement(nodestr)
            Select Case nodestr
                Case "connectionstring"
                    listnode.InnerText = En.ConnectionString
                Case "dbtype"
                    ' DbType is written through implicit conversion to String.
                    listnode.InnerText = En.DbType
            End Select
            xmllists.AppendChild(listnode)
        Next

        Dim bt As Byte() = Func.GenerateBytesByXML(xmldoc)
        Func.SetCommand(bt, Dfn.CommandType.GetDatabaseInfo)
        Func.SetResult(bt, 0)
        Func.SetCheckSum(bt)

        Return bt
    End Function
End Class
