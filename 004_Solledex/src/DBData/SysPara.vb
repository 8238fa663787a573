Namespace DBData
    Public Class SysPara
        Public Flag As Para.SysParaType = Para.SysParaType.SysSettings
        Public Data As Byte()
    End Class

    Public Class SysParaCardType
        Public psnCardType As Integer = 0
        Public carCardType As Integer = 0
    End Class

    ''' <summary>
    ''' Settings of the automatic upload of persons to the terminals.
    ''' </summary>
    Public Class PersonAutoSyncSetting
        Public Enum CheckMode
            INTERVAL = 0
            CLOCK = 1
        End Enum

        Public IsEnabled As Boolean = False
        Public Mode As CheckMode = CheckMode.INTERVAL
        ''' <summary>
        ''' Minutes.
        ''' </summary>
        Public Interval As Integer = 0
        Public TimeList As New List(Of DateTime)
    End Class
End Namespace
