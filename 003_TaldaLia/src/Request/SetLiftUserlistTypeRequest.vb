' Builds the 12-byte frame that sets whether the terminal's user list is treated as BlackList or
' WhiteList, sending the LiftUserType value at byte 9.
Namespace Request
Public Class SetLiftUserlistTypeRequest
    Inherits IRequest

    ''' <summary>
    ''' To construct a Request that parameter TerminalID, UserType
    ''' </summary>
    ''' <param name="TerminalID"></param>
    ''' <param name="UserType"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalID As Integer, ByVal UserType As LiftUserType)
        Me.TerminalID = TerminalID
        Me._T = UserType
    End Sub

    Private Function GetByteData() As Byte()
        Dim RequestByteData(11) As Byte

        ParentRequest.SetACK_STX_ETX(RequestByteData)
        ParentRequest.SetLength(RequestByteData)
        ParentRequest.SetTerminlID(RequestByteData, TerminalID)
        RequestByteData(8) = Me.CommandType
        RequestByteData(9) = Me._T
        RequestByteData(RequestByteData.Length - 2) = ParentRequest.GetCheckSum(RequestByteData)

        Return RequestByteData
    End Function

    ''' <summary>
    ''' The default BlackList is always replaced by the constructor.
    ''' </summary>
    Private _T As LiftUserType = LiftUserType.BlackList

    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetLiftUserType
        End Get
    End Property

    ''' <summary>
    ''' BlackList is 0 and WhiteList is 1, and these numbers are what byte 9 carries, so the members
    ''' must keep their order.
    ''' </summary>
    Public Enum LiftUserType
        BlackList
        WhiteList
    End Enum
End Class
End Namespace
