' Builds a 28-byte frame that assigns a text definition to one function key. The key ID is a
' two-byte value at bytes 9-10, and the definition fills a 15-byte slot at bytes 11-25. Unlike
' most requests here, this one writes the command and checksum through the SetCommand and
' SetChecksum helpers.
Namespace Request
Public Class SetFunctionKeyRequest
    Inherits IRequest

    Private _FKeyID As Integer = 0
    Private _FKeyDef As String = String.Empty

    Public Sub New(ByVal TerminalID As Integer, ByVal FKeyID As Integer, ByVal FKeyDefinition As String)
        Me.TerminalID = TerminalID
        _FKeyDef = FKeyDefinition
        _FKeyID = FKeyID
    End Sub
    Private Function GetByteData() As Byte()
        Dim MessageBuffers((9 + 2 + 15 + 1 + 1) - 1) As Byte
        ParentRequest.SetACK_STX_ETX(MessageBuffers)
        ParentRequest.SetLength(MessageBuffers)
        ParentRequest.SetTerminlID(MessageBuffers, TerminalID)
        ParentRequest.SetCommand(MessageBuffers, CommandType)
        ' The ID is passed as an Integer into a two-byte field, so it must fit that width.
        ParentRequest.SetShortIntoBytes(MessageBuffers, 9, _FKeyID)
        ParentRequest.SetStringIntoBytes(MessageBuffers, 11, 15, _FKeyDef)
        ' This runs after every field is written, so the checksum input includes them all.
        ParentRequest.SetChecksum(MessageBuffers)
        Return MessageBuffers
    End Function

#Region "IRequest"
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetFunctionKeyDefinition
        End Get
    End Property

#End Region

End Class
End Namespace
