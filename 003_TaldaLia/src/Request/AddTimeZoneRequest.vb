Imports TaldaLia.Entity

Namespace Request
Public Class AddTimeZoneRequest
    Inherits IRequest
    ''' <summary>
    ''' Raw 129-byte zone records; when null, filled from _EntityList on the first GetByteData call,
    ''' then reused.
    ''' </summary>
    Private _TimeZoneList As List(Of Byte()) = Nothing
    Private _EntityList As List(Of TimeZoneEntity) = Nothing

    Public Sub New(ByVal TerminalID As Integer, ByVal TimeZoneList As List(Of Byte()))
        Me.TerminalID = TerminalID
        _TimeZoneList = TimeZoneList
    End Sub

    Public Sub New(ByVal TerminalID As Integer, ByVal TimeZoneList As List(Of TimeZoneEntity))
        Me.TerminalID = TerminalID
        _EntityList = TimeZoneList
    End Sub

    ''' <summary>
    ''' Frame is 12 bytes plus 129 per zone: command &amp;H24 at byte 8, count at byte 9, records
    ''' from byte 10, checksum second-last. Example: 2 zones give 270 bytes, zone 0 at 10..138, zone
    ''' 1 at 139..267, checksum at 268. With neither list given it throws NullReferenceException.
    ''' </summary>
    Private Function GetByteData() As Byte()
        If IsNothing(_TimeZoneList) = True Then
            If IsNothing(_EntityList) = False Then
                _TimeZoneList = New List(Of Byte())
                For Each temp As TimeZoneEntity In _EntityList
                    Dim eByte() As Byte = temp.ToBytes
                    _TimeZoneList.Add(eByte)
                Next
            Else
                Throw New NullReferenceException
            End If
        End If
        Dim OccurenceNumber As Integer = _TimeZoneList.Count
        Dim Bs((OccurenceNumber * 129) + 11) As Byte
        ParentRequest.SetACK_STX_ETX(Bs)
        ParentRequest.SetLength(Bs)
        ParentRequest.SetTerminlID(Bs, CType(Me.TerminalID, UInt16))
        Bs(8) = &H24
        Bs(9) = CType(OccurenceNumber, Byte)
        ' TimeZoneList returns _TimeZoneList, so this walks the list just built or supplied; each
        ' record must hold at least 129 bytes.
        For i As Integer = 0 To TimeZoneList.Count - 1
            Dim TimeZoneITemBYtes() As Byte = TimeZoneList(i)
            For j As Integer = 0 To 128
                Bs(10 + i * 129 + j) = TimeZoneITemBYtes(j)
            Next
        Next

        Bs(Bs.Length - 2) = CByte(ParentRequest.GetCheckSum(Bs))
       
        Return Bs
    End Function

    ''' <summary>
    ''' The setter rejects more than 10 zones; the constructors assign the field directly and skip
    ''' this check, and a null value fails on Count.
    ''' </summary>
    Public Property TimeZoneList() As List(Of Byte())
        Get
            Return _TimeZoneList
        End Get
        Set(ByVal value As List(Of Byte()))
            If value.Count > 10 Then
                Throw New Exception("Max count of TimeZones is 10 !")
            End If
            _TimeZoneList = value
        End Set
    End Property
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.AddTimeZone
        End Get
    End Property


End Class
End Namespace
