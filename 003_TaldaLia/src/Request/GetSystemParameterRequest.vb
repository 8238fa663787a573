' Builds the frame that reads one terminal setting, identified by the same codes as
' ConfigureSystemParameterRequest.ParameterType. Most codes give a 12-byte frame with the code at
' byte 9. Code 16 gives a 13-byte frame that adds the IPCameraIndex byte, so that field must be
' set before ByteData is read for it.
Namespace Request
Public Class GetSystemParameterRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that need parameter TerminalID, TerminalParameter
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="TerminalParameter"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal TerminalParameter As ConfigureSystemParameterRequest.ParameterType)
        Me.TerminalID = TerminalID
        Me._TerminalParameter = CType(TerminalParameter, Integer)
    End Sub

    ''' <summary>
    ''' Sent only when the code is 16; every other code ignores it.
    ''' </summary>
    Public IPCameraIndex As Integer = 0

    Private _TerminalParameter As Integer = -1

    Private Function GetByteData() As Byte()
        ' 16 is the value of ParameterType.IPCameraIP, so renumbering that enum changes which
        ' requests take the longer branch.
        If Me._TerminalParameter <> 16 Then
            Dim RequestByteData(11) As Byte

            ParentRequest.SetACK_STX_ETX(RequestByteData)
            ParentRequest.SetLength(RequestByteData)
            ParentRequest.SetTerminlID(RequestByteData, TerminalID)
            RequestByteData(8) = Define.CommandType.GetSystemParameter
            RequestByteData(9) = Me._TerminalParameter
            RequestByteData(10) = ParentRequest.GetCheckSum(RequestByteData)
            Return RequestByteData
        Else
            ' 13 bytes: code at 9, camera index at 10, and the checksum moved to 11, still at
            ' Length - 2.
            Dim RequestByteData(12) As Byte

            ParentRequest.SetACK_STX_ETX(RequestByteData)
            ParentRequest.SetLength(RequestByteData)
            ParentRequest.SetTerminlID(RequestByteData, TerminalID)
            RequestByteData(8) = Define.CommandType.GetSystemParameter
            RequestByteData(9) = Me._TerminalParameter
            RequestByteData(10) = Me.IPCameraIndex
            RequestByteData(11) = ParentRequest.GetCheckSum(RequestByteData)
            Return RequestByteData
        End If
    End Function

    ''' <summary>
    ''' Typed as Integer, unlike the property in ConfigureSystemParameterRequest, so any number can
    ''' be set and sent in byte 9, not only ParameterType members.
    ''' </summary>
    Public Property TerminalParameter() As Integer
        Get
            Return Me._TerminalParameter
        End Get
        Set(ByVal value As Integer)
            Me._TerminalParameter = value
        End Set
    End Property

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.GetSystemParameter
        End Get
    End Property
End Class
End Namespace
