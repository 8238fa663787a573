Namespace Request
Public Class ChangeAlarmDefenseStateRequest
    Inherits IRequest
    ''' <summary>
    ''' Values are sent as the byte at position 9.
    ''' </summary>
    Public Enum AlarmType
        FireAlarmDetection = 0
        Defense = 1
        AlarmOff = 2
    End Enum
    Public Enum EnabledOrNot
        Disabled = 0
        Enabled = 1
    End Enum


    ''' <summary>
    ''' Stored as given; the meaning of the state byte depends on this type.
    ''' </summary>
    Private _myType As AlarmType
    Private _EnableStaus As EnabledOrNot

    Public Sub New(ByVal TerminalID As Integer, ByVal Types As AlarmType, ByVal EnableStatus As EnabledOrNot)
        Me.TerminalID = TerminalID
        Me._myType = Types
        _EnableStaus = EnableStatus
    End Sub
   
    ''' <summary>
    ''' Builds a 13-byte frame: command at 8, alarm type at 9, state at 10, checksum at 11.
    ''' </summary>
    Private Function GetByteData() As Byte()
        Dim result(0 To 12) As Byte
        ParentRequest.SetACK_STX_ETX(result)
        ParentRequest.SetLength(result)
        ParentRequest.SetTerminlID(result, CType(Me.TerminalID, UInt16))
        result(8) = CType(Me.CommandType, Byte)
        result(9) = CType(_myType, Byte)
        Select Case _myType
            ' Fire detection uses inverted values: Enabled sends 0, Disabled sends 1.
            Case AlarmType.FireAlarmDetection
                If _EnableStaus = EnabledOrNot.Enabled Then
                    result(10) = 0
                Else
                    result(10) = 1
                End If
            ' AlarmOff sets nothing, so byte 10 stays 0 whatever the status.
            Case AlarmType.AlarmOff
            ' Defense sends 1 for Enabled and 0 for Disabled.
            Case AlarmType.Defense
                If _EnableStaus = EnabledOrNot.Enabled Then
                    result(10) = 1
                Else
                    result(10) = 0
                End If
        End Select
        ' Checksum is taken only after byte 10 is settled.
        result(result.Length - 2) = CType(ParentRequest.GetCheckSum(result), Byte)
        Return result
    End Function
    Friend Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.ChangeAlarmDefenseState
        End Get
    End Property
End Class
End Namespace
