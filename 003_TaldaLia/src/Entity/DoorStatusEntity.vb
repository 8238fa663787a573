' Describes one door on one terminal: its sensor state, its security mode, a BF50 alive indicator
' and whether it is online. Each enum value can also carry a display string. EqualTo compares two
' snapshots on the identifying and enum fields, so a caller can tell whether a door's reported
' state changed.
Namespace Entity
    Public Class DoorStatusEntity
        Inherits IEntity

        Public Enum AliveStatus
            OnLine
            OffLine
            NoResponse
        End Enum
        Public Enum DoorSensorType
            NotUsed
            NormalOpen
            NormalClose
            ShortCircuit
            OpenCircuit
            Intruded
            OpenTooLong
            NotOpened
            NoResponse
        End Enum
        Public Enum SecurityType
            ForceOpen
            ForceClose
            Normal
            NotUsed
        End Enum
        Public Enum BF50AliveType
            NotFound
            BF50Alive
            WebpassAlive
            ''' <summary>
            ''' NoResponse is set to 8 explicitly, so the values are 0, 1, 2 and 8, and a raw value
            ''' from 3 to 7 has no named member.
            ''' </summary>
            NoResponse = 8
        End Enum

        Public TerminalID As Integer = 0
        Public DoorNo As Integer = 0
        Public DoorSensorStatus As DoorSensorType = DoorSensorType.NotUsed
        Public DoorSensorStatusString As String = String.Empty
        Public SecurityStatus As SecurityType = SecurityType.Normal
        Public SecurityStatusString As String = String.Empty
        Public BF50AliveStatus As BF50AliveType = BF50AliveType.NotFound
        Public BF50AliveStatusString As String = String.Empty
        ''' <summary>
        ''' A new instance starts OffLine, and EqualTo never looks at this field.
        ''' </summary>
        Public Alive As AliveStatus = AliveStatus.OffLine

        ''' <summary>
        ''' Matches on TerminalID, DoorNo and the three enum fields. Alive and the three *String
        ''' fields are ignored, so two snapshots that differ only in those still compare equal.
        ''' Passing Nothing throws NullReferenceException.
        ''' </summary>
        Public Function EqualTo(ByVal door As DoorStatusEntity) As Boolean
            If TerminalID = door.TerminalID AndAlso DoorNo = door.DoorNo AndAlso DoorSensorStatus = door.DoorSensorStatus AndAlso SecurityStatus = door.SecurityStatus AndAlso BF50AliveStatus = door.BF50AliveStatus Then
                Return True
            End If
            Return False
        End Function

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                ' The & operator turns each enum into its number, not its name, so a door 2 in
                ' NormalOpen, Normal and NoResponse prints
                ' "DoorNo:2,DoorSensorStatus:1,SecurityStatus:2,BF50AliveStatus:8".
                Return "DoorNo:" & DoorNo & ",DoorSensorStatus:" & DoorSensorStatus & ",SecurityStatus:" & SecurityStatus & ",BF50AliveStatus:" & BF50AliveStatus
            End Get
        End Property
    End Class

End Namespace
