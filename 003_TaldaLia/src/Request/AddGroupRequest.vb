Imports TaldaLia.Entity

Namespace Request
Public Class AddGroupRequest
    Inherits IRequest

    ''' <summary>
    ''' Raw 10-byte group records; when null, GetByteData fills this from the entity list and keeps
    ''' it for later calls.
    ''' </summary>
    Public GroupBytesList As List(Of Byte()) = Nothing
    Private EntityList As List(Of GroupEntity)

    Public Sub New(ByVal TerminalID As Integer, ByVal GroupBytesList As List(Of Byte()))
        Me.TerminalID = TerminalID
        Me.GroupBytesList = GroupBytesList
    End Sub

    Public Sub New(ByVal TerminalID As Integer, ByVal GroupEntityList As List(Of GroupEntity))
        Me.TerminalID = TerminalID
        EntityList = GroupEntityList
    End Sub

    ''' <summary>
    ''' Frame is 12 bytes plus 10 per group: command &amp;H28 at byte 8, group count at byte 9,
    ''' records from byte 10, checksum in the second-last byte. Example: 3 groups give 42 bytes,
    ''' records at 10..39, checksum at 40. Only the first 10 bytes of each record are copied, so
    ''' shorter arrays fail.
    ''' </summary>
    Private Function GetByteData() As Byte()
        If IsNothing(GroupBytesList) = True Then
            If IsNothing(EntityList) = False Then
                GroupBytesList = New List(Of Byte())
                For Each temp As GroupEntity In EntityList
                    Dim eByte() As Byte = temp.ToBytes
                    GroupBytesList.Add(eByte)
                Next
            Else
                ' Neither a byte list nor an entity list was supplied.
                Throw New NullReferenceException
            End If
        End If
        Dim OccurenceNumber As Integer = GroupBytesList.Count
        Dim Bs((OccurenceNumber * 10) + 11) As Byte
        ParentRequest.SetACK_STX_ETX(Bs)
        ParentRequest.SetLength(Bs)
        ParentRequest.SetTerminlID(Bs, CType(Me.TerminalID, UInt16))
        Bs(8) = &H28
        Bs(9) = CType(OccurenceNumber, Byte)
        For i As Integer = 0 To OccurenceNumber - 1
            Dim GroupITemBYtes() As Byte = GroupBytesList(i)
            For j As Integer = 0 To 9
                Bs(10 + i * 10 + j) = GroupITemBYtes(j)
            Next
        Next
       
        ' Checksum is taken only after every other byte is in place.
        Bs(Bs.Length - 2) = CByte(ParentRequest.GetCheckSum(Bs))
        
        Return Bs
    End Function
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.AddGroup
        End Get
    End Property
End Class
End Namespace
