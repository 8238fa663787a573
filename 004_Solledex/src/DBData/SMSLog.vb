Namespace DBData
    ''' <summary>
    ''' A row of SMSLog: one SMS or e-mail sent, told apart by LogType.
    ''' </summary>
    Public Class SMSLog
        ''' <summary>
        ''' Stored as SMSLog.LogType.
        ''' </summary>
        Public Enum TypeOfLog
            ''' <summary>
            ''' These numbers are what the LogType column holds, so changing them would change how
            ''' stored rows are read.
            ''' </summary>
            SMS = 0
            Email = 1
        End Enum

        Public Phone As String = String.Empty
        Public Memo As String = String.Empty
        ''' <summary>
        ''' Starts False, so a log counts as a success only when this is set.
        ''' </summary>
        Public IsSuccess As Boolean = False
        Public Message As String = String.Empty
        Public SendReason As String = String.Empty
        Public PersonID As ULong = 0
        Public DepType As Integer = 0
        Public Note As String = String.Empty
        ''' <summary>
        ''' Defaults to SMS, so an entry never given a type is logged as an SMS.
        ''' </summary>
        Public LogType As TypeOfLog = TypeOfLog.SMS
    End Class

    ''' <summary>
    ''' The SMS (or e-mail) notice settings kept as XML in sysPara.
    ''' </summary>
    Public Class EmailSetting
        Public IsEnabled As Boolean = False
        Public MachineID As String = String.Empty
        Public COMPort As String = String.Empty
        ''' <summary>
        ''' Both lists start empty rather than Nothing, so entries can be added without creating the
        ''' list first.
        ''' </summary>
        Public EventIDList As New List(Of String)
        Public NumberList As New List(Of String)

        Public IsEnableOweFeeNotify As Boolean = False
        Public OweFeeMessage As String = String.Empty
        Public OweFeeSendHour As Integer = 0
        Public OweFeeSendMinute As Integer = 0
        Public OweFeeEveryCount As Integer = 0
        Public OweFeeEveryUnit As Integer = 0

        ''' <summary>
        ''' The pre-owe-fee group repeats the owe-fee group's message, send hour and minute, and
        ''' Every pair, and adds PreOweFeeDays.
        ''' </summary>
        Public IsEnablePreOweFeeNotify As Boolean = False
        Public PreOweFeeMessage As String = String.Empty
        Public PreOweFeeDays As Integer = 0
        Public PreOweFeeSendHour As Integer = 0
        Public PreOweFeeSendMinute As Integer = 0
        Public PreOweFeeEveryCount As Integer = 0
        Public PreOweFeeEveryUnit As Integer = 0

        ''' <summary>
        ''' Kept apart from the messages of the two notice groups.
        ''' </summary>
        Public BatchMessage As String = String.Empty
    End Class
End Namespace
