''' <summary>
''' Holds shared, process-wide settings: a terminal passcode with its enable flag, a MAC address
''' list, a flag, and two timeouts whose setters reject zero.
''' </summary>
Public Class Settings
    Friend Shared IsTerminalPasscodeEnabled As Boolean = False
    Friend Shared TerminalPasscode As String = ""
    ''' <summary>
    ''' Sets only the passcode and leaves IsTerminalPasscodeEnabled as it was.
    ''' </summary>
    Friend Shared Sub SetTerminalPasscode(NewPasscode As String)
        TerminalPasscode = NewPasscode
    End Sub

    'Timeout of Connection.
    Private Shared _TimeOutOfConnection As UInt32 = 10
    'Timeout of Detection.
    Private Shared _TimeOutOfKeepAlive As UInt32 = 75
    Public Shared DORTAVOHasFP As Boolean = False
    Public Shared MacAddressList As New List(Of String)
    Public Shared Property TimeOutOfConnection As UInt32
        Get
            Return _TimeOutOfConnection
        End Get
        Set(value As UInt32)
            ' Because the type is unsigned, only 0 fails this check; 1 and above are stored.
            If value < 1 Then
                Throw New Exception("no less than 1")
            Else
                _TimeOutOfConnection = value
            End If
        End Set
    End Property
    Public Shared Property TimeOutOfKeepAlive As UInt32
        Get
            Return _TimeOutOfKeepAlive
        End Get
        Set(value As UInt32)
            ' Same rule as TimeOutOfConnection: 0 throws and the old value, 75 by default, is
            ' kept.
            If value < 1 Then
                Throw New Exception("no less than 1")
            Else
                _TimeOutOfKeepAlive = value
            End If
        End Set
    End Property
End Class
