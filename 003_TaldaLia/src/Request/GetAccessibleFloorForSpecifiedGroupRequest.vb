' Builds the 12-byte frame that asks a terminal for the floors one group may reach, with the group
' ID in byte 9. ByteData rebuilds it from the stored fields on each read.
Namespace Request
Public Class GetAccessibleFloorForSpecifiedGroupRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, GroupID
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="GroupID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal GroupID As Integer)
        Me.TerminalID = TerminalID
        Me.GID = GroupID
    End Sub

    Private Function GetByteData() As Byte()
        Dim RequestByteData(11) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        RequestByteData(9) = Me.GID
        ' Unlike the other requests here, the checksum is not assigned from GetCheckSum to a fixed
        ' index; ParentRequest.SetChecksum handles it.
        ParentRequest.SetChecksum(RequestByteData)

        Return RequestByteData
    End Function

    ''' <summary>
    ''' The default 1 is always replaced by the constructor. A group ID outside 0 to 255 throws an
    ''' OverflowException when it is written to byte 9.
    ''' </summary>
    Private GID As Integer = 1

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.GetAccessibleFloorForSpecifiedGroup
        End Get
    End Property
End Class
End Namespace
